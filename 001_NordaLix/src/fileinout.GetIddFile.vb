' Loads a saved timetable text file into the module's global tables through subGetiddFILE, which
' reads the stream in a fixed order: header, day names, then class, lesson, teacher and selection
' records found after their marker tokens, and finally placement records after the KDATA: marker.
' Each letter of the read flag, checked by its position, decides whether a section is stored or
' only read past, so the stream stays aligned either way. New classes, lessons, teachers and
' selections are appended after the entries already loaded, and every index read from the file is
' shifted by the counts taken before reading. The placement records build JUGYO and Sentaku koma
' lists and fill the per-slot InClass, InRoom, InLesson and InTeach grids together with their
' companion tables.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module fileinout

    '********************************************************************************
    'タイトル：固定時数データの読み込み
    'テキスト
    '     subGetiddFILE(file,strREADFLG)
    '     file:読み込みファイル
    '     strREADFLG:読み込み内容（CLTS  C=年組教師,L=講座,T=先生,S=選択
    '     戻り値(int型)：０＝正常終了、０以外はエラー
    '--------------------------------------------------------------------------------
    Public Function subGetiddFILE(ByVal file As String, ByVal sReadFLG As String) As Integer

        Dim intX As Integer
        Dim intY As Integer
        Dim intZ As Integer
        Dim intZ0 As Integer
        Dim intZ1 As Integer
        Dim intZ2 As Integer

        Dim intYY As Integer
        Dim intYY1 As Integer
        Dim intYY2 As Integer

        Dim intXX As Integer

        Dim intClass As Integer
        Dim intLesson As Integer
        Dim intRoom As Integer
        Dim intTeach As Integer
        Dim intSJyugyo As Integer          'Sタイプの授業数

        Dim strT As String
        Dim strT2 As String
        Dim strT3 As String
        Dim strt1 As String

        Dim intFileNo As Integer
        Dim COLLECT As Integer

        Dim i1 As Integer
        Dim I2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer
        Dim Ｆ As Integer
        Dim j As Integer
        Dim intxDD As Integer
        Dim intxHH As Integer
        Dim iDDHH As Integer

        Dim intFDD As Integer
        Dim intFHH As Integer

        Dim intDAY(16) As Integer
        Dim intD0 As Integer
        Dim intD1 As Integer
        Dim intD2 As Integer

        Dim flg As Integer
        Dim flg0 As Integer

        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer

        ' Filled only for selections read in this call, at the same index as Sentaku; any other
        ' index stays 0, so a placement for such a selection computes its first koma as 1 + (unit
        ' - 1) * 0 = 1.
        Dim intZJyu(1000) As Integer 'JYUGYO集約時のKOMAのJYU数
        Dim intZ0JKN As Integer

        Dim endOFfile As Integer

        Dim cCRLT As String
        Dim cZoku As String

        Dim intZZR(2, 20) As Integer
        Dim ZATTR1 As Integer
        Dim ZATTR2 As Integer
        Dim ZATTR3 As Integer

        Dim Kam_Itemcnt As Integer
        Dim Jyu_Itemcnt As Integer
        Dim Z_Itemcnt As Integer

        Dim ATTR1 As Integer
        Dim ATTR2 As Integer
        Dim ATTR3 As Integer
        Dim ATTR4 As Integer
        Dim intzDD As Integer
        Dim intFATTR As Integer
        Dim intFJU As Integer
        Dim intFC As Integer
        Dim intFL As Integer
        Dim intFT As Integer
        Dim intFKOMA As Integer
        Dim intFjCLASS As Integer
        Dim intjCLASS As Integer
        Dim intSNum As Integer
        Dim intjKOMA As Integer
        Dim intKOMANum As Integer
        Dim intjKOMANum As Integer
        Dim intOPTM As Integer
        Dim iDD As Integer
        Dim iHH As Integer
        Dim intC0 As Integer
        Dim intR0 As Integer
        Dim intL0 As Integer
        Dim intT0 As Integer

        subGetiddFILE = 0

        intFileNo = FreeFile()
        ' The file is opened before any handler is set, so a failure to open reaches the caller
        ' directly without going through ReadErr.
        FileOpen(intFileNo, file, VB.OpenMode.Input)
        On Error GoTo ReadErr

        If sReadFLG = "HCLTSJ" Then
            ' Only the full load records the file's timestamp, split into a date string and a time
            ' string.
            gSavedDate = Format(FileDateTime(file), "yyyy/MM/dd")
            gSavedTime = Format(FileDateTime(file), "HH:mm:ss")
        End If

        Dim intClassX As Integer
        Dim intRoomX As Integer
        Dim intLessonX As Integer
        Dim intTeachX As Integer
        Dim intzSJyugyo As Integer

        ' Counts taken before any section is read; every class, room, lesson, teacher and
        ' selection number found in the file is shifted by these so records numbered from 1 land
        ' after the existing entries. With 12 teachers already loaded, teacher 3 in the file
        ' becomes 15.
        intClassX = gintClass
        intRoomX = gintRoom
        intLessonX = gintLesson
        intTeachX = gintTeach
        intzSJyugyo = gintSJyugyo

        ' Read and format errors close the file and then reach the caller as exceptions.
        ' The return value is only ever set to 0.
        On Error GoTo ReadErr
        'ファイルヘッダーデータを読込む
        Input(intFileNo, intD0)
        ' Header values in file order: intYY becomes the day count and intD2 the hours per day,
        ' intXX gates the placement section, and intZ, intZ0, intZ1 and intZ2 are the class,
        ' lesson, teacher and selection record counts; the other fields are read only to advance
        ' the stream.
        Input(intFileNo, intD1)
        Input(intFileNo, intD2)
        Input(intFileNo, intYY)
        Input(intFileNo, intXX)
        Input(intFileNo, intY)
        Input(intFileNo, strT)
        Input(intFileNo, intZ)
        Input(intFileNo, intZ0)
        Input(intFileNo, intZ1)
        Input(intFileNo, intYY1)
        Input(intFileNo, intZ2)
        Input(intFileNo, intZ0JKN)
        Input(intFileNo, COLLECT)

        ' A first value other than 0, or a day or hour count of 0, is rejected; Err.Raise jumps to
        ' ReadErr, which closes the file and rethrows this as an exception.
        If intD0 <> 0 Or intYY = 0 Or intD2 = 0 Then
            Err.Raise(-2147220454, "時間割データの読み込み", "ファイルの形式が異なります", "help.Hlp")
        End If

        'ファイルヘッダーセット
        If Mid(sReadFLG, 1, 1) = "H" Then
            ' The day and hour counts come from the file only in header mode; otherwise the
            ' existing globals are kept.
            gintDay = intYY
            gintHour = intD2
            gintOPTKamMAX = 0
            ' Both branches read twenty pairs. A pair is marked with 2 in row 0 only when both
            ' values are positive, and gintOPTKamMAX ends as the highest such index, so with valid
            ' pairs at 3 and 7 it becomes 7 while 4 to 6 are not marked here.
            For i1 = 1 To 20
                Input(intFileNo, gintOPTKam(1, i1))
                Input(intFileNo, gintOPTKam(2, i1))
                If gintOPTKam(1, i1) > 0 And gintOPTKam(2, i1) > 0 Then
                    gintOPTKam(0, i1) = 2
                    gintOPTKamMAX = i1
                End If
            Next i1
        Else
            ' Consumes the same twenty pairs without storing them so the next read starts at the
            ' day data.
            For i1 = 1 To 20
                Input(intFileNo, intD0)
                Input(intFileNo, intD1)
            Next i1
        End If

        'データ部読込み
        '曜日データ
        For i1 = 1 To 6
            ' The twelve day values arrive as six pairs and land in intDAY in the order 1, 7, 2,
            ' 8, and so on up to 6, 12.
            Input(intFileNo, intDAY(i1))
            Input(intFileNo, intDAY(i1 + 6))
        Next
        If Mid(sReadFLG, 1, 1) = "H" Then
            '曜日名称の設定
            For i1 = 0 To 14
                ' Each non-negative day value v selects gstrYOUBI(v + 1). Indexes 0, 13 and 14 are
                ' not read from the file and stay 0, so they take gstrYOUBI(1); a negative value
                ' leaves the existing name.
                If intDAY(i1) >= 0 Then
                    gstrDay(i1) = gstrYOUBI(intDAY(i1) + 1)
                End If
            Next
            '時限名称の設定
            For i1 = 1 To gintHour
                ' Hour labels are the hour number turned into full-width digits, so hour 3 gets
                ' the full-width character for 3.
                gstrHour(i1) = StrConv(Trim(Str(i1)), VbStrConv.Wide)
            Next
        End If

        'クラス数切り出し
        Input(intFileNo, strT)
        ' Keeps Class_Renamed sized to the current count before any append.
        ReDim Preserve Class_Renamed(gintClass)
        If Mid(sReadFLG, 2, 1) = "C" Then
            ' With a count of zero nothing of this section is read, not even its first record.
            If intZ > 0 Then
                intX = gintClass
                intY = gintClass + intZ
                ' The loop covers intZ + 1 records: the first, at the old count, is not a class
                ' but carries option text applied to gintKihon, and only the following intZ
                ' records become classes at the indexes after the existing ones.
                For Ｆ = intX To intY
                    If Ｆ = intX Then
                        Input(intFileNo, strt1)
                        Input(intFileNo, strT3)
                        Input(intFileNo, intD0)
                        Input(intFileNo, intD1)
                        Input(intFileNo, intD2)
                        ' This runs before the class records below because records without their
                        ' own options copy gintKihon's grid.
                        Call subiddOptSet(gintKihon, strT3, 0)
                    Else
                        ' Each new class also becomes a new room with the same name, number, room
                        ' and length values, so the room count grows by one per class in this
                        ' section.
                        gintClass = gintClass + 1
                        gintRoom = gintRoom + 1
                        ReDim Preserve Room(gintRoom)
                        ReDim Preserve Class_Renamed(gintClass)
                        Input(intFileNo, Class_Renamed(Ｆ).strName)
                        Input(intFileNo, strT2)
                        Input(intFileNo, Class_Renamed(Ｆ).intNum)
                        Input(intFileNo, Class_Renamed(Ｆ).intRoom)
                        Input(intFileNo, Class_Renamed(Ｆ).intLEN)
                        Class_Renamed(Ｆ).strName1 = Trim(Class_Renamed(Ｆ).strName)
                        ' strName1 is the trimmed name and strName2 its half-width form; the other
                        ' sections build their names the same way.
                        Class_Renamed(Ｆ).strName2 = StrConv(Trim(Class_Renamed(Ｆ).strName1), VbStrConv.Narrow, 0)
                        Class_Renamed(Ｆ).optMASK = 0
                        Class_Renamed(Ｆ).strZoku1 = ""
                        Class_Renamed(Ｆ).strZoku2 = ""
                        Class_Renamed(Ｆ).strZoku3 = ""
                        Class_Renamed(Ｆ).strZoku4 = ""
                        Room(gintRoom).strName = Class_Renamed(Ｆ).strName
                        Room(gintRoom).intNum = Class_Renamed(Ｆ).intNum
                        Room(gintRoom).intRoom = Class_Renamed(Ｆ).intRoom
                        Room(gintRoom).intLEN = Class_Renamed(Ｆ).intLEN
                        Room(gintRoom).strName1 = Trim(Class_Renamed(Ｆ).strName)
                        Room(gintRoom).strName2 = StrConv(Trim(Class_Renamed(Ｆ).strName1), VbStrConv.Narrow, 0)
                        Room(gintRoom).strZoku1 = ""
                        Room(gintRoom).strZoku2 = ""
                        Room(gintRoom).strZoku3 = ""
                        Room(gintRoom).strZoku4 = ""

                        '2019*****************************************************************************高校生プレミアム
                        If sReadFLG = "HCLTSJ" Then
                            ' Per-record option text is parsed only when the flag is exactly
                            ' HCLTSJ and the field is neither empty nor the all-space value;
                            ' otherwise the entry gets a clone of gintKihon's grid, so entries do
                            ' not share one grid array with gintKihon.
                            If strT2 = "" Or strT2 = "                                                                                                 " Then
                                Class_Renamed(Ｆ).strsCHOOL = gstrGakkoFLG
                                Class_Renamed(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone()
                            Else
                                Class_Renamed(Ｆ).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Class_Renamed(Ｆ).iOPT, strT2, 0)
                                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Room(gintRoom).iOPT, strT2, 0)
                            End If
                        Else
                            Class_Renamed(Ｆ).strsCHOOL = gstrGakkoFLG
                            Class_Renamed(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                            Room(gintRoom).strsCHOOL = gstrGakkoFLG
                            Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone()
                        End If
                    End If
                Next
                ' Sizes the grid tables one past the new class count; when J is also in the flag
                ' they are resized again later from the final counts.
                ReDim Preserve InClass(intY + 1)
                ReDim Preserve InClass2(intY + 1)
                ReDim Preserve InRoom(intY + 1)
                ReDim Preserve InRoom2(intY + 1)
            End If
        Else
            If intZ > 0 Then
                ' Skips the same intZ + 1 records of five fields that the reading branch would
                ' consume, so the stream stays aligned for the lesson section.
                For Ｆ = 0 To intZ
                    Input(intFileNo, strt1)
                    Input(intFileNo, strT3)
                    Input(intFileNo, intD0)
                    Input(intFileNo, intD1)
                    Input(intFileNo, intD2)
                Next
            End If
        End If

        'レッスン形数個所読込
        Input(intFileNo, strT)
        ' Tokens are discarded up to the LDATA: marker, so the lesson section is found even when
        ' the class part was skipped; without the marker the scan stops at end of file.
        Do Until strT = "LDATA:" Or EOF(intFileNo)
            Input(intFileNo, strT)
        Loop

        If Mid(sReadFLG, 3, 1) = "L" Then
            If intZ0 > 0 Then
                intX = gintLesson
                intY = gintLesson + intZ0
                ' Same layout as the class section: the first of intZ0 + 1 records is read and
                ' discarded, the rest are appended after the existing lessons.
                For Ｆ = intX To intY
                    If Ｆ = intX Then
                        Input(intFileNo, strt1)
                        Input(intFileNo, strT3)
                        Input(intFileNo, intD0)
                        Input(intFileNo, intD1)
                        Input(intFileNo, intD2)
                    Else
                        gintLesson = gintLesson + 1
                        ReDim Preserve Lesson(gintLesson)
                        Input(intFileNo, Lesson(Ｆ).strName)
                        Input(intFileNo, strT2)
                        Input(intFileNo, Lesson(Ｆ).intNum)
                        Input(intFileNo, Lesson(Ｆ).intRoom)
                        Input(intFileNo, Lesson(Ｆ).intLEN)
                        ' Lesson numbers are shifted by the lesson count taken at the start.
                        Lesson(Ｆ).intNum = Lesson(Ｆ).intNum + intLessonX
                        Lesson(Ｆ).strName1 = Trim(Lesson(Ｆ).strName)
                        Lesson(Ｆ).strName2 = StrConv(Trim(Lesson(Ｆ).strName1), VbStrConv.Narrow, 0)
                        Lesson(Ｆ).strZoku1 = ""
                        Lesson(Ｆ).strZoku2 = ""
                        Lesson(Ｆ).strZoku3 = ""

                        ' Room references are shifted by the starting room count only when
                        ' classes, and with them rooms, were appended in this call; otherwise the
                        ' lesson gets room 0. With 5 rooms before the load, file room 2 becomes 7.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Lesson(Ｆ).intRoom = Lesson(Ｆ).intRoom + intRoomX
                        Else
                            Lesson(Ｆ).intRoom = 0
                        End If

                        '2019*****************************************************************************高校生プレミアム
                        If sReadFLG = "HCLTSJ" Then
                            If strT2 = "" Or strT2 = "                                                                                                 " Then
                                Lesson(Ｆ).strsCHOOL = gstrGakkoFLG
                                Lesson(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                            Else
                                Lesson(Ｆ).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Lesson(Ｆ).iOPT, strT2, 0)
                            End If
                        Else
                            Lesson(Ｆ).strsCHOOL = gstrGakkoFLG
                            Lesson(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                        End If

                    End If
                Next
                ReDim Preserve InLesson(intY + 1)
                ReDim Preserve InLesson2(intY + 1)
            End If
        Else
            If intZ0 > 0 Then
                ' Skips intZ0 + 1 lesson records to keep the stream aligned.
                For j = 0 To intZ0
                    Input(intFileNo, strt1)
                    Input(intFileNo, strT3)
                    Input(intFileNo, intD0)
                    Input(intFileNo, intD1)
                    Input(intFileNo, intD2)
                Next
            End If
        End If

        'TEACH数個所読込
        Input(intFileNo, strT)
        ' Scans to the TDATA: marker as the lesson section scanned to its own.
        Do Until strT = "TDATA:" Or EOF(intFileNo)
            Input(intFileNo, strT)
        Loop

        If Mid(sReadFLG, 4, 1) = "T" Then
            If intZ1 > 0 Then
                intX = gintTeach
                intY = gintTeach + intZ1
                ' The first of intZ1 + 1 records is discarded; the others are appended after the
                ' existing teachers with numbers shifted by the starting teacher count.
                For Ｆ = intX To intY
                    If Ｆ = intX Then
                        Input(intFileNo, strt1)
                        Input(intFileNo, strT3)
                        Input(intFileNo, intD0)
                        Input(intFileNo, intD1)
                        Input(intFileNo, intD2)
                    Else
                        gintTeach = gintTeach + 1
                        ReDim Preserve Teach(gintTeach)
                        Input(intFileNo, Teach(Ｆ).strName)
                        Input(intFileNo, strT2)
                        Input(intFileNo, Teach(Ｆ).intNum)
                        Input(intFileNo, Teach(Ｆ).intRoom)
                        Input(intFileNo, Teach(Ｆ).intLEN)
                        Teach(Ｆ).intNum = Teach(Ｆ).intNum + intTeachX
                        Teach(Ｆ).strName1 = Trim(Teach(Ｆ).strName)
                        Teach(Ｆ).strName2 = StrConv(Trim(Teach(Ｆ).strName1), VbStrConv.Narrow, 0)
                        Teach(Ｆ).strZoku1 = ""
                        Teach(Ｆ).strZoku2 = ""
                        Teach(Ｆ).strZoku3 = ""
                        Teach(Ｆ).strZoku4 = ""
                        Teach(Ｆ).strZoku5 = ""
                        Teach(Ｆ).strZoku6 = ""
                        ' The length value read from the file is replaced by 1, and the four opt
                        ' counters start at 0.
                        Teach(Ｆ).intLEN = 1
                        Teach(Ｆ).optMAX = 0
                        Teach(Ｆ).optMASK = 0
                        Teach(Ｆ).opt1JKN = 0
                        Teach(Ｆ).optRENZOK = 0

                        '2019*****************************************************************************高校生プレミアム
                        If sReadFLG = "HCLTSJ" Then
                            If strT2 = "" Or strT2 = "                                                                                                 " Then
                                Teach(Ｆ).strsCHOOL = gstrGakkoFLG
                                Teach(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                            Else
                                Teach(Ｆ).strsCHOOL = gstrGakkoFLG
                                Call subiddOptSet(Teach(Ｆ).iOPT, strT2, 0)
                            End If
                        Else
                            Teach(Ｆ).strsCHOOL = gstrGakkoFLG
                            Teach(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                        End If

                    End If
                Next
                ReDim Preserve InTeach(intY + 1)
                ReDim Preserve InTeach2(intY + 1)
            End If
        Else
            If intZ1 > 0 Then
                ' Skips intZ1 + 1 teacher records.
                For j = 0 To intZ1
                    Input(intFileNo, strt1)
                    Input(intFileNo, strT3)
                    Input(intFileNo, intD0)
                    Input(intFileNo, intD1)
                    Input(intFileNo, intD2)
                Next
            End If
        End If

        'Ｓタイプ選択形状
        Input(intFileNo, strT)
        ' Scans to the SDATA: marker.
        Do Until strT = "SDATA:" Or EOF(intFileNo)
            Input(intFileNo, strT)
        Loop

        If Mid(sReadFLG, 5, 1) = "S" Then
            If intZ2 > 0 Then
                ' Unlike the other sections, records are read into every index from the old count
                ' to the old count plus intZ2, the first included, unless the loop stops at
                ' KDATA:; the array and gintSJyugyo get their final size before the loop.
                intX = gintSJyugyo
                intY = gintSJyugyo + intZ2
                ReDim Preserve Sentaku(intY)
                gintSJyugyo = intY
                For Ｆ = intX To intY
                    Input(intFileNo, strt1)
                    ' A KDATA: token in place of a name ends the section early when the start
                    ' index equals intZ2; strT is set so the placement section does not scan for
                    ' the marker again, since it has already been consumed.
                    If intX = intZ2 And Trim(strt1) = "KDATA:" Then
                        strT = "KDATA:"
                        intZ2 = intZ2 - 1
                        Exit For
                    Else

                        Input(intFileNo, strT2)
                        Input(intFileNo, Sentaku(Ｆ).intNum)
                        ' intD2 is reused here as the koma per unit and intYY as the unit count;
                        ' the header values they held are no longer needed.
                        Input(intFileNo, intD2)
                        Input(intFileNo, intYY)
                        Input(intFileNo, Sentaku(Ｆ).intCRLTMAX)
                        Sentaku(Ｆ).JYU.numMAX = intD2 * intYY

                        ' Kept per selection index so the placement section can turn unit numbers
                        ' into koma indexes.
                        intZJyu(Ｆ) = intD2

                        For I2 = 1 To intD2 * intYY
                            ' Each group of intD2 consecutive koma shares the number of its first
                            ' koma: with 2 koma per unit and 3 units, numMAX is 6 and intJnum
                            ' becomes 1, 1, 3, 3, 5, 5. The separate intD2 = 1 test is needed
                            ' because I2 Mod 1 is never 1.
                            If (I2 Mod intD2 = 1) Or (intD2 = 1) Then
                                Sentaku(Ｆ).JYU.intJnum(I2) = I2
                            Else
                                Sentaku(Ｆ).JYU.intJnum(I2) = Sentaku(Ｆ).JYU.intJnum(I2 - 1)
                            End If

                            ' Every koma starts with its own index as koma number and 30 as code
                            ' until placement records overwrite them.
                            Sentaku(Ｆ).JYU.intKnum(I2) = I2    '2014.1.14  追加
                            Sentaku(Ｆ).JYU.intHOPT(I2) = 30   '2014.1.14  追加

                        Next

                        ' Selection numbers are shifted by the selection count taken at the start.
                        Sentaku(Ｆ).intNum = Sentaku(Ｆ).intNum + intzSJyugyo
                        If sReadFLG = "HCLTSJ" Then
                            If strT2 = "" Or strT2 = "                                                                                                 " Then
                                ' In full mode a non-blank field is applied with subiddOptSetS on
                                ' top of a fresh clone of gintKihon's grid; otherwise the clone is
                                ' used as it is.
                                Sentaku(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                            Else
                                Sentaku(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                                Call subiddOptSetS(Sentaku(Ｆ).iOPT, strT2, 0)
                            End If
                        Else
                            Sentaku(Ｆ).iOPT.iNM = gintKihon.iNM.Clone()
                        End If
                        Sentaku(Ｆ).strName = strt1
                        Sentaku(Ｆ).strName1 = Trim(Sentaku(Ｆ).strName)
                        Sentaku(Ｆ).strName2 = StrConv(Trim(Sentaku(Ｆ).strName1), VbStrConv.Narrow, 0)
                        If Sentaku(Ｆ).intCRLTMAX > 0 Then
                            For i3 = 1 To Sentaku(Ｆ).intCRLTMAX
                                Input(intFileNo, Sentaku(Ｆ).CRLT(i3).intC)
                                Input(intFileNo, Sentaku(Ｆ).CRLT(i3).intL)
                                Input(intFileNo, Sentaku(Ｆ).CRLT(i3).intT)
                                ' Members are shifted like the other sections, the room index is
                                ' set equal to the shifted class index, and the three name fields
                                ' take the trimmed name of the referenced lesson, so lessons must
                                ' already be loaded when a selection refers to them.
                                Sentaku(Ｆ).CRLT(i3).intC = Sentaku(Ｆ).CRLT(i3).intC + intClassX
                                Sentaku(Ｆ).CRLT(i3).intR = Sentaku(Ｆ).CRLT(i3).intC
                                Sentaku(Ｆ).CRLT(i3).intL = Sentaku(Ｆ).CRLT(i3).intL + intLessonX
                                Sentaku(Ｆ).CRLT(i3).intT = Sentaku(Ｆ).CRLT(i3).intT + intTeachX
                                Sentaku(Ｆ).JName(i3) = Trim(Lesson(Sentaku(Ｆ).CRLT(i3).intL).strName)
                                Sentaku(Ｆ).JName1(i3) = Trim(Lesson(Sentaku(Ｆ).CRLT(i3).intL).strName)
                                Sentaku(Ｆ).JName2(i3) = Trim(Lesson(Sentaku(Ｆ).CRLT(i3).intL).strName)

                                ' Mid as a statement overwrites characters in place without
                                ' changing the string's length, so jFlg must already hold at least
                                ' 32 characters. Koma up to numMAX get the circle mark and the
                                ' rest a full-width space; with numMAX 6, positions 1 to 6 are
                                ' marked.
                                For i4 = 1 To 32
                                    If i4 <= Sentaku(Ｆ).JYU.numMAX Then
                                        Mid(Sentaku(Ｆ).CRLT(i3).jFlg, i4, 1) = "○"
                                    Else
                                        Mid(Sentaku(Ｆ).CRLT(i3).jFlg, i4, 1) = "　"
                                    End If

                                Next

                            Next
                        End If
                    End If
                Next
            End If
        End If


        If (Mid(sReadFLG, 6, 1) = "J") Then

            ' Grids are resized from the final counts after all sections were read.
            ReDim Preserve InClass(gintClass + 1)
            ReDim Preserve InRoom(gintRoom + 1)
            ReDim Preserve InLesson(gintLesson + 1)
            ReDim Preserve InTeach(gintTeach + 1)
            ReDim Preserve InClass2(gintClass + 1)
            ReDim Preserve InRoom2(gintRoom + 1)
            ReDim Preserve InLesson2(gintLesson + 1)
            ReDim Preserve InTeach2(gintTeach + 1)
            ' The entries added above get their grids; entries already there keep theirs.
            InitTbINand2(InClass, InClass2) : InitTbINand2(InRoom, InRoom2)
            InitTbINand2(InLesson, InLesson2) : InitTbINand2(InTeach, InTeach2)

            ' Trackers of the previous placement record that decide whether a record adds a koma
            ' to the current lesson or starts a new one; intFATTR and intFDD are not reset here
            ' and start at 0.
            intFJU = 0
            intFC = 0
            intFL = 0
            intFT = 0
            intFKOMA = 0

            'JYUGYO形式があれば読込む
            If strT <> "KDATA:" Then
                ' One more token is read only when the selection section did not already stop on
                ' the marker; reading it anyway would consume the first placement value instead.
                Input(intFileNo, strT)
            End If
            Do Until strT = "KDATA:" Or EOF(intFileNo)
                Input(intFileNo, strT)
            Loop

            ' The first eight-value record is read and discarded, like the first record of the
            ' other sections.
            If intXX > 0 Then

                Input(intFileNo, ATTR1)
                Input(intFileNo, ATTR2)
                Input(intFileNo, ATTR3)
                Input(intFileNo, ATTR4)
                Input(intFileNo, intC)
                Input(intFileNo, intL)
                Input(intFileNo, intT)
                Input(intFileNo, intzDD)

                intYY = 1
                ' Each record has eight values, ATTR1 to ATTR4, class, lesson, teacher and slot
                ' number, and records are read until end of file.
                Do Until EOF(intFileNo)

                    Input(intFileNo, ATTR1)
                    Input(intFileNo, ATTR2)
                    Input(intFileNo, ATTR3)
                    Input(intFileNo, ATTR4)
                    Input(intFileNo, intC)
                    Input(intFileNo, intL)
                    Input(intFileNo, intT)
                    Input(intFileNo, intzDD)

                    ' A record with ATTR1 1 and slot 0 is handled as ATTR1 0. Out-of-range class,
                    ' lesson or teacher numbers become 0; they are compared with the counts after
                    ' loading, not with the file's own counts.
                    If ATTR1 = 1 And intzDD = 0 Then
                        ATTR1 = 0
                    End If
                    If intC > gintClass Then
                        intC = 0
                    End If
                    If intL > gintLesson Then
                        intL = 0
                    End If
                    If intT > gintTeach Then
                        intT = 0
                    End If

                    ' A change of ATTR1 clears the trackers, so a record of another kind starts a
                    ' new lesson unless its class, lesson and teacher are all 0.
                    If intFATTR <> ATTR1 Then
                        intFJU = 0
                        intFC = 0
                        intFL = 0
                        intFT = 0
                    End If
                    intFATTR = ATTR1

                    ' ATTR1 0 and 1 build JUGYO lessons; any other value places a koma of a
                    ' selection.
                    If ATTR1 = 0 Or ATTR1 = 1 Then

                        ' A record with the same class, lesson and teacher as the previous one
                        ' adds a koma to the current JUGYO entry. Because the trackers start at 0,
                        ' a first record with class, lesson and teacher all 0 is also taken as a
                        ' continuation of the last existing entry.
                        If intFJU = intC And intFC = intC And intFL = intL And intFT = intT Then
                            'そのまま同じ授業

                            intjKOMA = JUGYO(gintJyugyo).JYU.numMAX + 1
                            JUGYO(gintJyugyo).JYU.numMAX = intjKOMA

                            ' ATTR3 counts down inside a run of joined koma, so a value larger
                            ' than the previous one starts a new run and the koma numbers itself,
                            ' while a smaller one copies the previous koma's number. ATTR3 values
                            ' 2, 1, 2, 1 give intJnum 1, 1, 3, 3.
                            If ATTR2 = 99 And intFDD < ATTR3 Then
                                JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = intjKOMA
                            Else
                                If ATTR2 = 99 Then
                                    JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = JUGYO(gintJyugyo).JYU.intJnum(intjKOMA - 1)
                                Else
                                    JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = intjKOMA
                                End If
                            End If

                        Else

                            ' The array keeps one initialized spare entry past gintJyugyo; each
                            ' entry filled here after the first append was initialized as the
                            ' previous append's spare.
                            gintJyugyo = gintJyugyo + 1
                            ReDim Preserve JUGYO(gintJyugyo + 1)
                            JUGYO(gintJyugyo + 1).Initialize()

                            JUGYO(gintJyugyo).intNum = gintJyugyo
                            intjKOMA = 1
                            JUGYO(gintJyugyo).JYU.numMAX = intjKOMA
                            JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = intjKOMA
                            ' Each new lesson starts with a clone of gintKihon's grid; the code of
                            ' each koma then overwrites it at that koma's day and hour.
                            JUGYO(gintJyugyo).iOPT.iNM = gintKihon.iNM.Clone()
                            ' Class, lesson and teacher are shifted by the starting counts; the
                            ' room is the class number shifted by the starting room count,
                            ' matching the one room added per class. The names come from the
                            ' lesson at the shifted index.
                            JUGYO(gintJyugyo).CRLT.intC = intC + intClassX
                            JUGYO(gintJyugyo).CRLT.intR = intC + intRoomX
                            JUGYO(gintJyugyo).CRLT.intL = intL + intLessonX
                            JUGYO(gintJyugyo).CRLT.intT = intT + intTeachX
                            JUGYO(gintJyugyo).strName = Lesson(intL + intLessonX).strName
                            JUGYO(gintJyugyo).strName1 = Lesson(intL + intLessonX).strName1
                            JUGYO(gintJyugyo).strName2 = Lesson(intL + intLessonX).strName2

                            intFJU = intC
                            intFC = intC
                            intFL = intL
                            intFT = intT

                        End If

                        ' intFDD keeps this ATTR3 for the run test on the next record.
                        intFDD = ATTR3
                        ' Slots are numbered 8 per day: slot 11 gives day Int(10 / 8) + 1 = 2 and
                        ' hour (10 Mod 8) + 1 = 3. Slot 0 gives day 0 and hour 0, since Int rounds
                        ' -0.125 down to -1 and Mod keeps the sign of -1.
                        JUGYO(gintJyugyo).JYU.intDnum(intjKOMA) = Int((intzDD - 1) / 8) + 1
                        JUGYO(gintJyugyo).JYU.intHnum(intjKOMA) = ((intzDD - 1) Mod 8) + 1

                        JUGYO(gintJyugyo).JYU.intKnum(intjKOMA) = intjKOMA  '2014.1.14  追加

                        ' The code per koma has tens digit 1 for ATTR1 0 and 2 for ATTR1 1. For
                        ' ATTR2 other than 99 the units digit is 0; for 99 it is 1 when the koma's
                        ' number equals its own index, 3 when ATTR3 is 1, otherwise 2, so a joined
                        ' pair gives 11 then 13.
                        If ATTR1 = 0 Then
                            If ATTR2 = 99 Then '複数コマの連続のときの
                                If JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = JUGYO(gintJyugyo).JYU.intKnum(intjKOMA) Then
                                    JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 11
                                Else
                                    If ATTR3 = 1 Then
                                        JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 13
                                    Else
                                        JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 12
                                    End If
                                End If
                            Else
                                JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 10
                            End If
                        Else
                            If ATTR2 = 99 Then '複数コマの連続のときの
                                If JUGYO(gintJyugyo).JYU.intJnum(intjKOMA) = JUGYO(gintJyugyo).JYU.intKnum(intjKOMA) Then
                                    JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 21
                                Else
                                    If ATTR3 = 1 Then
                                        JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 23
                                    Else
                                        JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 22
                                    End If
                                End If
                            Else
                                JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA) = 20
                            End If
                        End If

                        ' Values are read out once so all four grid updates below use the same
                        ' day, hour, lesson number, koma numbers and code.
                        iDD = JUGYO(gintJyugyo).JYU.intDnum(intjKOMA)
                        iHH = JUGYO(gintJyugyo).JYU.intHnum(intjKOMA)
                        intjCLASS = JUGYO(gintJyugyo).intNum
                        intKOMANum = JUGYO(gintJyugyo).JYU.intKnum(intjKOMA)  '1.14 追加
                        intjKOMANum = JUGYO(gintJyugyo).JYU.intJnum(intjKOMA)  'JOP集計キーとしての
                        intOPTM = JUGYO(gintJyugyo).JYU.intHOPT(intjKOMA)

                        intC = JUGYO(gintJyugyo).CRLT.intC
                        intR = JUGYO(gintJyugyo).CRLT.intR
                        intL = JUGYO(gintJyugyo).CRLT.intL
                        intT = JUGYO(gintJyugyo).CRLT.intT

                        JUGYO(gintJyugyo).iOPT.iNM(iDD, iHH) = intOPTM

                        ' Cell index 0 counts entries and indexes 1 to 10 hold them. The count
                        ' stops at 10, so a cell already at 10 stays at 10 and its tenth entry is
                        ' replaced. The main table stores the lesson and koma numbers, the table
                        ' with suffix 2 the run number and code.
                        intC0 = InClass(intC).DDHH(iDD, iHH).intNum(0) + 1
                        If intC0 < 11 Then
                            InClass(intC).DDHH(iDD, iHH).intNum(0) = intC0
                        Else
                            InClass(intC).DDHH(iDD, iHH).intNum(0) = 10
                            intC0 = 10
                        End If
                        InClass(intC).DDHH(iDD, iHH).intNum(intC0) = intjCLASS
                        InClass(intC).DDHH(iDD, iHH).intKnum(intC0) = intKOMANum
                        InClass2(intC).DDHH(iDD, iHH).intJnum(intC0) = intjKOMANum
                        InClass2(intC).DDHH(iDD, iHH).intHOPT(intC0) = intOPTM

                        ' Rooms, lessons and teachers follow the same capped pattern with their
                        ' own index.
                        intR0 = InRoom(intR).DDHH(iDD, iHH).intNum(0) + 1
                        If intR0 < 11 Then
                            InRoom(intR).DDHH(iDD, iHH).intNum(0) = intR0
                        Else

                            InRoom(intR).DDHH(iDD, iHH).intNum(0) = 10
                            intR0 = 10

                        End If
                        InRoom(intR).DDHH(iDD, iHH).intNum(intR0) = intjCLASS
                        InRoom(intR).DDHH(iDD, iHH).intKnum(intR0) = intKOMANum
                        InRoom2(intR).DDHH(iDD, iHH).intJnum(intR0) = intjKOMANum
                        InRoom2(intR).DDHH(iDD, iHH).intHOPT(intR0) = intOPTM

                        intL0 = InLesson(intL).DDHH(iDD, iHH).intNum(0) + 1
                        If intL0 < 11 Then
                            InLesson(intL).DDHH(iDD, iHH).intNum(0) = intL0

                        Else
                            InLesson(intL).DDHH(iDD, iHH).intNum(0) = 10
                            intL0 = 10
                        End If
                        InLesson(intL).DDHH(iDD, iHH).intNum(intL0) = intjCLASS
                        InLesson(intL).DDHH(iDD, iHH).intKnum(intL0) = intKOMANum
                        InLesson2(intL).DDHH(iDD, iHH).intJnum(intL0) = intjKOMANum
                        InLesson2(intL).DDHH(iDD, iHH).intHOPT(intL0) = intOPTM

                        intT0 = InTeach(intT).DDHH(iDD, iHH).intNum(0) + 1
                        If intT0 < 11 Then
                            InTeach(intT).DDHH(iDD, iHH).intNum(0) = intT0
                        Else
                            InTeach(intT).DDHH(iDD, iHH).intNum(0) = 10
                            intT0 = 10
                        End If
                        InTeach(intT).DDHH(iDD, iHH).intNum(intT0) = intjCLASS
                        InTeach(intT).DDHH(iDD, iHH).intKnum(intT0) = intKOMANum
                        InTeach2(intT).DDHH(iDD, iHH).intJnum(intT0) = intjKOMANum

                        InTeach2(intT).DDHH(iDD, iHH).intHOPT(intT0) = intOPTM

                    Else
                        ' ATTR2 packs selection and unit: the hundreds give the selection, the
                        ' rest the unit. With ATTR2 305 and 4 selections loaded before, this is
                        ' selection Int(3.05) + 4 = 7, unit 5.
                        intjCLASS = Int(ATTR2 / 100) + intzSJyugyo
                        intFjCLASS = Int(intFKOMA / 100) + intzSJyugyo
                        intjKOMA = ATTR2 Mod 100              'Ｊのコマ番号
                        ' A unit number of 0 or above 32 is handled as unit 1.
                        If intjKOMA > 32 Or intjKOMA = 0 Then    'Ｊのコマ番号
                            intjKOMA = 1
                        End If
                        ' Turns the unit into the index of its first koma: with 2 koma per unit,
                        ' unit 3 starts at 1 + 2 * 2 = 5. The record's own koma is that index plus
                        ' intZJyu minus ATTR3, so ATTR3 2 names index 5 and ATTR3 1 index 6.
                        intjKOMA = 1 + (intjKOMA - 1) * intZJyu(intjCLASS)
                        ' A record repeating the previous ATTR2 and ATTR3 leaves run numbers alone
                        ' when the first koma index is above 1. Otherwise a koma whose ATTR3 is a
                        ' multiple of intZJyu numbers itself and the others copy their
                        ' predecessor, giving 5, 5 for unit 3 above.
                        If ATTR2 = intFKOMA And ATTR3 = intFDD And intjKOMA > 1 Then
                            'ＪのコマHîの重複
                        Else
                            'ＪのコマHîのコピー
                            If (intZJyu(intjCLASS) = 1) Then
                                Sentaku(intjCLASS).JYU.intJnum(intjKOMA) = intjKOMA
                            Else
                                If ATTR3 Mod intZJyu(intjCLASS) = 0 Then
                                    Sentaku(intjCLASS).JYU.intJnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = intjKOMA
                                Else
                                    Sentaku(intjCLASS).JYU.intJnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Sentaku(intjCLASS).JYU.intJnum(intjKOMA + intZJyu(intjCLASS) - ATTR3 - 1)
                                End If
                            End If
                        End If
                        ' The trackers take this record's raw values; the grid indexes below are
                        ' computed from them.
                        intFJU = intC
                        intFC = intC
                        intFL = intL
                        intFT = intT
                        intFKOMA = ATTR2
                        intFDD = ATTR3

                        ' Day and hour come from the slot with the same 8-per-day rule, stored at
                        ' the record's own koma index.
                        Sentaku(intjCLASS).JYU.intDnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Int((intzDD - 1) / 8) + 1
                        Sentaku(intjCLASS).JYU.intHnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = ((intzDD - 1) Mod 8) + 1

                        ' This writes at the first koma's index, not at the record's own index.
                        Sentaku(intjCLASS).JYU.intKnum(intjKOMA) = intjKOMA  '1.17 追加

                        ' Codes follow the lesson pattern with tens digit 3 for ATTR1 2 and 4 for
                        ' other values. With several koma per unit, ATTR3 equal to intZJyu gives
                        ' units 1 at the first index, ATTR3 1 gives 3 and others 2, and those
                        ' later koma also copy their predecessor's koma number. One koma per unit
                        ' gives units 0.
                        If ATTR1 = 2 Then
                            If intZJyu(intjCLASS) > 1 Then '複数コマの連続のときの
                                If intZJyu(intjCLASS) = ATTR3 Then

                                    Sentaku(intjCLASS).JYU.intHOPT(intjKOMA) = 31
                                Else
                                    If ATTR3 = 1 Then                          '2013.9.4  追加
                                        Sentaku(intjCLASS).JYU.intHOPT(intjKOMA + intZJyu(intjCLASS) - ATTR3) = 33
                                        Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3 - 1)
                                    Else

                                        Sentaku(intjCLASS).JYU.intHOPT(intjKOMA + intZJyu(intjCLASS) - ATTR3) = 32
                                        Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3 - 1)

                                    End If

                                End If
                            Else
                                Sentaku(intjCLASS).JYU.intHOPT(intjKOMA) = 30
                            End If
                        Else
                            If intZJyu(intjCLASS) > 1 Then '複数コマの連続のときの
                                If intZJyu(intjCLASS) = ATTR3 Then

                                    Sentaku(intjCLASS).JYU.intHOPT(intjKOMA) = 41
                                Else
                                    If ATTR3 = 1 Then                          '2013.9.4  追加
                                        Sentaku(intjCLASS).JYU.intHOPT(intjKOMA + intZJyu(intjCLASS) - ATTR3) = 43
                                        Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3 - 1)
                                    Else

                                        Sentaku(intjCLASS).JYU.intHOPT(intjKOMA + intZJyu(intjCLASS) - ATTR3) = 42
                                        Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3) = Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3 - 1)

                                    End If
                                End If
                            Else
                                Sentaku(intjCLASS).JYU.intHOPT(intjKOMA) = 40
                            End If
                        End If

                        ' The values read back here are named the other way round from the lesson
                        ' branch, but the placement matches: the koma number goes to the main
                        ' tables and the run number to the tables with suffix 2.
                        iDD = Sentaku(intjCLASS).JYU.intDnum(intjKOMA + intZJyu(intjCLASS) - ATTR3)
                        iHH = Sentaku(intjCLASS).JYU.intHnum(intjKOMA + intZJyu(intjCLASS) - ATTR3)
                        intSNum = Sentaku(intjCLASS).intNum
                        intjKOMANum = Sentaku(intjCLASS).JYU.intKnum(intjKOMA + intZJyu(intjCLASS) - ATTR3)
                        intKOMANum = Sentaku(intjCLASS).JYU.intJnum(intjKOMA + intZJyu(intjCLASS) - ATTR3)
                        intOPTM = Sentaku(intjCLASS).JYU.intHOPT(intjKOMA + intZJyu(intjCLASS) - ATTR3)
                        Sentaku(intjCLASS).iOPT.iNM(iDD, iHH) = intOPTM

                        ' Grid indexes come from the just-set trackers plus the starting offsets;
                        ' the room is again the class number shifted by the starting room count.
                        intC = intFJU + intClassX
                        intR = intFJU + intRoomX
                        intL = intFL + intLessonX
                        intT = intFT + intTeachX

                        ' Same capped cell update as for lessons, storing the selection number
                        ' instead of the lesson number.
                        intC0 = InClass(intC).DDHH(iDD, iHH).intNum(0) + 1
                        If intC0 < 11 Then
                            InClass(intC).DDHH(iDD, iHH).intNum(0) = intC0
                        Else
                            InClass(intC).DDHH(iDD, iHH).intNum(0) = 10
                            intC0 = 10
                        End If
                        InClass(intC).DDHH(iDD, iHH).intNum(intC0) = intSNum
                        InClass(intC).DDHH(iDD, iHH).intKnum(intC0) = intjKOMANum
                        InClass2(intC).DDHH(iDD, iHH).intJnum(intC0) = intKOMANum
                        InClass2(intC).DDHH(iDD, iHH).intHOPT(intC0) = intOPTM

                        intR0 = InRoom(intR).DDHH(iDD, iHH).intNum(0) + 1
                        If intR0 < 11 Then
                            InRoom(intR).DDHH(iDD, iHH).intNum(0) = intR0
                        Else

                            InRoom(intR).DDHH(iDD, iHH).intNum(0) = 10
                            intR0 = 10

                        End If
                        InRoom(intR).DDHH(iDD, iHH).intNum(intR0) = intSNum
                        InRoom(intR).DDHH(iDD, iHH).intKnum(intR0) = intjKOMANum
                        InRoom2(intR).DDHH(iDD, iHH).intJnum(intR0) = intKOMANum
                        InRoom2(intR).DDHH(iDD, iHH).intHOPT(intR0) = intOPTM

                        intL0 = InLesson(intL).DDHH(iDD, iHH).intNum(0) + 1
                        If intL0 < 11 Then
                            InLesson(intL).DDHH(iDD, iHH).intNum(0) = intL0

                        Else
                            InLesson(intL).DDHH(iDD, iHH).intNum(0) = 10
                            intL0 = 10
                        End If
                        InLesson(intL).DDHH(iDD, iHH).intNum(intL0) = intSNum
                        InLesson(intL).DDHH(iDD, iHH).intKnum(intL0) = intjKOMANum
                        InLesson2(intL).DDHH(iDD, iHH).intJnum(intL0) = intKOMANum
                        InLesson2(intL).DDHH(iDD, iHH).intHOPT(intL0) = intOPTM

                        intT0 = InTeach(intT).DDHH(iDD, iHH).intNum(0) + 1
                        If intT0 < 11 Then
                            InTeach(intT).DDHH(iDD, iHH).intNum(0) = intT0
                        Else
                            InTeach(intT).DDHH(iDD, iHH).intNum(0) = 10
                            intT0 = 10
                        End If
                        InTeach(intT).DDHH(iDD, iHH).intNum(intT0) = intSNum
                        InTeach(intT).DDHH(iDD, iHH).intKnum(intT0) = intjKOMANum
                        InTeach2(intT).DDHH(iDD, iHH).intJnum(intT0) = intKOMANum
                        InTeach2(intT).DDHH(iDD, iHH).intHOPT(intT0) = intOPTM
                    End If
                Loop

            End If

        End If

        ' A normal end closes the file and returns 0.
        FileClose(intFileNo)
        Exit Function

ReadErr:
        FileClose(intFileNo)
        Throw Err.GetException()

    End Function


End Module
