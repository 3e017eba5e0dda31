' Loads a comma-separated, Shift_JIS timetable file (as its messages call it) into the module's
' global tables and settings, returning 0 on success or a nonzero code after showing a message.
' The read phase loops until the file text is in memory and offers retries on folder and I/O
' errors. The parse phase then walks the CR LF-split lines with one running index, wRec2, through
' tagged sections in a fixed order: header, options, CLASS, ROOM, LESSON, TEACH, SJYUGYO, JUGYO,
' then the four J- grids. Counts read in earlier sections size arrays and bound the reference
' checks of later ones, so the sections cannot be reordered.
Partial Module fileinout
    ' Set while funGetIdeFile reads, so a second call meanwhile returns 1 at once.
    Private flgIO As Boolean
    ''' <summary>
    ''' Returns 0 when every section parses, 1 when a load is already running, and 55 when the user
    ''' declines a retry after a folder or I/O error. Otherwise it returns the Err.Number current in
    ''' the failing Catch.
    ''' </summary>
    Public Function funGetIdeFile(ByRef FileName As String) As Integer
        ' Gives INITJ its starting size of 49 characters (indices 0 to 48). INITJ is reassigned
        ' from each record before its text is used.
        Const myMAXLEN As Integer = 48
        Dim gmyLoadData As String
        Dim strArray() As String
        Dim strArray2() As String
        Dim myResult As Integer

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim k2 As Integer
        Dim wNum As Integer
        Dim OptWorkNum As Integer

        Dim wRec2 As Integer
        Dim wFlg As Integer

        Dim INITJ() As Char = New Char(myMAXLEN) {}
        Dim wString As String
        Dim wStrKANDO As String

        Dim strLoadDataFile As String
        gmyLoadData = ""
        ' The busy return below hands back 1 without touching flgIO, so a second caller does not
        ' disturb the load already running.
        myResult = 1  'デフォルトは入出力タイプ
        If flgIO = True Then
            Return myResult
        End If
        flgIO = True

        ' gstrOptReg is captured right after this call, so strLoadDataFile holds the value that is
        ' put back after the temporary "0" setting in the option step.
        MainAndSub.subSetOptReg()

        strLoadDataFile = gstrOptReg

        myResult = 0  '戻り値をゼロに（戻り値は１がエラー）

        ' Retry loop for the read: success reaches Exit Do, each retry branch jumps to Do_Continue
        ' at the loop's end, and every other outcome returns from inside the Catch.
        Do

            Try
                ' The text is always decoded as Shift_JIS, with byte-order-mark detection off, so
                ' text in another encoding is not rejected here.
                Using myReader As New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)

                gmyLoadData = myReader.ReadToEnd()
                myReader.Close()
                myReader.Dispose()
                End Using

                ' Every double quote is removed, not only enclosing ones. Fields are later split
                ' on every comma, so no field may contain a comma.
                gmyLoadData = Replace(gmyLoadData, """", "")            'IDEファイルがCSVの場合の処理（テストで追加）
                ' Records must be separated by CR LF. With bare LF the whole file becomes
                ' strArray(0) and the header checks fail. Blank lines are kept as elements, so one
                ' shifts every record after it.
                strArray = gmyLoadData.Split(New String() {vbCrLf}, StringSplitOptions.None)
                System.GC.Collect()

            Catch experr As Exception
                ' Cleared first so every Return below leaves the guard free for the next load.
                flgIO = False
                ' A missing file is final. There is no retry, and gstrDESTPATH is reset to
                ' gstrDataFileName before the message.
                If TypeOf experr Is System.IO.FileNotFoundException Then
                    gstrDESTPATH = gstrDataFileName
                    MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                    myResult = Err.Number
                    Err.Clear()
                    Return myResult

                ElseIf TypeOf experr Is System.IO.DirectoryNotFoundException Then
                    ' Yes calls TryNETDrive on the path and loops back to read again whichever way
                    ' it returns. No shows an invalid-path message and returns 55.
                    If MsgBox("フォルダが見つかりません。" & vbCrLf & "再試行しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "ファイルアクセスエラー") = MsgBoxResult.Yes Then
                        '今回ネットワークに繋がっていないネットワークドライブに対して使用する
                        If TryNETDrive(FileName) = True Then
                            GoTo Do_Continue
                        Else
                            flgIO = True
                            GoTo Do_Continue
                        End If
                    Else
                        gstrDESTPATH = gstrDataFileName
                        MsgBox("パスまたはフォルダが無効です。", MsgBoxStyle.Exclamation, "エラー")
                        Err.Clear()
                        myResult = 55
                        Return myResult

                    End If
                ElseIf TypeOf experr Is System.IO.IOException Then
                    ' Any other IOException shows its own message with a retry prompt. No returns
                    ' 55 without resetting gstrDESTPATH.
                    If MsgBox(experr.Message.ToString & vbCrLf & "再試行しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "ファイルアクセスエラー") = MsgBoxResult.Yes Then
                        flgIO = True
                        GoTo Do_Continue
                    Else
                        myResult = 55
                        Return myResult

                    End If

                ElseIf TypeOf experr Is System.UnauthorizedAccessException Then
                    MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                    myResult = Err.Number
                    Err.Clear()
                    Return myResult
                Else
                    ' Remaining exceptions are sorted by Err.Number. Only cases 70, 68 and 71 can
                    ' loop back, and every path that does not loop returns the value captured
                    ' here.
                    myResult = Err.Number
                    Select Case Err.Number
                        Case 61    'ディスク　空き　容量
                            gstrDESTPATH = gstrDataFileName
                            MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                            Err.Clear()
                        Case 62
                            gstrDESTPATH = gstrDataFileName
                            MsgBox("時間割データが壊れています。正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                            Err.Clear()
                        Case 70 'Permission denied
                            gstrDESTPATH = gstrDataFileName
                            ' Only a Retry answer loops back. myResult is reset to 0 so that a
                            ' later successful parse still returns 0.
                            If MsgBox("ディスクが準備されていません。", vbOKCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                                myResult = 0
                                Err.Clear()
                                flgIO = True
                                GoTo Do_Continue
                            Else
                                Err.Clear()
                                Return myResult
                            End If
                        Case 68, 71
                            gstrDESTPATH = gstrDataFileName
                            If MsgBox("ディスクの準備ができていません。", vbOKCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                                myResult = 0
                                Err.Clear()
                                flgIO = True
                                GoTo Do_Continue
                            Else
                                Err.Clear()
                            End If
                        Case Else

                            MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                            gstrDESTPATH = gstrDataFileName
                            Err.Clear()
                    End Select
                    Return myResult
                End If
            End Try

            ' Reached only after a read with no exception. It leaves the retry loop with strArray
            ' holding the lines.
            Exit Do

Do_Continue:
        Loop

        '次の読込(中のERROR CODE)は　「data001」用　を使用する
        Try
            'データを画面に表示する。（読み込み）
            Call subInitTBL()
            '初期ファイルサイズを入力　（以後はredimすること！）

            'データ　読み込み　（一旦別の変数に読み込み。）
            '----------------
            strArray2 = Split(strArray(0), ",")
            ' Record 0: field 0 must equal 2000, compared as a number, or error 1098 is raised.
            ' Fields 3 and 4 become the saved date and time.
            If strArray2(0) <> 2000 Then Err.Raise(1098)
            gSavedDate = strArray2(3)
            gSavedTime = strArray2(4)

            strArray2 = Split(strArray(1), ",")

            ' Record 1 must start with the tag HEAD:, otherwise 1099 selects the
            ' not-a-readable-file message.
            If strArray2(0) <> "HEAD:" Then Err.Raise(1099)

            strArray2 = Split(strArray(2), ",")
            ' Record 2: fields 0 to 5 fill gintGakko(1) to gintGakko(6) and field 6 is gstrGName.
            ' Index 0 of gintGakko is not written.
            gstrGName = strArray2(6)

            For i = 0 To 5
                gintGakko(i + 1) = strArray2(i)
            Next i

            strArray2 = Split(strArray(3), ",")
            gstrJName = strArray2(0)
            gintHiruyasumi = strArray2(1)

            strArray2 = Split(strArray(4), ",")

            gintDay = strArray2(0)
            ' Fields 1 to 14 are copied into gstrDay(1..14) whatever the day count in field 0 is,
            ' so this record needs at least 15 fields. The hour record likewise needs 17.
            System.Array.Copy(strArray2, 1, gstrDay, 1, 14)

            strArray2 = Split(strArray(5), ",")
            gintHour = strArray2(0)
            System.Array.Copy(strArray2, 1, gstrHour, 1, 16)

            '基本時間数（非表示）
            gintKihon = fstriNMExpand(strArray(6))

            ' Record 6 goes whole to fstriNMExpand for gintKihon. Record 7 must carry the tag
            ' OPTION:.
            strArray2 = Split(strArray(7), ",")
            wString = strArray2(0)

            If wString <> "OPTION:" Then Err.Raise(1099)

            strArray2 = Split(strArray(8), ",")
            ' Record 8 holds the highest row index, not a count. Rows 0 to max follow, so a value
            ' of 2 reads records 9, 10 and 11 and leaves wRec2 at 11.
            gintOPTKamMAX = strArray2(0)

            For i = 0 To gintOPTKamMAX
                ' From here to the end, wRec2 is the running line index. Each section advances it
                ' by exactly the lines it consumes.
                wRec2 = i + 9
                strArray2 = strArray(wRec2).Split(",")
                For j = 0 To 3
                    gintOPTKam(j, i) = strArray2(j)
                Next j
            Next i

            ' The line after the OPTKam rows holds seven option integers in a fixed order.
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            gintSIKO = strArray2(0)
            gintABC = strArray2(1)
            gintONAJI = strArray2(2)
            gintOPTMAX = strArray2(3)
            gintOPTREN = strArray2(4)
            gintOPTGOZEN = strArray2(5)
            gintOPTYOKO = strArray2(6)

            wRec2 = wRec2 + 1

            strArray2 = strArray(wRec2).Split(",")
            ' On this line, field 0 decides gintOBIFLG below, field 3 is expanded into gintMASK,
            ' field 4 is a packed digit string, and field 5 is a flag string that may be the
            ' literal dummy.
            OptWorkNum = strArray2(0)
            gintOPTRENBRK = strArray2(1)
            gintTeachMASK = strArray2(2)
            wStrKANDO = strArray2(4)
            wString = strArray2(5)

            ' A stored value above 1 carries 100 added for the TClass/Lesson run option: 101 sets
            ' gintTCLSRen to 1 and leaves gintOPTYOKO at 1.
            If gintOPTYOKO > 1 Then
                gintTCLSRen = 1 '定義　追加  TClass,Lessonの連続
                gintOPTYOKO = gintOPTYOKO - 100
            Else
                gintTCLSRen = 0
            End If

            gintMASK = fstriNMExpand(strArray2(3))

            '担任設定　と　連続
            gintAutoNUM = Val(Left(Right("0000" & wStrKANDO, 4), 2))
            ' The packed field is zero-padded on the left to four digits and split by position.
            ' For "123" the text is "0123", so gintAutoNUM takes digits 1-2 (1), gintLCNT digit 3
            ' (2) and gintTEIANColor digit 4 (3).
            gintTEIANColor = Val(Right("0000" & wStrKANDO, 1))
            gintLCNT = Val(Left(Right("0000" & wStrKANDO, 2), 1))

            If wString <> "dummy" Then
                ' Only the leftmost of the four padded digits is used. "1000" gives 1, while a
                ' shorter value such as "500" pads to "0500" and gives 0.
                gintJColorFlg = Val(Left(Right("0000" & wString, 4), 1))
            Else
                gintJColorFlg = 0
            End If

            'ファイルの文字コードがシフトJIS変換後か変換前かを保持する機能の改修
            If OptWorkNum = 0 Then

                ' A stored 0 keeps the existing magnitude but makes it zero or negative, so 3 and
                ' -3 both become -3. Any other value is stored as read.
                prin.gintOBIFLG = -Math.Abs(prin.gintOBIFLG)  '改造データの場合
            Else

                prin.gintOBIFLG = OptWorkNum
            End If

            gstrOptReg = "0"            'tbnum は変えない flgsave はデフォルトのまま
            Call MainAndSub.subSetOptReg()
            ' The value captured at the start is restored before subGetOptReg, so the "0" applies
            ' only to the subSetOptReg call just above.
            gstrOptReg = strLoadDataFile


            Call MainAndSub.subGetOptReg()

            '-----------------
            ' Class 数　読み込み
            '-----------------
            wRec2 = wRec2 + 1
            ' Table sections share one layout. A tag line carries the tag in field 0 and the
            ' highest record index in field 1, and three lines follow for each record from 0 to
            ' that index.
            strArray2 = strArray(wRec2).Split(",")
            wString = strArray2(0)  '項目名

            gintClass = strArray2(1)
            If wString <> "CLASS:" Then Err.Raise(1099)

            'セレクション数　初期化
            Array.Resize(Of tblClass)(Class_Renamed, gintClass + 2) 'マスター（データ保存）　セレクション数初期化
            ' Arrays are sized max + 2, so index max + 1 exists past the last loaded record.
            ' Array.Resize keeps existing elements, and FixClass receives the array before any
            ' record is filled.
            FixClass(Class_Renamed) 'プロセス（処理）　セレクション数初期化

            'Class テーブル　追加　読み込み
            For i = 0 To gintClass
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                ' Field 0 of the first line is not read. The array index becomes intNum, so record
                ' order in the file defines the numbering.
                Class_Renamed(i).intNum = i                     'レコードＮＯ
                Class_Renamed(i).strName = strArray2(1)      '名称
                Class_Renamed(i).strName1 = strArray2(2)     '名称２
                Class_Renamed(i).strName2 = strArray2(3)     '名称３

                Class_Renamed(i).strsCHOOL = strArray2(4)

                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")
                Class_Renamed(i).intRoom = strArray2(0)       '教室
                Class_Renamed(i).intLEN = strArray2(1)      '授業数
                Class_Renamed(i).strZoku1 = strArray2(2)
                Class_Renamed(i).strZoku2 = strArray2(3)
                Class_Renamed(i).strZoku3 = strArray2(4)
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Class_Renamed(i).iLock = strArray2(0)      '項目属性
                Class_Renamed(i).strZoku4 = ""

                ' Third line: field 0 is the lock attribute and field 1 the option block. The
                ' block is then passed with the record's lngColor and intPRTJun to ilColorJunCONV.
                Class_Renamed(i).iOPT = fstriNMExpand(strArray2(1))   'OPTION　情報
                Call colorSet.ilColorJunCONV(Class_Renamed(i).iOPT, Class_Renamed(i).lngColor, Class_Renamed(i).intPRTJun)

                ' Option cell (0, 7) equal to 2 sets optMASK to 1, and any other value gives 0.
                If Class_Renamed(i).iOPT.iNM(0, 7) = 2 Then
                    'マスター設定　制約フラグ
                    Class_Renamed(i).optMASK = 1
                Else
                    Class_Renamed(i).optMASK = 0
                End If

            Next i

            ' Record 0's color decides gintCColorFlg, and its names are blanked once the loop
            ' ends.
            If Class_Renamed(0).lngColor > 0 Then gintCColorFlg = 1 Else gintCColorFlg = 0

            Class_Renamed(0).strName = ""
            Class_Renamed(0).strName1 = ""
            Class_Renamed(0).strName2 = ""

            '-----------------
            ' Room 数　読み込み
            '-----------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' Same layout as CLASS under the tag ROOM:, but room records get no optMASK step.
            gintRoom = strArray2(1)
            If strArray2(0) <> "ROOM:" Then Err.Raise(1099)

            'セレクション数　初期化
            Array.Resize(Of tblClass)(Room, gintRoom + 2) 'マスター（データ保存）　セレクション数初期化
            FixClass(Room) 'プロセス（処理）　セレクション数初期化

            'Room テーブル　追加　読み込み
            For i = 0 To gintRoom
                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")
                Room(i).intNum = i                     'レコードＮＯ
                Room(i).strName = strArray2(1)      '名称
                Room(i).strName1 = strArray2(2)     '名称２
                Room(i).strName2 = strArray2(3)     '名称３

                Room(i).strsCHOOL = strArray2(4)

                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")
                Room(i).intRoom = strArray2(0)
                Room(i).intLEN = strArray2(1)      '授業数
                Room(i).strZoku1 = strArray2(2)
                Room(i).strZoku2 = strArray2(3)
                Room(i).strZoku3 = strArray2(4)


                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Room(i).iLock = strArray2(0)      '項目属性
                Room(i).strZoku4 = ""
                Room(i).iOPT = fstriNMExpand(strArray2(1))   'OPTION　情報
                Call colorSet.ilColorJunCONV(Room(i).iOPT, Room(i).lngColor, Room(i).intPRTJun)

            Next i

            If Room(0).lngColor > 0 Then gintRColorFlg = 1 Else gintRColorFlg = 0

            Room(0).strName = ""
            Room(0).strName1 = ""
            Room(0).strName2 = ""

            ' Room 0's intLEN is not taken from the file. It becomes 10 when gSPFlg2 is positive
            ' and 1 otherwise.
            If gSPFlg2 > 0 Then Room(0).intLEN = 10 Else Room(0).intLEN = 1

            '---------------
            'Lesson　数　読み込み
            '---------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            gintLesson = strArray2(1)
            If strArray2(0) <> "LESSON:" Then Err.Raise(1099)

            'セレクション数　初期化
            'マスター（データ保存）　セレクション数初期化
            ReDim Lesson(gintLesson + 1)
            ' Unlike the other tables, Lesson is re-dimensioned without Preserve, so its previous
            ' contents are discarded before FixLesson.
            FixLesson(Lesson)
            'プロセス（処理）　セレクション数初期化

            ' Lesson テーブル　追加　読み込み
            For i = 0 To gintLesson
                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")
                Lesson(i).intNum = i                        'レコードＮＯ
                Lesson(i).strName = strArray2(1)      '名称
                Lesson(i).strName1 = strArray2(2)     '名称２
                Lesson(i).strName2 = strArray2(3)     '名称３

                Lesson(i).strsCHOOL = strArray2(4)

                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")

                Lesson(i).intRoom = strArray2(0)       '教室
                Lesson(i).intLEN = strArray2(1)      '授業数
                Lesson(i).strZoku1 = strArray2(2)
                Lesson(i).strZoku2 = strArray2(3)
                Lesson(i).strZoku3 = strArray2(4)
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Lesson(i).iLock = strArray2(0)      '項目属性

                ' A room index above gintRoom falls back to 0. ROOM is parsed before LESSON, so
                ' gintRoom already holds the new count.
                If Lesson(i).intRoom > gintRoom Then Lesson(i).intRoom = 0

                Lesson(i).iOPT = fstriNMExpand(strArray2(1)) 'OPTION　情報
                Call colorSet.ilColorJunCONV(Lesson(i).iOPT, Lesson(i).lngColor, Lesson(i).intPRTJun)
                ' Option cell (0, 8) is copied unchanged into intNOCount.
                Lesson(i).intNOCount = Lesson(i).iOPT.iNM(0, 8)
                ' Cells (0, 7), (0, 6) and (0, 4) are stored minus one and must end up 0 or 1. A
                ' stored 2 gives 1, while 0 (giving -1) or 3 (giving 2) is forced to 0.
                Lesson(i).int2PerDay = Lesson(i).iOPT.iNM(0, 7) - 1

                If Lesson(i).int2PerDay < 0 Or Lesson(i).int2PerDay > 1 Then Lesson(i).int2PerDay = 0

                Lesson(i).int2DayRun = Lesson(i).iOPT.iNM(0, 6) - 1
                If Lesson(i).int2DayRun < 0 Or Lesson(i).int2DayRun > 1 Then Lesson(i).int2DayRun = 0


                ' For lessons the mask flag comes from option cell (0, 5), not (0, 7) as for
                ' classes.
                If Lesson(i).iOPT.iNM(0, 5) = 2 Then
                    'マスター設定　制約フラグ
                    Lesson(i).optMASK = 1
                Else
                    Lesson(i).optMASK = 0
                End If

                Lesson(i).int2NoAFTN = Lesson(i).iOPT.iNM(0, 4) - 1
                If Lesson(i).int2NoAFTN < 0 Or Lesson(i).int2NoAFTN > 1 Then Lesson(i).int2NoAFTN = 0

            Next i

            If Lesson(0).lngColor > 0 Then gintLColorFlg = 1 Else gintLColorFlg = 0

            Lesson(0).strName = ""
            Lesson(0).strName1 = ""
            Lesson(0).strName2 = ""


            '---------------
            ' Teach　数　読み込み
            '---------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' Teacher records also span three lines. The second line carries eight fields, and the
            ' third holds run, max, mask and lock values before the option block.
            gintTeach = strArray2(1)
            If strArray2(0) <> "TEACH:" Then Err.Raise(1099)

            'セレクション数　初期化
            Array.Resize(Of tblTeach)(Teach, gintTeach + 2)

            FixTeach(Teach)
            'プロセス（処理）　セレクション数初期化

            ' Teach テーブル　追加　読み込み
            For i = 0 To gintTeach
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Teach(i).intNum = i                     'レコードＮＯ
                Teach(i).strName = strArray2(1)      '名称
                Teach(i).strName1 = strArray2(2)     '名称２
                Teach(i).strName2 = strArray2(3)     '名称３

                Teach(i).strsCHOOL = strArray2(4)

                wRec2 = wRec2 + 1

                strArray2 = strArray(wRec2).Split(",")

                Teach(i).intRoom = strArray2(0)       '教室
                Teach(i).intLEN = strArray2(1)      '授業数
                Teach(i).strZoku1 = strArray2(2)
                Teach(i).strZoku2 = strArray2(3)
                Teach(i).strZoku3 = strArray2(4)

                Teach(i).strZoku4 = strArray2(5)
                Teach(i).strZoku5 = strArray2(6)

                ' Field 7 is packed. Character 1 is opt1JKN, character 2 is optONAJ ("-" means 0),
                ' characters 3-4 are optNJKN, and the rest is strZoku6. For "1-05ab" this gives 1,
                ' 0, "05" and "ab".
                wStrKANDO = strArray2(7)
                Teach(i).opt1JKN = 0 : Teach(i).strZoku6 = ""
                If wStrKANDO <> "" Then
                    Teach(i).opt1JKN = Val(Left(wStrKANDO, 1))  '1JKNのナンバーの場合、常態　非常態　の時数を表示

                    ' optONAJ and optNJKN are written only when the field has at least four
                    ' characters. Shorter values leave them as they were before this record.
                    If Len(wStrKANDO) >= 4 Then
                        If Mid(wStrKANDO, 2, 1) <> "-" Then
                            Teach(i).optONAJ = Mid(wStrKANDO, 2, 1)
                        Else
                            Teach(i).optONAJ = 0
                        End If
                    End If
                    If Len(wStrKANDO) >= 4 Then
                        Teach(i).optNJKN = Mid(wStrKANDO, 3, 2)
                    End If

                    If Len(wStrKANDO) > 4 Then Teach(i).strZoku6 = Mid(wStrKANDO, 5)
                End If


                'MAX DATA LOAD
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")

                Teach(i).optRENZOK = strArray2(0)
                Teach(i).optMAX = strArray2(1)
                'マスター設定　制約フラグ
                Teach(i).optMASK = strArray2(2)
                Teach(i).iLock = strArray2(3)      '項目属性
                Teach(i).iOPT = fstriNMExpand(strArray2(4))

                ' An intLEN of 0 is stored as 1.
                If Teach(i).intLEN = 0 Then Teach(i).intLEN = 1


                '2007/02/09 以前の場合
                If Teach(i).intRoom > gintClass Or Teach(i).intRoom <= 0 Then
                    Teach(i).intRoom = 0
                    Teach(i).strZoku3 = ""
                End If
                Call colorSet.ilColorJunCONV(Teach(i).iOPT, Teach(i).lngColor, Teach(i).intPRTJun)

            Next i

            If Teach(0).lngColor > 0 Then gintTColorFlg = 1 Else gintTColorFlg = 0

            Teach(0).strName = ""
            Teach(0).strName1 = ""
            Teach(0).strName2 = ""

            ' As with Room 0, Teach 0's intLEN is 10 when gSPFlg is positive and 1 otherwise.
            If gSPFlg > 0 Then Teach(0).intLEN = 10 Else Teach(0).intLEN = 1


            '--------------
            'Sentaku 読込　共通処理ログラム化
            '--------------
            wRec2 = wRec2 + 1
            ' Each group record has these lines in order: names, lock/option, the highest CRLT
            ' index, that many plus one CRLT lines, JYU.numMAX, and numMAX JYU lines.
            strArray2 = strArray(wRec2).Split(",")

            gintSJyugyo = strArray2(1)
            If strArray2(0) <> "SJYUGYO:" Then Err.Raise(1099)

            'セレクション数　初期化
            Array.Resize(Of tblGOUDO)(Sentaku, gintSJyugyo + 2)
            InitTbGOUDO(Sentaku)
            ' テーブル　追加　読み込み
            For i = 0 To gintSJyugyo
                ' wFlg marks a group with any invalid member reference. It is reset for each group
                ' and, once set, zeroes the day and hour of all that group's JYU entries.
                wFlg = 0
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Sentaku(i).intNum = i                     'レコードＮＯ
                Sentaku(i).strName = strArray2(1)      '名称
                Sentaku(i).strName1 = strArray2(2)     '名称２
                Sentaku(i).strName2 = strArray2(3)     '名称２
                ' Blank alternative names fall back to the main name.
                If Trim(Sentaku(i).strName1) = "" Then Sentaku(i).strName1 = Sentaku(i).strName
                If Trim(Sentaku(i).strName2) = "" Then Sentaku(i).strName2 = Sentaku(i).strName

                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                Sentaku(i).iLock = strArray2(0)      '項目属性
                Sentaku(i).iOPT = fstriNMExpand(strArray2(1))  'OPTION　情報

                'データ読み込み　（INIT)  //再編集時の不具合対策
                wRec2 = wRec2 + 1
                ' The whole line is the highest CRLT index, so a value of 3 means four CRLT lines
                ' (j = 0 to 3).
                Sentaku(i).intCRLTMAX = strArray(wRec2)
                For j = 0 To Sentaku(i).intCRLTMAX
                    'クラス組み合わせ（j = 0)は、必ず0　なので読み込み用データは使っていない
                    Sentaku(i).JName(0) = ""

                    INITJ = "                 " 'リセット

                    wRec2 = wRec2 + 1
                    strArray2 = strArray(wRec2).Split(",")
                    Sentaku(i).CRLT(j).intC = strArray2(0)
                    Sentaku(i).CRLT(j).intL = strArray2(1)
                    Sentaku(i).CRLT(j).intR = strArray2(2)
                    Sentaku(i).CRLT(j).intT = strArray2(3)

                    ' Field 4 is made exactly 33 characters: shorter text is space-padded, NUL
                    ' characters turn into spaces, and the length check below cuts longer text to
                    ' 33.
                    Sentaku(i).CRLT(j).jFlg = strArray2(4).PadRight(33).Replace(ControlChars.NullChar, " ").ToCharArray

                    'ファイルが古かったら拡張する
                    If Sentaku(i).CRLT(j).jFlg Is Nothing Then
                        ReDim Sentaku(i).CRLT(j).jFlg(33 - 1)
                    ElseIf Sentaku(i).CRLT(j).jFlg.Length <> (33) Then
                        ReDim Preserve Sentaku(i).CRLT(j).jFlg(33 - 1)
                    End If


                    INITJ = strArray2(5)

                    ' Entry 0 skips the checks and name parsing. Its names are derived from the
                    ' group name after the loop.
                    If j > 0 Then
                        ' Each reference must lie between 1 and the count read in its own section,
                        ' or it is set to 0. Class and lesson errors always flag the group, while
                        ' a missing room or teacher flags it only when gSPFlg2 or gSPFlg is 0 or
                        ' less.
                        If Sentaku(i).CRLT(j).intC > gintClass Or Sentaku(i).CRLT(j).intC <= 0 Then
                            Sentaku(i).CRLT(j).intC = 0
                            wFlg = 1
                        End If

                        If Sentaku(i).CRLT(j).intR > gintRoom Or Sentaku(i).CRLT(j).intR <= 0 Then
                            Sentaku(i).CRLT(j).intR = 0
                            If gSPFlg2 <= 0 Then wFlg = 1
                        End If

                        If Sentaku(i).CRLT(j).intL > gintLesson Or Sentaku(i).CRLT(j).intL <= 0 Then
                            Sentaku(i).CRLT(j).intL = 0
                            wFlg = 1
                        End If

                        If Sentaku(i).CRLT(j).intT > gintTeach Or Sentaku(i).CRLT(j).intT <= 0 Then
                            Sentaku(i).CRLT(j).intT = 0
                            If gSPFlg <= 0 Then wFlg = 1
                        End If

                        ' Field 5 packs three names in 16-character slots. With more than 16
                        ' trimmed characters, characters 1-16, 17-32 and 33 onward become JName,
                        ' JName1 and JName2, and a blank slot falls back to JName. For 20
                        ' characters, JName1 gets 17-20 and JName2 copies JName.
                        If Len(Trim(INITJ)) > 16 Then  '2015.02.15　元は　18
                            'JNAME(4)はないため省略
                            Sentaku(i).JName(j) = fstrCRcut(Trim(Mid(INITJ, 1, 16)), 0)
                            Sentaku(i).JName1(j) = fstrCRcut(Trim(Mid(INITJ, 17, 16)), 0)
                            If Trim(Sentaku(i).JName1(j)) = "" Then Sentaku(i).JName1(j) = Sentaku(i).JName(j)

                            Sentaku(i).JName2(j) = fstrCRcut(Trim(Mid(INITJ, 33)), 0)
                            If Trim(Sentaku(i).JName2(j)) = "" Then Sentaku(i).JName2(j) = Sentaku(i).JName(j)

                        Else
                            ' Otherwise the one trimmed value is used for all three names.
                            Sentaku(i).JName(j) = fstrCRcut(Trim(INITJ), 0)
                            Sentaku(i).JName1(j) = fstrCRcut(Trim(INITJ), 0)
                            Sentaku(i).JName2(j) = fstrCRcut(Trim(INITJ), 0)
                        End If

                    End If
                Next j
                ' The first matching test wins. Endings 会議, 科会, 年会, 部会 or 委員会 give 会議, ending 実習
                ' gives 実習, beginning 総合 gives 総合, and anything else gives 同時展開. The padding lets
                ' Right and Left work on names shorter than the tested text.
                If Trim(Sentaku(i).JName(0)) = "" Then  '2015.02.15
                    If Right("  " & Trim(Sentaku(i).strName), 2) = "会議" Or Right("  " & Trim(Sentaku(i).strName), 2) = "科会" Or Right("  " & Trim(Sentaku(i).strName), 2) = "年会" Or Right("  " & Trim(Sentaku(i).strName), 2) = "部会" Or Right("  　" & Trim(Sentaku(i).strName), 3) = "委員会" Then

                        Sentaku(i).JName(0) = "会議"
                        Sentaku(i).JName1(0) = "会議"
                        Sentaku(i).JName2(0) = "会議"
                    ElseIf Right("  " & Trim(Sentaku(i).strName), 2) = "実習" Then
                        Sentaku(i).JName(0) = "実習"
                        Sentaku(i).JName1(0) = "実習"
                        Sentaku(i).JName2(0) = "実習"
                    ElseIf Left(Trim(Sentaku(i).strName) & "  ", 2) = "総合" Then  '2015.02.25
                        Sentaku(i).JName(0) = "総合"
                        Sentaku(i).JName1(0) = "総合"
                        Sentaku(i).JName2(0) = "総合"
                    Else
                        Sentaku(i).JName(0) = "同時展開"
                        Sentaku(i).JName1(0) = "同時展開"
                        Sentaku(i).JName2(0) = "同時展開"
                    End If
                End If

                '項目読み込み（A)
                wRec2 = wRec2 + 1
                ' The whole line is JYU.numMAX. Entries are 1-based, so 0 reads no lines.
                Sentaku(i).JYU.numMAX = strArray(wRec2)

                For j = 1 To Sentaku(i).JYU.numMAX

                    wRec2 = wRec2 + 1
                    strArray2 = strArray(wRec2).Split(",")

                    Sentaku(i).JYU.intDnum(j) = strArray2(0)
                    Sentaku(i).JYU.intHnum(j) = strArray2(1)
                    Sentaku(i).JYU.intHOPT(j) = strArray2(2)
                    Sentaku(i).JYU.intJnum(j) = strArray2(3)
                    Sentaku(i).JYU.intKnum(j) = strArray2(4)

                    If wFlg > 0 Then
                        Sentaku(i).JYU.intDnum(j) = 0
                        Sentaku(i).JYU.intHnum(j) = 0
                    End If

                    ' When Knum exceeds the entry's own index j, it is pulled down to j and Jnum
                    ' is shifted by the same amount: j = 2, Knum = 5, Jnum = 6 gives Knum 2, Jnum
                    ' 3. If Jnum ends at 0 or below, as with j = 1, Knum = 4, Jnum = 2, both
                    ' become j.
                    If Sentaku(i).JYU.intKnum(j) > j Then
                        Sentaku(i).JYU.intJnum(j) = j + Sentaku(i).JYU.intJnum(j) - Sentaku(i).JYU.intKnum(j)
                        Sentaku(i).JYU.intKnum(j) = j
                        If Sentaku(i).JYU.intJnum(j) <= 0 Or Sentaku(i).JYU.intKnum(j) <= 0 Then
                            Sentaku(i).JYU.intJnum(j) = j
                            Sentaku(i).JYU.intKnum(j) = j
                        End If
                    End If
                Next j

                Call colorSet.ilColorJunCONV(Sentaku(i).iOPT, Sentaku(i).lngColor, Sentaku(i).intPRTJun)

            Next i

            If Sentaku(0).lngColor > 0 Then gintSColorFlg = 1 Else gintSColorFlg = 0

            Sentaku(0).strName = ""
            Sentaku(0).strName1 = ""
            Sentaku(0).strName2 = ""

            '--------------
            'Jyugyo 読込　共通処理ログラム化
            '--------------
            Dim iFlg As Integer
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' JUGYO records carry one CRLT line instead of a list. Otherwise the layout is names
            ' line, lock/option line, CRLT line, numMAX line and numMAX JYU lines.
            gintJyugyo = strArray2(1)
            If strArray2(0) <> "JUGYO:" Then Err.Raise(1099)

            'セレクション数　初期化
            Array.Resize(Of tblJYUGYO)(JUGYO, gintJyugyo + 2)
            InitTbJYUGYO(JUGYO)

            ' Jyugyo テーブル　追加　読み込み
            For i = 0 To gintJyugyo
                ' iFlg does what wFlg does for groups and is reset for each lesson record.
                iFlg = 0
                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")

                JUGYO(i).intNum = i                     'レコードＮＯ
                JUGYO(i).strName = strArray2(1)      '名称
                JUGYO(i).strName1 = strArray2(2)     '名称２
                JUGYO(i).strName2 = strArray2(3)     '名称２

                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                JUGYO(i).iLock = strArray2(0)      '項目属性
                JUGYO(i).iOPT = fstriNMExpand(strArray2(1))  'OPTION　情報

                wRec2 = wRec2 + 1
                strArray2 = strArray(wRec2).Split(",")
                JUGYO(i).CRLT.intC = strArray2(0)
                JUGYO(i).CRLT.intL = strArray2(1)
                JUGYO(i).CRLT.intR = strArray2(2)
                JUGYO(i).CRLT.intT = strArray2(3)

                '33文字で処理ということにする
                JUGYO(i).CRLT.jFlg = strArray2(4).PadRight(33).Replace(ControlChars.NullChar, " ").ToCharArray

                'ファイルが古かったら拡張する
                If JUGYO(i).CRLT.jFlg.Length <> (33) Then ReDim Preserve JUGYO(i).CRLT.jFlg(33 - 1)


                ' Here the record names go through fstrCRcut. The group section applies it only to
                ' member names.
                JUGYO(i).strName = fstrCRcut(JUGYO(i).strName, 0)
                JUGYO(i).strName1 = fstrCRcut(JUGYO(i).strName1, 0)
                JUGYO(i).strName2 = fstrCRcut(JUGYO(i).strName2, 0)

                ' These are the same range checks as for group members, applied to record 0 too.
                ' Record 0's references are zeroed again after the loop.
                If JUGYO(i).CRLT.intC > gintClass Or JUGYO(i).CRLT.intC <= 0 Then
                    JUGYO(i).CRLT.intC = 0
                    iFlg = 1
                End If

                If JUGYO(i).CRLT.intR > gintRoom Or JUGYO(i).CRLT.intR <= 0 Then
                    JUGYO(i).CRLT.intR = 0
                    If gSPFlg2 <= 0 Then iFlg = 1
                End If

                If JUGYO(i).CRLT.intL > gintLesson Or JUGYO(i).CRLT.intL <= 0 Then
                    JUGYO(i).CRLT.intL = 0
                    iFlg = 1
                End If

                If JUGYO(i).CRLT.intT > gintTeach Or JUGYO(i).CRLT.intT <= 0 Then
                    JUGYO(i).CRLT.intT = 0
                    If gSPFlg <= 0 Then iFlg = 1
                End If

                '項目読み込み  '2015.02.15
                wRec2 = wRec2 + 1
                JUGYO(i).JYU.numMAX = strArray(wRec2)
                For j = 1 To JUGYO(i).JYU.numMAX

                    wRec2 = wRec2 + 1
                    strArray2 = strArray(wRec2).Split(",")
                    JUGYO(i).JYU.intDnum(j) = strArray2(0)
                    JUGYO(i).JYU.intHnum(j) = strArray2(1)
                    JUGYO(i).JYU.intHOPT(j) = strArray2(2)
                    JUGYO(i).JYU.intJnum(j) = strArray2(3)
                    JUGYO(i).JYU.intKnum(j) = strArray2(4)

                    ' Negative day or hour values are raised to 0 before the iFlg and Knum
                    ' adjustments.
                    If JUGYO(i).JYU.intDnum(j) < 0 Then JUGYO(i).JYU.intDnum(j) = 0  'とりあえず暫定処理
                    If JUGYO(i).JYU.intHnum(j) < 0 Then JUGYO(i).JYU.intHnum(j) = 0

                    '授業の中身に問題があったら　強制　0　とする
                    If iFlg > 0 Then
                        JUGYO(i).JYU.intDnum(j) = 0
                        JUGYO(i).JYU.intHnum(j) = 0
                    End If

                    If JUGYO(i).JYU.intKnum(j) > j Then
                        JUGYO(i).JYU.intJnum(j) = j + JUGYO(i).JYU.intJnum(j) - JUGYO(i).JYU.intKnum(j)
                        JUGYO(i).JYU.intKnum(j) = j
                        If JUGYO(i).JYU.intJnum(j) <= 0 Or JUGYO(i).JYU.intKnum(j) <= 0 Then
                            JUGYO(i).JYU.intJnum(j) = j
                            JUGYO(i).JYU.intKnum(j) = j
                        End If
                    End If

                Next j
            Next i

            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""

            JUGYO(0).CRLT.intC = 0
            JUGYO(0).CRLT.intR = 0 '2015.02.15
            JUGYO(0).CRLT.intL = 0
            JUGYO(0).CRLT.intT = 0

            '-----------------
            'Class　マスタ情報読込  ← Init データ処理（i = 0 & j = 0のとき)
            '　初期化用マスタデータ読み込み
            '-----------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")

            ' The grid sections follow the last JYU line directly. For each record, day 0 to
            ' gintDay and hour 0 to gintHour, a cell is a count line, count + 1 entry lines and
            ' one line of six flag values.
            If strArray2(0) <> "J-CLASS:" Then Err.Raise(1099)

            Array.Resize(Of tblIN)(InClass, gintClass + 2)
            Array.Resize(Of tblIN2)(InClass2, gintClass + 2)
            InitTbINand2(InClass, InClass2)
            Array.Resize(Of tblIN)(HnClass, gintClass + 2)
            Array.Resize(Of tblIN2)(HnClass2, gintClass + 2)
            ' After each class's grid is read, its In and In2 rows are passed with the matching Hn
            ' rows to tINClones and tIN2Clones.
            InitTbINand2(HnClass, HnClass2)
            'プロセス（処理）　セレクション数初期化  '20030503
            intHnClass = gintClass

            For i = 0 To gintClass
                For j = 0 To gintDay
                    For k = 0 To gintHour
                        '科目数　ＨＥＡＤレコード
                        wRec2 = wRec2 + 1
                        InClass(i).DDHH(j, k).intNum(0) = strArray(wRec2)
                        ' The For bound is fixed from the count line when the loop starts, and the
                        ' k2 = 0 entry then overwrites intNum(0) with its own field 0. With
                        ' gintDay = 5 and gintHour = 6, each class has 42 cells, and a cell with
                        ' count 0 uses three lines.
                        For k2 = 0 To InClass(i).DDHH(j, k).intNum(0)
                            wRec2 = wRec2 + 1
                            strArray2 = strArray(wRec2).Split(",")
                            InClass(i).DDHH(j, k).intNum(k2) = strArray2(0)
                            ' Fields 0-1 go to the In table and fields 2-3 to the In2 table at the
                            ' same record, day, hour and slot.
                            InClass(i).DDHH(j, k).intKnum(k2) = strArray2(1)

                            InClass2(i).DDHH(j, k).intJnum(k2) = strArray2(2)
                            InClass2(i).DDHH(j, k).intHOPT(k2) = strArray2(3)

                        Next k2
                        'InClassデータ　セット

                        wRec2 = wRec2 + 1
                        strArray2 = strArray(wRec2).Split(",")

                        ' The closing line of each cell holds iBADCount and the five iBadFLG
                        ' values.
                        InClass2(i).DDHH(j, k).iBADCount = strArray2(0) : InClass2(i).DDHH(j, k).iBadFLG1 = strArray2(1)
                        InClass2(i).DDHH(j, k).iBadFLG2 = strArray2(2) : InClass2(i).DDHH(j, k).iBadFLG3 = strArray2(3)
                        InClass2(i).DDHH(j, k).iBadFLG4 = strArray2(4) : InClass2(i).DDHH(j, k).iBadFLG5 = strArray2(5)

                    Next k
                Next j
                tINClones(InClass(i), HnClass(i))
                tIN2Clones(InClass2(i), HnClass2(i))
            Next i

            '----------------------
            'Room マスタ情報読込
            '----------------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' Same cell layout as J-CLASS, under the tag J-Room:.
            If strArray2(0) <> "J-Room:" Then Err.Raise(1099)

            Array.Resize(Of tblIN)(InRoom, gintRoom + 2)
            Array.Resize(Of tblIN2)(InRoom2, gintRoom + 2)
            Array.Resize(Of tblIN)(HnRoom, gintRoom + 2)
            Array.Resize(Of tblIN2)(HnRoom2, gintRoom + 2)
            InitTbINand2(InRoom, InRoom2)
            InitTbINand2(HnRoom, HnRoom2)
            'プロセス（処理）　セレクション数初期化  '20030503
            intHnRoom = gintRoom
            For i = 0 To gintRoom
                For j = 0 To gintDay
                    For k = 0 To gintHour
                        '科目数　ＨＥＡＤレコード
                        wRec2 = wRec2 + 1
                        InRoom(i).DDHH(j, k).intNum(0) = CInt(strArray(wRec2))
                        For k2 = 0 To InRoom(i).DDHH(j, k).intNum(0)
                            wRec2 = wRec2 + 1
                            strArray2 = strArray(wRec2).Split(",")
                            InRoom(i).DDHH(j, k).intNum(k2) = strArray2(0)
                            InRoom(i).DDHH(j, k).intKnum(k2) = strArray2(1)

                            InRoom2(i).DDHH(j, k).intJnum(k2) = strArray2(2)
                            InRoom2(i).DDHH(j, k).intHOPT(k2) = strArray2(3)

                        Next k2
                        'InClassデータ　読み込み

                        wRec2 = wRec2 + 1
                        strArray2 = strArray(wRec2).Split(",")

                        InRoom2(i).DDHH(j, k).iBADCount = strArray2(0) : InRoom2(i).DDHH(j, k).iBadFLG1 = strArray2(1)
                        InRoom2(i).DDHH(j, k).iBadFLG2 = strArray2(2) : InRoom2(i).DDHH(j, k).iBadFLG3 = strArray2(3)
                        InRoom2(i).DDHH(j, k).iBadFLG4 = strArray2(4) : InRoom2(i).DDHH(j, k).iBadFLG5 = strArray2(5)

                    Next k
                Next j
                tINClones(InRoom(i), HnRoom(i))
                tIN2Clones(InRoom2(i), HnRoom2(i))
            Next i

            '---------------
            'Lesson マスタ情報読込
            '---------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' Lessons get no Hn tables and no tINClones call; only InLesson and InLesson2 are
            ' filled.
            If strArray2(0) <> "J-Lesson:" Then Err.Raise(1099)

            Array.Resize(Of tblIN)(InLesson, gintLesson + 2)
            Array.Resize(Of tblIN2)(InLesson2, gintLesson + 2)
            InitTbINand2(InLesson, InLesson2)
            'プロセス（処理）　セレクション数初期化

            For i = 0 To gintLesson
                For j = 0 To gintDay
                    For k = 0 To gintHour
                        '科目数　ＨＥＡＤレコード
                        wRec2 = wRec2 + 1
                        InLesson(i).DDHH(j, k).intNum(0) = CInt(strArray(wRec2))
                        For k2 = 0 To InLesson(i).DDHH(j, k).intNum(0)
                            wRec2 = wRec2 + 1
                            strArray2 = strArray(wRec2).Split(",")
                            InLesson(i).DDHH(j, k).intNum(k2) = strArray2(0)
                            InLesson(i).DDHH(j, k).intKnum(k2) = strArray2(1)

                            InLesson2(i).DDHH(j, k).intJnum(k2) = strArray2(2)
                            InLesson2(i).DDHH(j, k).intHOPT(k2) = strArray2(3)

                        Next k2
                        'InClassデータ　読み込み

                        wRec2 = wRec2 + 1
                        strArray2 = strArray(wRec2).Split(",")

                        InLesson2(i).DDHH(j, k).iBADCount = strArray2(0) : InLesson2(i).DDHH(j, k).iBadFLG1 = strArray2(1)
                        InLesson2(i).DDHH(j, k).iBadFLG2 = strArray2(2) : InLesson2(i).DDHH(j, k).iBadFLG3 = strArray2(3)
                        InLesson2(i).DDHH(j, k).iBadFLG4 = strArray2(4) : InLesson2(i).DDHH(j, k).iBadFLG5 = strArray2(5)

                    Next k
                Next j
            Next i

            '-------------
            'Teach マスタ情報読込
            '-------------
            wRec2 = wRec2 + 1
            strArray2 = strArray(wRec2).Split(",")
            ' Same layout and Hn handling as J-CLASS, under the tag J-Teach:.
            If strArray2(0) <> "J-Teach:" Then Err.Raise(1099)

            Array.Resize(Of tblIN)(InTeach, gintTeach + 2)
            Array.Resize(Of tblIN2)(InTeach2, gintTeach + 2)
            Array.Resize(Of tblIN)(HnTeach, gintTeach + 2)
            Array.Resize(Of tblIN2)(HnTeach2, gintTeach + 2)
            InitTbINand2(InTeach, InTeach2)
            InitTbINand2(HnTeach, HnTeach2)

            'プロセス（処理）　セレクション数初期化 '20030503
            intHnTeach = gintTeach
            For i = 0 To gintTeach
                For j = 0 To gintDay
                    For k = 0 To gintHour
                        '科目数　ＨＥＡＤレコード
                        wRec2 = wRec2 + 1
                        InTeach(i).DDHH(j, k).intNum(0) = CInt(strArray(wRec2))
                        For k2 = 0 To InTeach(i).DDHH(j, k).intNum(0)
                            wRec2 = wRec2 + 1
                            strArray2 = strArray(wRec2).Split(",")
                            InTeach(i).DDHH(j, k).intNum(k2) = strArray2(0)
                            InTeach(i).DDHH(j, k).intKnum(k2) = strArray2(1)

                            InTeach2(i).DDHH(j, k).intJnum(k2) = strArray2(2)
                            InTeach2(i).DDHH(j, k).intHOPT(k2) = strArray2(3)

                        Next k2
                        'InClassデータ　読み込み

                        wRec2 = wRec2 + 1
                        strArray2 = strArray(wRec2).Split(",")

                        InTeach2(i).DDHH(j, k).iBADCount = strArray2(0) : InTeach2(i).DDHH(j, k).iBadFLG1 = strArray2(1)
                        InTeach2(i).DDHH(j, k).iBadFLG2 = strArray2(2) : InTeach2(i).DDHH(j, k).iBadFLG3 = strArray2(3)
                        InTeach2(i).DDHH(j, k).iBadFLG4 = strArray2(4) : InTeach2(i).DDHH(j, k).iBadFLG5 = strArray2(5)

                    Next k
                Next j
                tINClones(InTeach(i), HnTeach(i))
                tIN2Clones(InTeach2(i), HnTeach2(i))
            Next i

            'ここで読込終了　（2019.3.22)
            '--start---  数が変わったため、一旦保存している印刷データは  20030527  ---------------------
            ReDim Preserve gintSELClass(gintClass + 1)
            ' The selection arrays are resized to the new count + 1 keeping their values, so
            ' entries past a smaller new count are dropped.
            ReDim Preserve gintSELRoom(gintRoom + 1)
            ReDim Preserve gintSELLesson(gintLesson + 1)
            ReDim Preserve gintSELTeach(gintTeach + 1)
            '--end---  数が変わったため、一旦保存している印刷データは  20030324  ---------------------

            '担任設定
            If gintClass > 0 And gintTeach > 0 Then
                ' sTanninSet runs for each class from 1, skipping record 0. It runs only when both
                ' counts are positive and only after the teacher table is loaded.
                For wNum = 1 To gintClass
                    Call sTanninSet(wNum)
                Next wNum
            End If

            ' The backup path is the SAVEPATH registry setting, defaulting to the AplPath setting
            ' (or .\) plus the backup file name. The match is a plain string comparison of the two
            ' paths.
            If FileName = GetSetting("nordaLixT", "OPTION", "SAVEPATH", GetSetting("nordaLixT", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
                MsgBox("バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", MsgBoxStyle.Exclamation, "注意")
            End If

            ' On this success path myResult is still 0.
            flgIO = False
            System.GC.Collect()
            Return myResult

        Catch experr As Exception

            ' Any exception while parsing ends the load. Tables keep whatever was filled before
            ' the failing line.
            flgIO = False
            myResult = Err.Number
            ' Codes 9 and 1098 both show the corrupt-or-wrong-encoding message, and 1099 shows the
            ' not-a-readable-file message. Only the catch-all also resets gstrDESTPATH.
            Select Case Err.Number
                Case 9
                    MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                    Err.Clear()
                Case 1098
                    MsgBox("指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                    Err.Clear()
                Case 1099
                    MsgBox("指定されたファイルは、データが壊れているか、サクラのＡＩ時間割 のファイルではありません。読み込むことができません。", MsgBoxStyle.Exclamation, "エラー")
                    Err.Clear()
                Case Else
                    MsgBox("読み込み中にエラーが起きました。データを正しく読み込めませんでした。", MsgBoxStyle.Exclamation, "エラー")
                    gstrDESTPATH = gstrDataFileName
                    Err.Clear()
            End Select


        End Try

        ' Reached only from the parse Catch, because the success path returns inside the Try. It
        ' returns the Err.Number captured there.
        flgIO = False
        Return myResult
    End Function

End Module
