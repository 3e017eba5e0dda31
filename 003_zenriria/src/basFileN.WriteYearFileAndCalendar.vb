' Loads and saves the yearly timetable file, builds a fiscal-year calendar, and formats the
' teacher names of a selection. subJikanFile asks for a file, loads it through one of two readers
' and sets IDEFLG, which fSenTName later uses to choose its arrays. NboolOpenWriteFile picks the
' destination and stores it in gstrDESTPATH. subPutNewNFile reads that path, writes the file and
' reports back through _nFileSaved. subCALSET fills Nenkan, MonthDays and the
' gintNEN/gintGETU/gstrNENGETU month tables for a year running April to March, and stamps
' ActualRecords dates. Each entry routine has a Static busy flag, so a call made while it is
' already running returns at once.
Partial Module basFileN


    '****************************************
    '*            選択している先生名を返す                                   *
    '****************************************

    Public Function fSenTName(ByVal ss As Short) As String
        Dim strTNM As String  '選択している先生名を入れる
        Dim ctr As Short

        ' IDEFLG is set in subJikanFile: 0 after an .idd file is loaded, 1 after any other file,
        ' so each branch reads the arrays its loader filled.
        If IDEFLG = 0 Then
            strTNM = "("
            For ctr = 1 To Sentakuidd(ss).intCLTMAX
                ' TeachCLTR names are character arrays, so they are turned into a String and
                ' trimmed. intTnum maps each position in the selection to a teacher index.
                strTNM = strTNM & Trim(New String(TeachCLTR(Sentakuidd(ss).intTnum(ctr)).strName))
                ' The separator goes only between names, so two teachers give "(A、B)". A count of
                ' zero gives "()".
                If ctr < Sentakuidd(ss).intCLTMAX Then
                    strTNM = strTNM & "、"
                End If
            Next
            strTNM = strTNM & ")"
        Else
            strTNM = "("
            For ctr = 1 To Sentaku(ss).intCRLTMAX
                ' This format looks the teacher up through the Top value of each cell flag instead
                ' of a stored teacher number list.
                strTNM = strTNM & Trim(Teach(Sentaku(ss).CellFlags(ctr).Top).strName)
                If ctr < Sentaku(ss).intCRLTMAX Then
                    strTNM = strTNM & "、"
                End If
            Next
            strTNM = strTNM & ")"
        End If

        fSenTName = strTNM
        Exit Function

    End Function

    ''' <summary>
    ''' Writes the same sections in the same order as subPutNewNFile, but with VB WriteLine, which
    ''' adds the commas and the quotes around text itself. The Static flag is cleared only after
    ''' FileClose.
    ''' </summary>
    Private Sub subPutNewNFile2()
        Static _newFileWriting As Boolean
        If _newFileWriting = True Then
            Exit Sub
        End If
        _newFileWriting = True
        Dim intYOBI As Short
        Dim MMM As Short
        Dim ctr As Short
        Dim strDest As String
        Dim strdate As String
        Dim PeriodStartText As String
        Dim PeriodEndText As String

        ' gstrDESTPATH is set by NboolOpenWriteFile before a save.
        strDest = gstrDESTPATH

        MMM = FreeFile()

        ' Output mode creates the file, or empties it if it already exists.
        FileOpen(MMM, strDest, OpenMode.Output)
        PeriodStartText = PeriodStart
        ' The day part is appended with a slash only when it is present; otherwise only the start
        ' value is written.
        If PeriodStartDay <> "" Then PeriodStartText = PeriodStartText & "/" & PeriodStartDay
        PeriodEndText = PeriodEnd
        If PeriodEndDay <> "" Then PeriodEndText = PeriodEndText & "/" & PeriodEndDay

        ' Zero-pads gintDMAX to 3 digits and gintHMAX to 2. For example, 6 and 7 give "006" & "07"
        ' = "00607". Str adds a leading space, which Trim removes before padding.
        strdate = Right("000" & Trim(Str(gintDMAX)), 3) & Right("00" & Trim(Str(gintHMAX)), 2)

        ' The order of header fields is the file format, so the reader must take them in this same
        ' order.
        WriteLine(MMM, gintNENDO, gstrJikanFile, gstrNComent, PeriodStartText, PeriodEndText, strOBIflg, strdate)
        Dim jj As Short
        ' Writes 13 month rows, indexes 0 to 12. subCALSET fills only 1 to 12, so row 0 is written
        ' as it stands.
        For jj = 0 To 12
            WriteLine(MMM, gintNEN(jj), gintGETU(jj), gstrNENGETU(jj))
        Next

        subStarChg()
        WriteLine(MMM, "カレンダ")
        ' Always writes 366 day records, each followed by 9 period lines (indexes 0 to 8),
        ' whatever the length of the year.
        For ctr = 1 To 366
            WriteLine(MMM, Nenkan(ctr).ntype, Nenkan(ctr).intNenGetu, Nenkan(ctr).intNiti, Nenkan(ctr).WeekdayIndex, Nenkan(ctr).intDayindex, Trim(New String(Nenkan(ctr).strMemo)), Trim(New String(Nenkan(ctr).strGyoji)))
            For jj = 0 To 8
                WriteLine(MMM, Nenkan(ctr).intJigen(jj))
            Next
        Next
        subStarChg()
        ' Each name section is a marker plus a count, followed by exactly that many lines, so the
        ' count must match the loop bound.
        WriteLine(MMM, "クラス名", ClassCountMax)
        For ctr = 1 To ClassCountMax
            WriteLine(MMM, strCname(ctr))
        Next
        subStarChg()
        WriteLine(MMM, "科目名", LessonNameCount)
        For ctr = 1 To LessonNameCount
            WriteLine(MMM, strLname(ctr))
        Next
        subStarChg()
        WriteLine(MMM, "先生名", TeacherCount)
        For ctr = 1 To TeacherCount
            WriteLine(MMM, strTname(ctr))
        Next
        subStarChg()
        WriteLine(MMM, "実績データ明細")

        ' Each day block is the day number, a date/time-file/weekday/CLMAX line, 9 slot numbers,
        ' then 3 lines per class. The block length depends on CLMAX, so a reader must use CLMAX to
        ' stay aligned.
        For ctr = 1 To 366
            WriteLine(MMM, ctr)
            WriteLine(MMM, ActualRecords(ctr).atDate, ActualRecords(ctr).JikanFile, ActualRecords(ctr).DateWeekday, ActualRecords(ctr).CLMAX)
            WriteLine(MMM, ActualRecords(ctr).ClassSlotNumbers(0), ActualRecords(ctr).ClassSlotNumbers(1), ActualRecords(ctr).ClassSlotNumbers(2), ActualRecords(ctr).ClassSlotNumbers(3), ActualRecords(ctr).ClassSlotNumbers(4), ActualRecords(ctr).ClassSlotNumbers(5), ActualRecords(ctr).ClassSlotNumbers(6), ActualRecords(ctr).ClassSlotNumbers(7), ActualRecords(ctr).ClassSlotNumbers(8))
            For intYOBI = 1 To ActualRecords(ctr).CLMAX
                WriteLine(MMM, ActualRecords(ctr).ClassSlots(intYOBI).ClassNumber)
                WriteLine(MMM, ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(1), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(2), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(3), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(4), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(5), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(6), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(7), ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(8))
                WriteLine(MMM, ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(1), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(2), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(3), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(4), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(5), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(6), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(7), ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(8))
            Next
        Next
        FileClose(MMM)

        ' The update flag is cleared only after the file has been closed.
        gintUpdateFlg = False
        _newFileWriting = False

    End Sub

    ''' <summary>
    ''' Carries the result of subPutNewNFile back to NboolOpenWriteFile. It is set False at the
    ''' start of each attempt and True only after a full write.
    ''' </summary>
    Private _nFileSaved As Boolean

    ''' <summary>
    ''' Writes the yearly file in Shift_JIS. Section markers, counts and per-day line counts are
    ''' fixed, so any change here changes the file format. Any error is caught, reported and the
    ''' save recorded as not completed. The re-entry flag is cleared after the Try, so a failed
    ''' save does not block later ones.
    ''' </summary>
    Private Sub subPutNewNFile()
        Static _fileWriting As Boolean
        ' The flag is reset before the busy check, so a call that returns early because a save is
        ' already running reads as not saved.
        _nFileSaved = False
        If _fileWriting = True Then Exit Sub
        _fileWriting = True
        Dim intYOBI As Short
        Dim ctr As Short
        Dim strDest As String
        Dim strdate As String
        Dim PeriodStartText As String
        Dim PeriodEndText As String

        Try
            strDest = gstrDESTPATH

            ' False overwrites any existing file. Shift_JIS is used so the Japanese section
            ' markers and names are stored in that encoding.
            Using objStreamWriter As New System.IO.StreamWriter(strDest, False, System.Text.Encoding.GetEncoding("shift_jis"))
            objStreamWriter.NewLine = vbCrLf '読み込み側は CRLF で行を分ける

            PeriodStartText = PeriodStart
            If PeriodStartDay <> "" Then PeriodStartText = PeriodStartText & "/" & PeriodStartDay
            PeriodEndText = PeriodEnd
            If PeriodEndDay <> "" Then PeriodEndText = PeriodEndText & "/" & PeriodEndDay

            strdate = Right("000" & Trim(Str(gintDMAX)), 3) & Right("00" & Trim(Str(gintHMAX)), 2)

            ' Text fields are quoted and numbers are not, so the lines have the same layout that
            ' subPutNewNFile2 produces with WriteLine.
            objStreamWriter.WriteLine(CStr(gintNENDO) & "," & ControlChars.Quote & gstrJikanFile & ControlChars.Quote & "," & ControlChars.Quote & gstrNComent & ControlChars.Quote & "," & ControlChars.Quote & PeriodStartText & ControlChars.Quote & "," & ControlChars.Quote & PeriodEndText & ControlChars.Quote & "," & ControlChars.Quote & strOBIflg & ControlChars.Quote & "," & ControlChars.Quote & strdate & ControlChars.Quote)
            Dim jj As Short
            For jj = 0 To 12
                objStreamWriter.WriteLine(CStr(gintNEN(jj)) & "," & CStr(gintGETU(jj)) & "," & ControlChars.Quote & gstrNENGETU(jj) & ControlChars.Quote)
            Next

            subStarChg()
            objStreamWriter.WriteLine(ControlChars.Quote & "カレンダ" & ControlChars.Quote)
            For ctr = 1 To 366
                objStreamWriter.WriteLine(CStr(Nenkan(ctr).ntype) & "," & CStr(Nenkan(ctr).intNenGetu) & "," & CStr(Nenkan(ctr).intNiti) & "," & CStr(Nenkan(ctr).WeekdayIndex) & "," & CStr(Nenkan(ctr).intDayindex) & "," & ControlChars.Quote & Trim(New String(Nenkan(ctr).strMemo)) & ControlChars.Quote & "," & ControlChars.Quote & Trim(New String(Nenkan(ctr).strGyoji)) & ControlChars.Quote)
                For jj = 0 To 8
                    objStreamWriter.WriteLine(CStr(Nenkan(ctr).intJigen(jj)))
                Next
            Next
            subStarChg()
            objStreamWriter.WriteLine(ControlChars.Quote & "クラス名" & ControlChars.Quote & "," & CStr(ClassCountMax))
            For ctr = 1 To ClassCountMax
                objStreamWriter.WriteLine(ControlChars.Quote & strCname(ctr) & ControlChars.Quote)
            Next
            subStarChg()
            objStreamWriter.WriteLine(ControlChars.Quote & "科目名" & ControlChars.Quote & "," & CStr(LessonNameCount))
            For ctr = 1 To LessonNameCount
                objStreamWriter.WriteLine(ControlChars.Quote & strLname(ctr) & ControlChars.Quote)
            Next
            subStarChg()
            objStreamWriter.WriteLine(ControlChars.Quote & "先生名" & ControlChars.Quote & "," & CStr(TeacherCount))
            For ctr = 1 To TeacherCount
                objStreamWriter.WriteLine(ControlChars.Quote & strTname(ctr) & ControlChars.Quote)
            Next
            subStarChg()
            objStreamWriter.WriteLine(ControlChars.Quote & "実績データ明細" & ControlChars.Quote)

            For ctr = 1 To 366
                objStreamWriter.WriteLine(CStr(ctr))
                ' The date is written as #yyyy-MM-dd#, the hash-delimited date form that WriteLine
                ' also uses, so both writers give the same day-block layout.
                objStreamWriter.WriteLine("#" & ActualRecords(ctr).atDate.ToString("yyyy-MM-dd") & "#" & "," & ControlChars.Quote & ActualRecords(ctr).JikanFile & ControlChars.Quote & "," & CStr(ActualRecords(ctr).DateWeekday) & "," & CStr(ActualRecords(ctr).CLMAX))
                objStreamWriter.WriteLine(CStr(ActualRecords(ctr).ClassSlotNumbers(0)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(1)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(2)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(3)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(4)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(5)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(6)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(7)) & "," & CStr(ActualRecords(ctr).ClassSlotNumbers(8)))
                ' When CLMAX is 0, no class lines are written for that day.
                For intYOBI = 1 To ActualRecords(ctr).CLMAX
                    objStreamWriter.WriteLine(CStr(ActualRecords(ctr).ClassSlots(intYOBI).ClassNumber))
                    objStreamWriter.WriteLine(CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(1)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(2)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(3)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(4)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(5)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(6)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(7)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).TeacherNumbers(8)))

                    objStreamWriter.WriteLine(CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(1)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(2)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(3)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(4)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(5)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(6)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(7)) & "," & CStr(ActualRecords(ctr).ClassSlots(intYOBI).LessonNumbers(8)))
                Next
            Next
            objStreamWriter.Close()
            End Using

            ' Reached only if every write succeeded. An exception skips it, so _nFileSaved stays
            ' False and the update flag stays set.
            _nFileSaved = True
            gintUpdateFlg = False
        Catch ex As Exception
            ' The same message appears for any exception, whether it came from opening the file or
            ' from a later write.
            MsgBox(strOPerr, MsgBoxStyle.OkOnly, "オープンエラー")
        End Try

        _fileWriting = False
    End Sub

    ''' <summary>
    ''' Chooses the save path, shows a progress form with an hourglass, runs subPutNewNFile and
    ''' returns whether the save completed. strDest is only read and is not changed.
    ''' </summary>
    Function NboolOpenWriteFile(ByRef strDest As String) As Boolean
        Static _openWriteActive As Boolean
        Dim strDataFile As String
        Dim funame As Short

        ' A call made while a save is in progress returns False, the default Boolean result.
        If _openWriteActive = True Then Exit Function
        _openWriteActive = True

        ' Keeps the current name so it can be restored if no destination is chosen.
        strDataFile = gstrNDestName
        ' If either the given path or the current name is empty, the path comes from
        ' NstrGetPathName with code 11. Otherwise the given path is used.
        If strDest = "" Or gstrNDestName = "" Then
            funame = 11
            gstrNDestName = NstrGetPathName(funame)
        Else
            gstrNDestName = strDest
        End If
        gstrDESTPATH = gstrNDestName
        ' Lets pending window messages run before the progress form is shown.
        System.Windows.Forms.Application.DoEvents()
        If gstrDESTPATH <> "" Then
            frmMsg.Show()
            ' The fixed form size is divided by the system font ratio.
            frmMsg.Width = CInt(298 / GSngSysFntHRatio)
            frmMsg.Height = CInt(140 / GSngSysFntHRatio)
            frmMsg.lblMessage.Text = gstrDESTPATH & "を保存中です"
            frmMsg.Refresh()

            basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
            subPutNewNFile()
            gstrNDestName = gstrDESTPATH
            ' The return value mirrors _nFileSaved, so a failure caught inside subPutNewNFile
            ' comes back as False.
            NboolOpenWriteFile = _nFileSaved
            If _nFileSaved Then gintUpdateFlg = False '更新回数セット
            basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
            frmMsg.Close()
        Else
            ' An empty destination puts the earlier name back and reports no save.
            gstrNDestName = strDataFile '元のファイルに戻す
            NboolOpenWriteFile = False
        End If

        If gstrDESTPATH <> "" Then gstrNDestName = gstrDESTPATH
        _openWriteActive = False
    End Function

    ''' <summary>
    ''' Asks for a file with NstrGetPathName code 1 and, if it exists, loads it with the reader
    ''' matching its extension. Then runs subNameSET between subStarChg calls and clears the update
    ''' flag.
    ''' </summary>
    Sub subJikanFile()
        Static _jikanFileBusy As Boolean
        Dim strDataFile As String
        Dim funame As Short
        If _jikanFileBusy = True Then Exit Sub
        _jikanFileBusy = True
        strDataFile = gstrDataFileName
        funame = 1
        gstrDESTPATH = NstrGetPathName(funame)
        ' gstrDataFileName is overwritten at once. Both failure branches below put the saved name
        ' back.
        gstrDataFileName = gstrDESTPATH
        If gstrDESTPATH <> "" Then


            frmMsg.Show()
            frmMsg.Width = CInt(298 / GSngSysFntHRatio)
            frmMsg.Height = CInt(140 / GSngSysFntHRatio)
            frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
            frmMsg.Refresh()

            ' FileExists returns 0 for a missing file. In that case nothing is loaded and the
            ' earlier name is restored.
            If FileExists(gstrDESTPATH) = 0 Then    'ファイルが存在しない場合
                gstrDataFileName = strDataFile '元のファイルに戻す
            Else
                'ファイルが存在している場合はデータを読込む
                SetMousePtr(gintMOUSE_HOURGLASS)
                '読み込むカレンダファイルの拡張子が idd か idf か  チェックすることにより 配列 Nenkan()に格納する

                If InStr(1, gstrDataFileName, ".idd", vbTextCompare) > 0 Then
                    ' The InStr test is case-insensitive and matches ".idd" anywhere in the path,
                    ' so "YEAR.IDD" takes this branch. Every other file goes to FunGetIdeFileJ
                    ' with IDEFLG 1.
                    IDEFLG = 0
                    Call subGetNewFile()
                Else
                    IDEFLG = 1
                    FunGetIdeFileJ(gstrDataFileName)
                End If
                subStarChg()
                ' subNameSET runs only after one of the two readers has filled the data.
                Call subNameSET()
                subStarChg()

                SetMousePtr(gintMOUSE_DEFAULT)

                gintUpdateFlg = False '更新回数セット
            End If
            frmMsg.Close()
        Else
            gstrDataFileName = strDataFile  '元のファイルに戻す
            ' 99 marks a load where no file was chosen, a value different from the False set after
            ' a successful load.
            gintUpdateFlg = 99
        End If
        _jikanFileBusy = False

    End Sub

    '************************************************************************
    '機能：カレンダーに月別日数をセットする
    '戻値：なし
    '************************************************************************
    Public Sub subMDSET(ByRef yyyy As Short)
        Dim GETU As Integer
        ' MonthDays follows the fiscal year, so index 1 is April and index 12 is March.
        GETU = yyyy - 1900 '年－１９００

        MonthDays(1) = 30
        MonthDays(2) = 31
        MonthDays(3) = 30
        MonthDays(4) = 31
        MonthDays(5) = 31
        MonthDays(6) = 30
        MonthDays(7) = 31
        MonthDays(8) = 30
        MonthDays(9) = 31
        MonthDays(10) = 31

        ' February falls in yyyy+1, so the check uses GETU+1. For 2023, GETU is 123 and 124 Mod 4
        ' is 0, giving 29 days. Only divisibility by 4 is tested.
        If (GETU + 1) Mod 4 <> 0 Then
            MonthDays(11) = 28
        Else
            MonthDays(11) = 29
        End If
        MonthDays(12) = 31

    End Sub


    ''' <summary>
    ''' Rebuilds the whole calendar for the fiscal year starting in April of yyyy. It sets each
    ''' day's month, day, weekday, class rotation and periods, then passes holiday day indexes and
    ''' names to subCALKyuSET.
    ''' </summary>
    Sub subCALSET(ByRef yyyy As Short)
        Dim SKIPDAY As Integer ' 1900年からの日数
        Dim GETU As Integer
        Dim YOBI As Short
        Dim NENKAN_INDEX As Short
        Dim DDD As Short '次の日までのカウンタ
        Dim KKK As Short
        Dim nnn As Short
        Dim ctrJi As Short
        Dim ctr As Short
        Dim intGET As Short
        Dim intNow As Short
        Dim intUmi As Short
        Dim intKei As Short

        ' Makes a new array with indexes 0 to 366 and initializes each day, so nothing from an
        ' earlier year remains.
        Nenkan = New CalendarDay(366) {}

        For ctr = 0 To UBound(Nenkan)
            Nenkan(ctr).Initialize()
        Next

        GETU = yyyy - 1900 '年－１９００

        ' Finds the weekday of April 1 by counting days since 1900. For 2024, GETU is 124, so
        ' SKIPDAY = 123*365 + 31 = 44926, and 44926 Mod 7 = 0. Since 6 is Sunday and 5 is
        ' Saturday, 0 here is Monday.
        SKIPDAY = CInt((GETU - 1) * 365 + Int(GETU / 4))

        YOBI = SKIPDAY Mod 7 '曜日コード

        MonthDays(1) = 30
        MonthDays(2) = 31
        MonthDays(3) = 30
        MonthDays(4) = 31
        MonthDays(5) = 31
        MonthDays(6) = 30
        MonthDays(7) = 31
        MonthDays(8) = 30
        MonthDays(9) = 31
        MonthDays(10) = 31

        If (GETU + 1) Mod 4 <> 0 Then
            MonthDays(11) = 28
        Else
            MonthDays(11) = 29
        End If
        MonthDays(12) = 31

        For nnn = 1 To 12
            ' In VB a True comparison is -1. So nnn=1 gives month 4 of yyyy, and nnn=10 gives
            ' 10+3-12 = month 1 of yyyy+1, for example "2025/1".
            gintGETU(nnn) = CShort(nnn + 3 + 12 * (nnn > 9))
            gintNEN(nnn) = CShort(yyyy - (nnn > 9))
            gstrNENGETU(nnn) = Format(gintNEN(nnn), "###0") & "/" & Format(gintGETU(nnn), "#0")
        Next nnn

        Dim aCLTRno As Short
        Dim wYobiDays As Short
        Dim youbi As Short
        NENKAN_INDEX = 0
        aCLTRno = 1
        For KKK = 1 To 12
            DDD = 1
            ' Picks the first rotation slot whose weekday is the month's first weekday. A month
            ' starting on Sunday looks for Saturday (5) instead. If nothing matches, aCLTRno keeps
            ' its earlier value.
            If YOBI = 6 Then '日曜の場合は
                For ctrJi = 1 To gintDMAX                       '５にする。
                    If gintYOBI(ctrJi) = 5 Then

                        aCLTRno = ctrJi
                        Exit For
                    End If
                Next
            Else
                For ctrJi = 1 To gintDMAX
                    If gintYOBI(ctrJi) = YOBI Then
                        aCLTRno = ctrJi
                        Exit For
                    End If
                Next
            End If

            wYobiDays = 0
            For nnn = 1 To MonthDays(KKK)
                ' Weekdays follow on from the month's first weekday, wrapping at 7.
                youbi = (YOBI + nnn - 1) Mod 7
                NENKAN_INDEX = NENKAN_INDEX + 1

                ' Counts the Mondays of the month. The 2nd Monday of January and October and the
                ' 3rd Monday of July and September are kept for the moving holidays set below.
                If youbi = 0 Then
                    wYobiDays = wYobiDays + 1
                    If wYobiDays = 2 Then
                        If gintGETU(KKK) = 1 Then
                            intGET = NENKAN_INDEX
                        End If
                        If gintGETU(KKK) = 10 Then
                            intNow = NENKAN_INDEX
                        End If
                    End If
                    If wYobiDays = 3 Then
                        If gintGETU(KKK) = 7 Then
                            intUmi = NENKAN_INDEX
                        End If
                        If gintGETU(KKK) = 9 Then
                            intKei = NENKAN_INDEX
                        End If
                    End If
                End If

                Nenkan(NENKAN_INDEX).intNenGetu = KKK
                Nenkan(NENKAN_INDEX).intNiti = nnn
                Nenkan(NENKAN_INDEX).WeekdayIndex = youbi
                Nenkan(NENKAN_INDEX).strMemo = "          "
                Nenkan(NENKAN_INDEX).strGyoji = "          "

                ' When a month starts on Sunday, the rotation restarts at slot 1, overriding the
                ' slot chosen above.
                If nnn = 1 And youbi = 6 Then
                    aCLTRno = 1
                End If

                ' A day takes the current slot only if its weekday matches that slot's weekday.
                ' The slot then moves on and wraps after gintDMAX. Days that do not match get 0.
                If youbi = gintYOBI(aCLTRno) Then
                    Nenkan(NENKAN_INDEX).intDayindex = aCLTRno   '各曜日の該当クラスを設定する
                    aCLTRno = aCLTRno + 1
                    If aCLTRno > gintDMAX Then
                        aCLTRno = 1
                    End If
                Else
                    '各曜日に該当クラスがない場合
                    Nenkan(NENKAN_INDEX).intDayindex = 0
                End If
                ActualRecords(NENKAN_INDEX).atDate = CDate(gstrNENGETU(KKK) & "/" & Str(nnn))
                ' Only days with a rotation slot get periods 1 to gintHMAX set to 1.
                If Nenkan(NENKAN_INDEX).intDayindex > 0 Then '10/1
                    For ctrJi = 1 To gintHMAX
                        Nenkan(NENKAN_INDEX).intJigen(ctrJi) = 1
                    Next
                End If

                ' Sundays and Saturdays get 9 in period 0. Saturday also clears periods 1 to
                ' gintHMAX, which overrides the step above.
                If Nenkan(NENKAN_INDEX).WeekdayIndex = 6 Then 'HEAD　日曜の場合
                    Nenkan(NENKAN_INDEX).intJigen(0) = 9 'HEAD
                End If 'HEAD

                If Nenkan(NENKAN_INDEX).WeekdayIndex = 5 Then 'HEAD　土曜の場合
                    Nenkan(NENKAN_INDEX).intJigen(0) = 9 'HEAD
                    For ctrJi = 1 To gintHMAX
                        Nenkan(NENKAN_INDEX).intJigen(ctrJi) = 0
                    Next
                End If

                If Nenkan(NENKAN_INDEX).WeekdayIndex = 5 Then '10/4
                    DDD = DDD + 1
                End If

            Next

            ' Carries the weekday into the next month. For example, April has 30 days, so May
            ' starts (YOBI+30) Mod 7.
            YOBI = (YOBI + MonthDays(KKK)) Mod 7 'のちの月に向けて曜日に日数を加算する
        Next

        Dim TmpStr As String
        Dim TmpNum As Short
        '国民の祝日を表示する
        TmpNum = 29
        ' The fixed numbers are day indexes counted from April 1 = 1. For example, 33 is 30 April
        ' days + 3, which is May 3.
        TmpStr = "昭和の日"
        subCALKyuSET(TmpNum, TmpStr)
        TmpNum = 33
        TmpStr = "憲法記念日"
        subCALKyuSET(TmpNum, TmpStr)
        TmpNum = 34
        TmpStr = "みどりの日"
        subCALKyuSET(TmpNum, TmpStr)
        TmpNum = 35
        TmpStr = "こどもの日"
        subCALKyuSET(TmpNum, TmpStr)
        ' Years 2019 and 2020 use fixed indexes. For 2003 onward, the Marine Day index comes from
        ' the 3rd Monday of July found above.
        If yyyy = 2020 Then
            TmpNum = 114
            TmpStr = "海の日"
            subCALKyuSET(TmpNum, TmpStr)
        Else
            If yyyy >= 2003 Then
                TmpStr = "海の日"
                subCALKyuSET(intUmi, TmpStr)
            Else
                TmpNum = 111
                TmpStr = "海の日"
                subCALKyuSET(TmpNum, TmpStr)
            End If
        End If
        If yyyy = 2020 Then
            TmpNum = 132
            TmpStr = "山の日"
            subCALKyuSET(TmpNum, TmpStr)
        ElseIf yyyy >= 2016 Then
            TmpNum = 133
            TmpStr = "山の日"
            subCALKyuSET(TmpNum, TmpStr)
        End If

        If yyyy = 2019 Then
            TmpNum = 30
            TmpStr = "国民の休日"
            subCALKyuSET(TmpNum, TmpStr)
            TmpNum = 31
            TmpStr = "御即位の日"
            subCALKyuSET(TmpNum, TmpStr)
            TmpNum = 32
            TmpStr = "国民の休日"
            subCALKyuSET(TmpNum, TmpStr)
            '『季節の行事』即位礼正殿の儀	2019年10月22日（火・祝）
            TmpNum = 205
            TmpStr = "即位礼正殿の儀"
            subCALKyuSET(TmpNum, TmpStr)
        End If

        If yyyy >= 2012 Then
            If yyyy Mod 4 = 0 Then
                TmpNum = 175
                TmpStr = "秋分の日"
                subCALKyuSET(TmpNum, TmpStr)
            Else
                TmpNum = 176
                TmpStr = "秋分の日"
                subCALKyuSET(TmpNum, TmpStr)
            End If
        Else
            '2012年より前
            TmpNum = 176
            TmpStr = "秋分の日"
            subCALKyuSET(TmpNum, TmpStr)
        End If
        If yyyy >= 2004 Then
            TmpStr = "敬老の日"
            subCALKyuSET(intKei, TmpStr)
            ' Day 174 is September 21. If Respect for the Aged Day falls there and day 176's memo
            ' reads 秋分の日, day 175 becomes a citizens' holiday. This check relies on the autumnal
            ' equinox memo set just above.
            If intKei = 174 Then
                If New String(Nenkan(176).strMemo) = "秋分の日" Then
                    '2003年以降は秋分の日の前日が敬老の日なので
                    TmpNum = 175
                    TmpStr = "国民の休日"
                    subCALKyuSET(TmpNum, TmpStr)
                End If
            End If
        Else
            '2003年より前
            TmpNum = 168
            TmpStr = "敬老の日"
            subCALKyuSET(TmpNum, TmpStr)
        End If
        ' After 2020 and from 2000 to 2019, the October holiday is placed on the 2nd Monday of
        ' October found above. 2020 and years before 2000 use fixed indexes.
        If yyyy > 2020 Then
            TmpStr = "スポーツの日"
            subCALKyuSET(intNow, TmpStr)
        Else
            If yyyy = 2020 Then
                TmpNum = 115
                TmpStr = "スポーツの日"
                subCALKyuSET(TmpNum, TmpStr)
            Else
                If yyyy >= 2000 Then
                    TmpStr = "体育の日"
                    subCALKyuSET(intNow, TmpStr)
                Else
                    '2000年より前
                    TmpNum = 193
                    TmpStr = "体育の日"
                    subCALKyuSET(TmpNum, TmpStr)
                End If
            End If
        End If
        TmpNum = 217
        TmpStr = "文化の日"
        subCALKyuSET(TmpNum, TmpStr)
        TmpNum = 237
        TmpStr = "勤労感謝の日"
        subCALKyuSET(TmpNum, TmpStr)
        If yyyy < 2019 Then
            '天皇誕生日
            TmpNum = 267
            TmpStr = "天皇誕生日"
            subCALKyuSET(TmpNum, TmpStr)
        ElseIf yyyy >= 2019 Then
            '===== 2019年～ =====
            TmpNum = 329
            TmpStr = "天皇誕生日"
            subCALKyuSET(TmpNum, TmpStr)
        End If
        TmpNum = 276
        TmpStr = "元旦"
        subCALKyuSET(TmpNum, TmpStr)
        ' January lies in yyyy+1, so the year tests for the Coming of Age Day use yyyy+1.
        If yyyy + 1 >= 2000 Then
            TmpStr = "成人の日"
            subCALKyuSET(intGET, TmpStr)
        Else
            '2000年より前
            TmpNum = 290
            TmpStr = "成人の日"
            subCALKyuSET(TmpNum, TmpStr)
        End If
        TmpNum = 317
        TmpStr = "建国記念日"
        subCALKyuSET(TmpNum, TmpStr)
        ' And binds tighter than Or: (1992 to 2023 and Mod 4 = 1) Or (after 2023 and Mod 4 = 1 or
        ' 2). For example, yyyy=2024 gives 2025, which is Mod 4 = 1, so index 354 is used.
        If yyyy + 1 <= 2023 And yyyy + 1 >= 1992 And (yyyy + 1) Mod 4 = 1 _
                    Or yyyy + 1 > 2023 And ((yyyy + 1) Mod 4 = 1 _
                       Or (yyyy + 1) Mod 4 = 2) Then
            TmpNum = 354
            TmpStr = "春分の日"
            subCALKyuSET(TmpNum, TmpStr)
        Else
            TmpNum = 355
            TmpStr = "春分の日"
            subCALKyuSET(TmpNum, TmpStr)
        End If


    End Sub

    ''' <summary>
    ''' Enables the save, data, summary and window menu items and two toolbar buttons once a year's
    ''' data is in place.
    ''' </summary>
    Public Sub menuoptNewOk()

        fmdiNenkan.ToolStripMenuItem4.Enabled = True '保存メニュージャンプ項目HasChanged処理

        fmdiNenkan.ToolStripMenuItem5.Enabled = True '履修データメニュージャンプ項目

        fmdiNenkan.ToolStripMenuItem6.Enabled = True '実績データメニュージャンプ項目

        fmdiNenkan.ToolStripMenuItem7.Enabled = True '実績集計メニュージャンプ項目
        fmdiNenkan.ResultsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True

        fmdiNenkan.ResultsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True

        fmdiNenkan.ToolStripButton3.Enabled = True
        fmdiNenkan.ToolStripButton4.Enabled = True
        ' Lets the form repaint with the newly enabled items before control returns.
        Application.DoEvents()

    End Sub

End Module
