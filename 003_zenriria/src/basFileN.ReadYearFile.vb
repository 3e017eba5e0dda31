' Loads a Shift_JIS, comma-separated annual-results file into the shared Nenkan and ActualRecords
' day tables and the class, lesson and teacher name lists, then opens the timetable file named in
' its header. One line cursor, linecnt, reads the sections in a fixed order: header, 13 month
' lines, 366 day blocks, three counted name lists, then per-day records. After parsing, the
' header's timetable path selects the text or JSON loader, or the user is asked to pick a file
' through subJikanFile. A read error jumps to a handler that clears gstrDESTPATH and shows the
' report form again.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module basFileN
    '年間実績ファイル処理

    Public Sub subGetNewNFile()

        Dim m As String = ""
        Dim DFILE As String = ""

        Dim AA As Short
        Dim BB As Short
        Dim axx As Short
        Dim x As Short
        Dim sx As Short
        Dim intRet As Short
        Dim intFileNo As Short
        Dim strLINE As String
        Dim strLINE1 As Object

        SetMousePtr(gintMOUSE_HOURGLASS)
        'insert20200510
        frmReport.Visible = False
        DFILE = gstrDESTPATH
        ' A missing file only shows a message here; the StreamReader below then throws and
        ' ErrorHandler1 reports it.
        If (FileExists(DFILE) = 0) Then
            intRet = MsgBox(ResolveResString(resFILEFOUND))
        End If
        ReDim Preserve Nenkan(366)
        ReDim Preserve ActualRecords(366)

        ' Indices 0 to 366 are reset, though the day loop later fills only 1 to 366.
        For x = 0 To 366
            ActualRecords(x).Initialize()
            Nenkan(x).Initialize()
        Next
        'insert20200510
        ClassCountMax = 0
        LessonNameCount = 0
        TeacherCount = 0
        gintUpdateFlg = 0

        On Error GoTo ErrorHandler1
        ' False turns off byte-order-mark detection, so the file is always decoded as Shift_JIS.
        Dim mreader As New System.IO.StreamReader(DFILE, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        Dim strData As String
        strData = mreader.ReadToEnd()
        mreader.Close()


        'insert20200729
        Dim lines As String()
        Dim c As Object()
        Dim linecnt As Integer = 0

        'insert20200728ダブルクォート対応
        strData = Replace(strData, """", "")
        lines = strData.Split(New String() {vbCrLf}, StringSplitOptions.None)
        GC.Collect()
        ' The header line has seven fields: year, timetable file path, comment, period start,
        ' period end, a flag and a packed limits field.
        c = lines(linecnt).Split(",")
        gintNENDO = c(0)
        gstrJikanFile = c(1)
        gstrNComent = c(2)
        PeriodStart = c(3)
        PeriodEnd = c(4)
        strOBIflg = c(5)
        m = c(6)

        ' The packed field is read by position: for "12345", gintSMAX gets 123 from the first
        ' three characters and gintHMAX gets 45 from the last two.
        gintHMAX = Val(Right(m, 2))
        gintSMAX = Val(Left(m, 3))

        linecnt = linecnt + 1
        ' Thirteen month lines, indices 0 to 12, each give a year, a month and the year/month
        ' label that later matching compares against.
        For x = 0 To 12
            c = lines(linecnt).Split(",")
            gintNEN(x) = c(0)
            gintGETU(x) = c(1)
            gstrNENGETU(x) = c(2)
            linecnt = linecnt + 1
        Next
        Call subMDSET(gintNENDO)


        PeriodStartDay = ""
        ' A day after a second slash is split off: "AAAA/BB/CC" gives PeriodStartDay "CC" and
        ' PeriodStart "AAAA/BB". At least two characters must follow that slash, otherwise nothing
        ' is split and the day falls back to " 1".
        sx = InStr(1, PeriodStart, "/")
        If (sx > 0) Then
            sx = InStr(sx + 1, PeriodStart, "/")
            If (sx > 0) And (sx + 1 < Len(PeriodStart)) Then
                PeriodStartDay = Mid(PeriodStart, sx + 1, 2)
                PeriodStart = Left(PeriodStart, sx - 1)
            End If
        End If
        'insert20200524
        If PeriodStartDay = "" Then
            PeriodStartDay = " 1"
        End If
        'insert20200524end
        'add20151112
        PeriodEndDay = ""
        sx = InStr(1, PeriodEnd, "/")
        If (sx > 0) Then
            sx = InStr(sx + 1, PeriodEnd, "/")
            If (sx > 0) And (sx + 1 < Len(PeriodEnd)) Then
                PeriodEndDay = Mid(PeriodEnd, sx + 1, 2)
                PeriodEnd = Left(PeriodEnd, sx - 1)
            End If
        End If
        ' With no explicit end day, the end label is matched against months 1 to 12 and that
        ' month's MonthDays is right-aligned to two characters, so 9 becomes " 9".
        If PeriodEndDay = "" Then
            For x = 1 To 12
                If gstrNENGETU(x) = PeriodEnd Then
                    PeriodEndDay = Right(" " + Trim(CStr(MonthDays(x))), 2)
                End If
            Next

        End If

        ' An empty start or end defaults to the whole year, from month 1 day 1 through month 12
        ' day 31.
        If PeriodStart = "" Then
            PeriodStart = gstrNENGETU(1)
            PeriodStartDay = " 1"
        End If
        If PeriodEnd = "" Then
            PeriodEnd = gstrNENGETU(12)
            PeriodEndDay = "31"
        End If
        ' gintKeisan marks months inside the period with 1. sx switches on at the start month
        ' before the assignment and off after the end month, so start 3 and end 5 mark months 3, 4
        ' and 5 only.
        sx = 0
        For x = 1 To 12
            If PeriodStart = gstrNENGETU(x) Then
                sx = 1
            End If
            gintKeisan(x) = sx
            If PeriodEnd = gstrNENGETU(x) Then
                sx = 0
            End If
        Next x

        ' A separator line is skipped.
        strLINE = lines(linecnt)
        linecnt = linecnt + 1

        ' Each day block is one seven-field line followed by nine lines for intJigen(0) to (8),
        ' ten lines per day.
        For x = 1 To 366
            c = lines(linecnt).Split(",")
            Nenkan(x).ntype = c(0)
            Nenkan(x).intNenGetu = c(1)
            Nenkan(x).intNiti = c(2)
            Nenkan(x).WeekdayIndex = c(3)
            Nenkan(x).intDayindex = c(4)
            Nenkan(x).strMemo = c(5)
            Nenkan(x).strGyoji = c(6)
            ' intNenGetu indexes gstrNENGETU; a value of 0 leaves atDate unset.
            If Nenkan(x).intNenGetu > 0 Then
                ' Date型で暦月と日をセット
                ActualRecords(x).atDate = gstrNENGETU(Nenkan(x).intNenGetu) + "/" + Trim(Str(Nenkan(x).intNiti))
            End If
            linecnt = linecnt + 1
            For axx = 0 To 8
                Nenkan(x).intJigen(axx) = lines(linecnt)
                linecnt = linecnt + 1
            Next
        Next
        Call subStarChg()
        '代入すべき型と異なるデータ型の値がファイルから読み込まれた場合のエラーハンドラです
        On Error GoTo ErrorHandler0
        c = lines(linecnt).Split(",")
        strLINE = c(0)
        ClassCountMax = c(1)
        linecnt = linecnt + 1

        'ファイル読み込み中のエラー
        On Error GoTo ErrorHandler1

        ' The name arrays are 1-based and element 0 stays empty; a count of 0 reads no name lines.
        ReDim strCname(ClassCountMax)
        For x = 1 To ClassCountMax
            strCname(x) = lines(linecnt)
            linecnt = linecnt + 1
        Next

        c = lines(linecnt).Split(",")
        strLINE = c(0)
        LessonNameCount = c(1)
        linecnt = linecnt + 1

        ReDim strLname(LessonNameCount)
        For x = 1 To LessonNameCount
            strLname(x) = lines(linecnt)
            linecnt = linecnt + 1
        Next
        'insert20150614
        c = lines(linecnt).Split(",")
        strLINE = c(0)
        TeacherCount = c(1)
        linecnt = linecnt + 1

        ReDim strTname(TeacherCount)
        For x = 1 To TeacherCount
            strTname(x) = lines(linecnt)
            linecnt = linecnt + 1
        Next
        'insert20150614Ｅｎｄ
        Call subStarChg()
        strLINE = lines(linecnt)
        linecnt = linecnt + 1
        ' The last element is excluded because a trailing CRLF leaves an empty final entry.
        Do While linecnt < (lines.Length - 1)

            'mod20141221
            AA = lines(linecnt) 'TIKAN 20070714

            ActualRecords(AA).JikanFile = ""

            linecnt = linecnt + 1

            ' The record header holds the date, timetable file, weekday and CLMAX, which is the
            ' number of class blocks that follow.
            c = lines(linecnt).Split(",")
            ActualRecords(AA).atDate = c(0)
            ActualRecords(AA).JikanFile = c(1)
            ActualRecords(AA).DateWeekday = c(2)
            ActualRecords(AA).CLMAX = c(3)
            linecnt = linecnt + 1

            c = lines(linecnt).Split(",")
            ActualRecords(AA).ClassSlotNumbers(0) = c(0)
            ActualRecords(AA).ClassSlotNumbers(1) = c(1)
            ActualRecords(AA).ClassSlotNumbers(2) = c(2)
            ActualRecords(AA).ClassSlotNumbers(3) = c(3)
            ActualRecords(AA).ClassSlotNumbers(4) = c(4)
            ActualRecords(AA).ClassSlotNumbers(5) = c(5)
            ActualRecords(AA).ClassSlotNumbers(6) = c(6)
            ActualRecords(AA).ClassSlotNumbers(7) = c(7)
            ActualRecords(AA).ClassSlotNumbers(8) = c(8)
            linecnt = linecnt + 1

            ' Each class block is three lines: the class number, eight teacher numbers and eight
            ' lesson numbers.
            For BB = 1 To ActualRecords(AA).CLMAX
                ActualRecords(AA).ClassSlots(BB).ClassNumber = lines(linecnt)
                linecnt = linecnt + 1

                c = lines(linecnt).Split(",")
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(1) = c(0)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(2) = c(1)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(3) = c(2)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(4) = c(3)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(5) = c(4)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(6) = c(5)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(7) = c(6)
                ActualRecords(AA).ClassSlots(BB).TeacherNumbers(8) = c(7)
                linecnt = linecnt + 1

                c = lines(linecnt).Split(",")
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(1) = c(0)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(2) = c(1)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(3) = c(2)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(4) = c(3)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(5) = c(4)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(6) = c(5)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(7) = c(6)
                ActualRecords(AA).ClassSlots(BB).LessonNumbers(8) = c(7)
                linecnt = linecnt + 1
            Next

        Loop

' Normal completion of the record loop also falls through to this label.
ErrorHandler0:
        On Error GoTo 0

        ' 最初に読み込んだ行（１行目）にパスのみがあればそれを採用する
        If gstrJikanFile <> "" Then
            gstrDataFileName = gstrJikanFile
            gstrDESTPATH = gstrJikanFile
            If (FileExists(gstrDESTPATH) = 0) Then
                MsgBox("指定されている時間割データファイル(" + gstrDESTPATH + ")が見つかりません。時間割ファイルを指定してください", , "年間実績データ読み込み")
                Err.Clear()
                Call SetMousePtr(gintMOUSE_DEFAULT)
                ' subJikanFile lets the user choose a file. gintUpdateFlg 99 means it was
                ' cancelled, and the destination path is then cleared.
                Call subJikanFile()
                If (gintUpdateFlg = 99) Then
                    gintUpdateFlg = 0
                    gstrDESTPATH = ""
                    frmMsg.Close()
                    SetMousePtr(gintMOUSE_DEFAULT)
                Else
                    gstrJikanFile = gstrDataFileName
                End If
            Else
                ' A name containing ".idd" anywhere, in any letter case, goes to the text loader;
                ' any other name goes to the JSON loader.
                If (InStr(1, gstrDataFileName, ".idd", CompareMethod.Text) > 0) Then
                    IDEFLG = 0 ' 通常のテキストファイル （idd)
                    Call subGetNewFile()
                Else
                    IDEFLG = 1 ' 時間割入力時jsonファイル（idj)
                    strLINE1 = FunGetIdeFileJ(gstrDataFileName)
                End If
                Call subNameSET()

                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
            End If
        Else
            Call SetMousePtr(gintMOUSE_DEFAULT)
            MsgBox("時間割データファイルが未指定です。時間割ファイルを指定してください", , "年間実績データ読み込み")

            Call subJikanFile()
            If (gintUpdateFlg = 99) Then
                gintUpdateFlg = 0
                gstrDESTPATH = ""
                frmMsg.Close()
                SetMousePtr(gintMOUSE_DEFAULT)
            End If

        End If
        frmReport.Show()
        ' A positive gintNOKORI shows a warning that the chosen timetable still has remaining
        ' pieces.
        If gintNOKORI > 0 Then
            MsgBox("指定された時間割には残り駒があります", MsgBoxStyle.Exclamation, "確認")
        End If
        Exit Sub

        'ファイル読み込み中のエラーハンドラ
ErrorHandler1:
        Err.Clear()
        frmMsg.Hide()
        MsgBox("データファイルが読み込めません．年間実績データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "年間実績ファイル読み込みエラー")
        ' Resume clears the error state and continues into the shared cleanup, which clears
        ' gstrDESTPATH and shows the report form again.
        Resume ErrorHandler
ErrorHandler:
        On Error GoTo 0
        gstrDESTPATH = ""
        FileClose(intFileNo)
        frmReport.Visible = True
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
End Module
