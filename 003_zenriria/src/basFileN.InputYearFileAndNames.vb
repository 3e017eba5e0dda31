' Loads a yearly results file into global state and links it to its timetable data.
' subGetNewNFile2 reads the file in a fixed order into Nenkan, ActualRecords and the name arrays:
' first the header and month table, then the 366-day calendar, then the class, lesson and teacher
' name lists, then per-day records until end of file. It then loads the timetable file named in
' the header and calls subNameSET. subNameSET appends any timetable class, lesson and teacher
' names missing from the loaded lists and records the matching list index for each timetable
' index. fSenCName and fSenLName build composite display names for a selective lesson, and IDEFLG,
' set by the loader from the timetable file extension, picks which timetable globals all three
' read.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO 'for txt file

Partial Module basFileN
	
	'年間実績用

	Sub subGetNewNFile2()



		Dim wcn As Short
	Dim as1 As String = ""
		Dim fp As Short
		Dim wc As Object
		Dim wyobi As Object
		Dim wans As Short
		Dim wi As Short
        Dim wj, wk As Short

        Dim medday As String
        Dim exstr As String
        Dim WORK1 As String

        Dim sw As New Stopwatch
        sw.Start()

        medday = ""
        exstr = "" '20120106
        WORK1 = ""

		SetMousePtr(gintMOUSE_HOURGLASS)

		frmReport.Visible = False


        ' The year file path comes from gstrDESTPATH; FileExists returning 0 means it is missing,
        ' and the jump to ERR_RTN clears that path and restores the UI.
        exstr = gstrDESTPATH
		If FileExists(exstr) = 0 Then
            wans = MsgBox(ResolveResString(resFILEFOUND))
            GoTo ERR_RTN
		End If

        ' The day loop below fills slots 1 to 366, one per day of the year; both arrays are
        ' re-initialized so nothing from an earlier load survives.
        ReDim Preserve Nenkan(366)
        ReDim Preserve ActualRecords(366)
        For wi = 0 To 366
            ActualRecords(wi).Initialize()
            Nenkan(wi).Initialize()
        Next wi

		' Counts are reset so that, if the file ends before the name sections, the name loops and
		' subNameSET start from empty lists.
		ClassCountMax = 0
		LessonNameCount = 0
		TeacherCount = 0

		gintUpdateFlg = 0

		fp = FreeFile()
		FileOpen(fp, exstr, OpenMode.Input)

        ' From here, any read failure jumps to ERR_RTN3, which reports a wrong or corrupt file.
        On Error GoTo ERR_RTN3

        Dim trw As New System.IO.StreamReader(exstr, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        Dim trstr As String
        Dim trn As Integer

        trstr = trw.ReadToEnd() : trn = 0
        trw.Close()
        trstr = Replace(trstr, """", "")
        Dim MyReader2 As String() = trstr.Split(New String() {vbCrLf}, StringSplitOptions.None)
        System.GC.Collect() '念のため

        ' Header fields are read in the file's fixed order; each Input call consumes exactly one
        ' field, so adding or removing a read shifts every later field.
        Input(fp, gintNENDO)
		Input(fp, gstrJikanFile)
		Input(fp, gstrNComent)
		Input(fp, PeriodStart)
		Input(fp, PeriodEnd)
		Input(fp, strOBIflg)
		Input(fp, as1)

		' as1 packs two sizes: "01008" gives gintSMAX = 10 from its first three characters and
		' gintHMAX = 8 from its last two.
		gintHMAX = Val(Right(as1, 2)) '暫定的に行数を指定
		gintSMAX = Val(Left(as1, 3)) '暫定的に列数を指定

		' Thirteen month entries (0 to 12) follow; entries 1 to 12 are the ones matched against
		' the period below.
		For wi = 0 To 12
			Input(fp, gintNEN(wi))
			Input(fp, gintGETU(wi))
			Input(fp, gstrNENGETU(wi))
		Next wi

		' Called with the fiscal year before the period parsing, which looks up MonthDays.
		subMDSET(gintNENDO)

		' A period given as "2011/04/15" is split here: the second slash is at position 8, so
		' PeriodStartDay becomes "15" and PeriodStart "2011/04". At least two characters must
		' follow that slash; otherwise the value is left whole and the day defaults to " 1",
		' space-padded to two characters.
		PeriodStartDay = ""
		wj = InStr(1, PeriodStart, "/")
		If wj > 0 Then
			wj = InStr(wj + 1, PeriodStart, "/")
			If wj > 0 And (wj + 1) < Len(PeriodStart) Then
				PeriodStartDay = Mid(PeriodStart, wj + 1, 2)
				PeriodStart = Left(PeriodStart, wj - 1)
			End If
		End If
		If PeriodStartDay = "" Then PeriodStartDay = " 1"

		PeriodEndDay = ""
		wj = InStr(1, PeriodEnd, "/")
		If wj > 0 Then
			wj = InStr(wj + 1, PeriodEnd, "/")
			If wj > 0 And (wj + 1) < Len(PeriodEnd) Then
				PeriodEndDay = Mid(PeriodEnd, wj + 1, 2)
				PeriodEnd = Left(PeriodEnd, wj - 1)
			End If
		End If
		' With no explicit end day, the last day of the matching month is used, right-aligned to
		' two characters: 30 gives "30", 9 gives " 9". If no month matches, the day stays empty.
		If PeriodEndDay = "" Then
			For wi = 1 To 12

				If gstrNENGETU(wi) = PeriodEnd Then
                    PeriodEndDay = Right(" " & Trim(CStr(MonthDays(wi))), 2)
                End If

            Next wi

        End If

        ' An empty start or end falls back to the first or twelfth month entry, so the period
        ' covers the whole year.
        If PeriodStart = "" Then
			PeriodStart = gstrNENGETU(1)
			PeriodStartDay = " 1"
        End If
        If PeriodEnd = "" Then
            PeriodEnd = gstrNENGETU(12)
            PeriodEndDay = "31"
        End If

        ' gintKeisan(i) becomes 1 for each month from the start month through the end month
        ' inclusive: start at entry 4 and end at entry 6 flag entries 4, 5 and 6. The flag is
        ' stored before the end check, so the end month is included; if the start never matches
        ' every flag is 0, and if the end never matches they stay 1 through entry 12.
        wj = 0
		For wi = 1 To 12
            If PeriodStart = gstrNENGETU(wi) Then wj = 1
            gintKeisan(wi) = wj
            If PeriodEnd = gstrNENGETU(wi) Then wj = 0
        Next wi

        Input(fp, WORK1) '備考

        ' Each day record holds type, month index, day, weekday, day index, memo and event text,
        ' followed by nine period values (0 to 8).
        For wj = 1 To 366

            Input(fp, Nenkan(wj).ntype)
            Input(fp, Nenkan(wj).intNenGetu)
            Input(fp, Nenkan(wj).intNiti)
            Input(fp, Nenkan(wj).WeekdayIndex)
            Input(fp, Nenkan(wj).intDayindex)
            '20110707
            Input(fp, Nenkan(wj).strMemo)
            Input(fp, Nenkan(wj).strGyoji)

            ' A nonzero month index builds a default date, so month "2011/04" and day 5 give
            ' "2011/04/5" (Trim drops the sign space Str adds); a later per-day record for the
            ' same index overwrites it.
            If Nenkan(wj).intNenGetu > 0 Then
                ActualRecords(wj).atDate = gstrNENGETU(Nenkan(wj).intNenGetu) & "/" & Trim(Str(Nenkan(wj).intNiti))
            End If
            For wk = 0 To 8
                Input(fp, Nenkan(wj).intJigen(wk))
            Next wk
        Next wj


        subStarChg()


' The name sections are optional: if the file ends here, the read error jumps to READ_END and
' closes the file with empty name lists. Normal error handling resumes once the class count is
' read.
On Error GoTo READ_END

Input(fp, WORK1) '備考
Input(fp, ClassCountMax)
On Error GoTo ERR_RTN3
        ' Each list is sized to its count and filled from index 1, matching the 1-based indexes
        ' subNameSET searches.
        ReDim strCname(ClassCountMax)
        For wi = 1 To ClassCountMax
            Input(fp, strCname(wi)) : Next wi

Input(fp, WORK1) '備考
Input(fp, LessonNameCount)
ReDim strLname(LessonNameCount)
        For wi = 1 To LessonNameCount
            Input(fp, strLname(wi)) : Next wi

Input(fp, WORK1) '備考
Input(fp, TeacherCount)
        ReDim strTname(TeacherCount)
        For wi = 1 To TeacherCount
            Input(fp, strTname(wi)) : Next wi

subStarChg()


        ' The remaining lines are per-day records, each starting with its day index wcn, which
        ' picks the ActualRecords slot; records may come in any order, and a repeated index
        ' overwrites the earlier one.
        Input(fp, WORK1)

        Do While Not EOF(fp)

            Input(fp, wcn)
            ActualRecords(wcn).JikanFile = "" '初期化

            Input(fp, ActualRecords(wcn).atDate)

            Input(fp, ActualRecords(wcn).JikanFile)

            Input(fp, ActualRecords(wcn).DateWeekday)
            ' CLMAX sets how many class slots follow; each has a class number, then eight teacher
            ' numbers and eight lesson numbers stored in slots 1 to 8.
            Input(fp, ActualRecords(wcn).CLMAX)
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(0))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(1))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(2))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(3))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(4))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(5))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(6))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(7))
            Input(fp, ActualRecords(wcn).ClassSlotNumbers(8))

            For wi = 1 To ActualRecords(wcn).CLMAX
                Input(fp, ActualRecords(wcn).ClassSlots(wi).ClassNumber)
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(1))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(2))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(3))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(4))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(5))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(6))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(7))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).TeacherNumbers(8))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(1))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(2))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(3))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(4))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(5))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(6))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(7))
                Input(fp, ActualRecords(wcn).ClassSlots(wi).LessonNumbers(8))

            Next wi


        Loop 'EOF(fp)

' Reached both after a full read and when the optional name sections are absent; the elapsed load
' time is written to the console.
READ_END:
        FileClose(fp)
        sw.Stop()
        Console.Write("idn:")
        Console.WriteLine(sw.Elapsed)
        On Error GoTo 0


		' The timetable path from the header becomes the active data file. If it is missing,
		' subJikanFile is called; gintUpdateFlg = 99 afterwards is treated as a cancel that clears
		' the path, and any other value keeps whatever file name gstrDataFileName then holds.
		If gstrJikanFile <> "" Then
			gstrDataFileName = gstrJikanFile
			gstrDESTPATH = gstrJikanFile
			If FileExists(gstrDESTPATH) = 0 Then
                MsgBox("指定されている時間割データファイル(" & gstrDESTPATH & ")が見つかりません。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
                Err.Clear()
                SetMousePtr(gintMOUSE_DEFAULT)
				subJikanFile()
				If gintUpdateFlg = 99 Then
					gintUpdateFlg = 0
					gstrDESTPATH = ""
					frmMsg.Close()
					SetMousePtr(gintMOUSE_DEFAULT)
				Else
					gstrJikanFile = gstrDataFileName
				End If
			Else

                ' The extension picks the timetable format: ".idd" (case-insensitive) sets IDEFLG
                ' 0 and loads through subGetNewFile, while anything else sets IDEFLG 1 and uses
                ' FunGetIdeFileJ. subNameSET and the name functions branch on this flag, so it
                ' must be set before they run.
                If InStr(1, gstrDataFileName, ".idd", CompareMethod.Text) > 0 Then
                    IDEFLG = 0
                    subGetNewFile()
                Else
                    IDEFLG = 1
                    wc = FunGetIdeFileJ(gstrDataFileName)


                End If


                subNameSET()
                frmMsg.Close()
                SetMousePtr(gintMOUSE_DEFAULT)
            End If
		Else
			SetMousePtr(gintMOUSE_DEFAULT)
            MsgBox("時間割データファイルが未指定です。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
            subJikanFile()
			If gintUpdateFlg = 99 Then
				gintUpdateFlg = 0
				gstrDESTPATH = ""
				frmMsg.Close()
				SetMousePtr(gintMOUSE_DEFAULT)
            End If
        End If
        frmReport.Visible = True
        ' The warning depends on gintNOKORI as left by the timetable load.
        If gintNOKORI > 0 Then
            MsgBox("指定された時間割には残り駒があります", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "確認")
        End If
        Exit Sub

' Resume, rather than a plain jump, clears the active error so ERR_RTN can run its own cleanup.
ERR_RTN3:
        Err.Clear()
        frmMsg.Hide()
        MsgBox("データファイルが読み込めません．年間実績データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "年間実績ファイル読み込みエラー")
        Resume ERR_RTN
ERR_RTN:
        On Error GoTo 0

        ' Clearing gstrDESTPATH marks that no year file is loaded.
        gstrDESTPATH = ""
        FileClose(fp)
        SetMousePtr(gintMOUSE_DEFAULT)
        frmReport.Visible = True
    End Sub

    ''' <summary>
    ''' Merges the loaded timetable's names into the year file's name lists. For each timetable
    ''' class, lesson and teacher, a linear search looks for the trimmed name. On a hit, Exit For
    ''' leaves the loop variable at that list index; on a miss, the name is appended and the new
    ''' count is used. The index is stored in strCNUM, strLNUM or strTNUM under the timetable index.
    ''' For example, strCname = {"1A","1B"} and timetable class "1C" give ClassCountMax = 3,
    ''' strCname(3) = "1C" and strCNUM(j) = 3. Duplicate names map to one entry.
    ''' </summary>
    Public Sub subNameSET()
        Dim WJ As Short
        Dim ss As Short
        Dim wFind As Short
        Dim WNAME As String
        Dim wx As Short
        Dim wk As Short

        If IDEFLG = 0 Then

            ReDim strCNUM(gintCMAX)
            For wj = 1 To gintCMAX
                ' Names in this format go through New String and are trimmed before comparing, so
                ' padding does not create false mismatches.
                WNAME = Trim(New String(ClassCLTR(wj).strName))
                wFind = 1
                For ss = 1 To ClassCountMax
                    If WNAME = strCname(ss) Then wFind = 0 : Exit For
                Next ss
                If wFind = 1 Then
                    ClassCountMax += 1

                    ss = ClassCountMax
                    ReDim Preserve strCname(ClassCountMax)
                    strCname(ClassCountMax) = WNAME
                End If
                strCNUM(wj) = ss
            Next wj

            ReDim strLNUM(gintLMAX)
            For wj = 1 To gintLMAX
                WNAME = Trim(New String(LessonCLTR(WJ).strName))
                wFind = 1
                For wx = 1 To LessonNameCount
                    If WNAME = strLname(wx) Then wFind = 0 : Exit For
                Next wx
                If wFind = 1 Then
                    LessonNameCount += 1

                    wx = LessonNameCount
                    ReDim Preserve strLname(LessonNameCount)
                    strLname(LessonNameCount) = WNAME
                End If
                strLNUM(wj) = wx
            Next wj

            ReDim strTNUM(gintTMAX)
            For wj = 1 To gintTMAX
                WNAME = Trim(New String(TeachCLTR(wj).strName))
                wFind = 1
                For wk = 1 To TeacherCount
                    If WNAME = strTname(wk) Then wFind = 0 : Exit For
                Next wk
                If wFind = 1 Then
                    TeacherCount += 1

                    wk = TeacherCount
                    ReDim Preserve strTname(TeacherCount)
                    strTname(TeacherCount) = WNAME
                End If
                strTNUM(wj) = wk
            Next wj

            ' Special lessons are keyed by the composite strings from fSenLName, so the lesson
            ' list can hold both plain and composite names; their teacher keys come from
            ' fSenTName.
            If gintSMAX > 0 Then
                ReDim strSCNUM(gintSMAX)
                ReDim strSLNUM(gintSMAX)
                ReDim strSTNUM(gintSMAX)

                For wj = 1 To gintSMAX
                    WNAME = fSenLName(wj)
                    wFind = 1
                    For wx = 1 To LessonNameCount
                        If WNAME = strLname(wx) Then wFind = 0 : Exit For
                    Next wx
                    If wFind = 1 Then
                        LessonNameCount += 1

                        wx = LessonNameCount

                        ReDim Preserve strLname(LessonNameCount)
                        strLname(LessonNameCount) = WNAME

                    End If
                    strSLNUM(wj) = wx

                    WNAME = fSenTName(wj)
                    wFind = 1
                    For wk = 1 To TeacherCount
                        If WNAME = strTname(wk) Then wFind = 0 : Exit For
                    Next wk
                    If wFind = 1 Then
                        TeacherCount += 1

                        wk = TeacherCount
                        ReDim Preserve strTname(TeacherCount)
                        strTname(TeacherCount) = WNAME

                    End If
                    strSTNUM(wj) = wk
                Next wj
            End If
        Else
            ' The IDEFLG 1 branch performs the same merge using the counts and name tables in 定義;
            ' each index array gets one spare slot.
            ReDim strCNUM(定義.gintClass20 + 1)
            For wj = 1 To 定義.gintClass20
                WNAME = Trim(定義.Class_Renamed(wj).strName)
                wFind = 1
                For ss = 1 To ClassCountMax
                    If WNAME = strCname(ss) Then wFind = 0 : Exit For
                Next
                If wFind = 1 Then
                    ClassCountMax += 1

                    ss = ClassCountMax
                    ReDim Preserve strCname(ClassCountMax)
                    strCname(ClassCountMax) = WNAME
                End If
                strCNUM(wj) = ss
            Next

            ReDim strLNUM(定義.gintLesson20 + 1)
            For wj = 1 To 定義.gintLesson20
                WNAME = Trim(定義.Lesson(wj).strName)
                wFind = 1
                For wx = 1 To LessonNameCount
                    If WNAME = strLname(wx) Then wFind = 0 : Exit For
                Next
                If wFind = 1 Then
                    LessonNameCount += 1

                    wx = LessonNameCount
                    ReDim Preserve strLname(LessonNameCount)
                    strLname(LessonNameCount) = WNAME
                End If
                strLNUM(wj) = wx
            Next

            ReDim strTNUM(定義.gintTeach20 + 1)
            For wj = 1 To 定義.gintTeach20
                WNAME = Trim(定義.Teach(wj).strName)
                wFind = 1
                For wk = 1 To TeacherCount
                    If WNAME = strTname(wk) Then wFind = 0 : Exit For
                Next
                If wFind = 1 Then
                    TeacherCount += 1

                    wk = TeacherCount
                    ReDim Preserve strTname(TeacherCount)
                    strTname(TeacherCount) = WNAME
                End If
                strTNUM(wj) = wk
            Next

            ' Here gintSMAX only gates the block; the loop itself runs over 定義.SpecialLessonCount.
            If gintSMAX > 0 Then
                ReDim strSCNUM(定義.SpecialLessonCount + 1)
                ReDim strSLNUM(定義.SpecialLessonCount + 1)
                ReDim strSTNUM(定義.SpecialLessonCount + 1)
                For wj = 1 To 定義.SpecialLessonCount
                    WNAME = fSenLName(wj)
                    wFind = 1
                    For wx = 1 To LessonNameCount
                        If WNAME = strLname(wx) Then wFind = 0 : Exit For
                    Next
                    If wFind = 1 Then
                        LessonNameCount += 1

                        wx = LessonNameCount
                        ReDim Preserve strLname(LessonNameCount)
                        strLname(LessonNameCount) = WNAME
                    End If
                    strSLNUM(wj) = wx

                    WNAME = fSenTName(wj)
                    wFind = 1
                    For wk = 1 To TeacherCount
                        If WNAME = strTname(wk) Then wFind = 0 : Exit For
                    Next
                    If wFind = 1 Then
                        TeacherCount += 1

                        wk = TeacherCount
                        ReDim Preserve strTname(TeacherCount)
                        strTname(TeacherCount) = WNAME
                    End If
                    strSTNUM(wj) = wk
                Next wj
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the display name of selective lesson ss as its own name followed by its classes in
    ''' parentheses, joined with "、". A lesson "X" with classes "1A" and "1B" gives "X(1A、1B)", and
    ''' one with no classes gives "X()". IDEFLG 0 reads Sentakuidd and looks up ClassCLTR by
    ''' intCnum; IDEFLG 1 reads 定義.Sentaku and looks up the class table by each cell's Column.
    ''' </summary>
    Public Function fSenCName(ByVal ss As Short) As String
        Dim wk As Short

        If IDEFLG = 0 Then
            fSenCName = Trim(New String(Sentakuidd(ss).strName)) & "("
            For wk = 1 To Sentakuidd(ss).intCLTMAX
                fSenCName = fSenCName & Trim(New String(ClassCLTR(Sentakuidd(ss).intCnum(wk)).strName))
                If wk < Sentakuidd(ss).intCLTMAX Then fSenCName = fSenCName & "、"
            Next wk
            fSenCName = fSenCName & ")"
        Else
            fSenCName = Trim(定義.Sentaku(ss).strName) & "("
            For wk = 1 To 定義.Sentaku(ss).intCRLTMAX
                fSenCName = fSenCName & Trim(定義.Class_Renamed(定義.Sentaku(ss).CellFlags(wk).Column).strName)
                If wk < 定義.Sentaku(ss).intCRLTMAX Then fSenCName = fSenCName & "、"
            Next wk
            fSenCName = fSenCName & ")"
        End If
    End Function

    ''' <summary>
    ''' Uses the same format as fSenCName but lists lesson names, found through intLnum or each
    ''' cell's Left field; the result is the lookup key subNameSET uses for special lessons.
    ''' </summary>
    Public Function fSenLName(ByVal ss As Short) As String
        Dim wk As Short

        If IDEFLG = 0 Then
            fSenLName = Trim(New String(Sentakuidd(ss).strName)) & "("
            For wk = 1 To Sentakuidd(ss).intCLTMAX
                fSenLName = fSenLName & Trim(New String(LessonCLTR(Sentakuidd(ss).intLnum(wk)).strName))
                If wk < Sentakuidd(ss).intCLTMAX Then fSenLName = fSenLName & "、"
            Next wk
            fSenLName = fSenLName & ")"
        Else
            fSenLName = Trim(定義.Sentaku(ss).strName) & "("
            For wk = 1 To 定義.Sentaku(ss).intCRLTMAX
                fSenLName = fSenLName & Trim(定義.Lesson(定義.Sentaku(ss).CellFlags(wk).Left).strName)
                If wk < 定義.Sentaku(ss).intCRLTMAX Then fSenLName = fSenLName & "、"
            Next wk
            fSenLName = fSenLName & ")"

        End If

    End Function

End Module
