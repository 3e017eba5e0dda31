' Dialog for picking a date range (start month and day, end month and day) and, on confirmation,
' bulk-filling the daily lesson records in ActualRecords for every day in that range from
' timetable data. Load restores the range from the shared globals
' gstrInST/gstrInSTD/gstrInED/gstrInEDD, and the month handlers rebuild the day lists. The buttons
' only record an outcome in endType and close; all import work happens in FormClosing, which
' writes the normalised range back to the same globals. The import walks days through the shared
' index workNenIndex, which gyojiSET also reads.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmKikan2
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to 1 by any edit or import and reset to 0 at the end of Load, so selections made while
	''' Load restores the saved range are not counted as edits.
	''' </summary>
	Dim UpdateFlg As Short
	''' <summary>
	''' How the dialog ends: 0 closed without a button, 1 OK (import requested), 2 Cancel or import
	''' declined; FormClosing imports only when it is 1.
	''' </summary>
	Dim endType As Short = 0

	''' <summary>
	''' Typed text is handled as a selection change so the day list follows the month; the forwarded
	''' handler reads only the sender.
	''' </summary>
	Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.TextChanged, _cmbNenGetu_0.TextChanged
		Call cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
	End Sub
	
	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.SelectedIndexChanged, _cmbNenGetu_0.SelectedIndexChanged
		' Tag 0 is the start month combo, 1 the end month combo.
		Dim Index As Short = eventSender.Tag
		
		Dim i As Short
		Dim j As Short
		Select Case Index
			Case 0
                _hinichi_0.Items.Clear()
                ' The day list holds MonthDays of the 1-based month position as two-character
                ' right-aligned strings (" 1" to "31"); days are read back by index or through
                ' Val, so the padding never affects the number.
                j = MonthDays(eventSender.SelectedIndex + 1)
                
                For i = 1 To j
                    _hinichi_0.Items.Insert(i - 1, VB.Right(" " & Trim(Str(i)), 2))
                Next i
                
                ' A new start month defaults to its first day.
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                j = MonthDays(eventSender.SelectedIndex + 1)
                
                For i = 1 To j
                    _hinichi_1.Items.Insert(i - 1, VB.Right(" " & Trim(Str(i)), 2))
                Next i
                
                ' A new end month defaults to its last day, e.g. 31 entries gives index 30.
                _hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select

        UpdateFlg = 1
	End Sub


    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
		Dim Index As Short = eventSender.Tag
		Select Case Index
			Case 0
				' OK needs all four combos selected; otherwise the dialog stays open with endType
				' unchanged.
				If _cmbNenGetu_0.SelectedIndex < 0 Or _cmbNenGetu_1.SelectedIndex < 0 Or _hinichi_0.SelectedIndex < 0 Or _hinichi_1.SelectedIndex < 0 Then
					MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.Exclamation, "未入力項目があります")
					Exit Sub
				End If

				endType = 1
				
				Me.Close()
			Case 1
				endType = 2
				
				Me.Close()
			Case 2
				
				' Help leaves the dialog open and endType unchanged.
				Call subHELPOpen(Me, "html/20075jlc.htm")
				Exit Sub
		End Select

	End Sub


	Private Sub frmKikan2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		UpdateFlg = 0
		
		_cmbNenGetu_0.Enabled = False
		_cmbNenGetu_1.Enabled = False
		
		_cmbNenGetu_0.Items.Clear()
		_cmbNenGetu_1.Items.Clear()
		For i As Short = 1 To 12
			_cmbNenGetu_0.Items.Add(gstrNENGETU(i))
			_cmbNenGetu_1.Items.Add(gstrNENGETU(i))
		Next 
		_cmbNenGetu_0.Enabled = True
		_cmbNenGetu_1.Enabled = True
		
		' Selecting a month fires cmbNenGetu_SelectedIndexChanged, which fills the matching day
		' list; only after that can a day index be set.
		_cmbNenGetu_0.SelectedIndex = 0
		_cmbNenGetu_1.SelectedIndex = 0
		_hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0
		For i As Short = 1 To 12
			
			' Restore the saved range: the month is selected first (rebuilding its day list), then
			' the day, e.g. a saved day " 5" gives Val 5 and index 4.
			If gstrInST = gstrNENGETU(i) Then
				_cmbNenGetu_0.SelectedIndex = i - 1
				_hinichi_0.SelectedIndex = Val(gstrInSTD) - 1
			End If
			
			If gstrInED = gstrNENGETU(i) Then
				_cmbNenGetu_1.SelectedIndex = i - 1
				_hinichi_1.SelectedIndex = Val(gstrInEDD) - 1
			End If
			
		Next 
		
		' The restore above raised the change handlers, which set UpdateFlg to 1.
		UpdateFlg = 0
		
        Me.CenterToParent()
    End Sub

    Private Sub frmKikan2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, MyKaishi, MySyuryo, myobi, obicnt As Short
        Dim SCode(3) As Short
        Dim sCode2(16) As Short

        Dim ii As Short
        Dim p3 As Short
        Dim workid, workcno, worktno, workno, workjig, wl As Short
        Dim workHno, workLno As Short
        Dim worklastrow, lastid, lastcno As Short

        ' Cancel in this prompt keeps the dialog open; No closes without importing.
        If endType = 1 Then

            Select Case MsgBox("指定期間に授業実績データを一括して登録しますか？", MsgBoxStyle.YesNoCancel, "授業実績一括入力")
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select

        End If

        If endType = 2 Or endType = 0 Then
            Exit Sub
        End If

        ' Marks the shared data as changed before any record is written, even when no lesson is
        ' found.
        gintUpdateFlg = 1

        Call SetMousePtr(gintMOUSE_HOURGLASS)

        Dim ST1, Ed1, Ed2, bStart, bEnd As Short

        ST1 = _cmbNenGetu_0.SelectedIndex
        Ed1 = _cmbNenGetu_1.SelectedIndex
        bStart = _hinichi_0.SelectedIndex
        bEnd = _hinichi_1.SelectedIndex

        ' Put the range in list order: a start month later in the list than the end month swaps
        ' both months and days; within one month only the days swap. E.g. start month 7 day 3, end
        ' month 2 day 10 (indices) gives ST1 2, bStart 10, Ed1 7, bEnd 3.
        If ST1 > Ed1 Then
            ST1 = _cmbNenGetu_1.SelectedIndex
            Ed1 = _cmbNenGetu_0.SelectedIndex
            bStart = _hinichi_1.SelectedIndex
            bEnd = _hinichi_0.SelectedIndex
        Else
            If ST1 = Ed1 And bStart > bEnd Then
                bStart = _hinichi_1.SelectedIndex
                bEnd = _hinichi_0.SelectedIndex
            End If
        End If

        gstrInST = gstrNENGETU(ST1 + 1)
        ' The day text is read from the combo belonging to the month now at each end, so after a
        ' month swap the other day list is used; in a same-month swap both lists hold the same
        ' items.
        gstrInSTD = CMBGetItemString(If(ST1 <> _cmbNenGetu_0.SelectedIndex, _hinichi_1, _hinichi_0), bStart)

        gstrInED = gstrNENGETU(Ed1 + 1)
        gstrInEDD = CMBGetItemString(If(Ed1 <> _cmbNenGetu_1.SelectedIndex, _hinichi_0, _hinichi_1), bEnd)

        Ed2 = 0
        For i = 1 To 12
            If gstrInST = gstrNENGETU(i) Then
                Ed2 = 1
            End If
            If gstrInED = gstrNENGETU(i) Then
                Ed2 = 0
            End If
        Next i

        ' Locate the range in ActualRecords 1 to 366 by date; both stay 0 when no date matches.
        ' The search stops at the end date, so the start must match at or before it.
        MyKaishi = 0
        MySyuryo = 0

        For i = 1 To 366
            If ActualRecords(i).atDate = CDate(gstrInST & "/" & gstrInSTD) Then
                MyKaishi = i
            End If
            If ActualRecords(i).atDate = CDate(gstrInED & "/" & gstrInEDD) Then
                MySyuryo = i
                Exit For
            End If
        Next i

        obicnt = 0
        ' workNenIndex is the shared loop index, not a local.
        For workNenIndex = MyKaishi To MySyuryo

            ActualRecords(workNenIndex).JikanFile = gstrJikanFile

            For p3 = 1 To gintHMAX

                ' Work out each period's slot code into sCode2, which has 17 elements, so gintHMAX
                ' must not exceed 16.
                sCode2(p3) = ActualRecords(workNenIndex).ClassSlotNumbers(p3)

                ' Without strOBIflg an empty period takes its code from gintobiNum, eight entries
                ' per day index: day index 3, period 2 reads entry 18. Days with no day index get
                ' 0.
                If sCode2(p3) = 0 And strOBIflg = "" Then

                    If Nenkan(workNenIndex).intDayindex > 0 Then
                        sCode2(p3) = gintobiNum((Nenkan(workNenIndex).intDayindex - 1) * 8 + p3)
                    Else
                        sCode2(p3) = 0
                    End If
                ElseIf strOBIflg <> "" And ActualRecords(workNenIndex).ClassSlotNumbers(0) = 0 Then


                    ' With strOBIflg set and the day not yet numbered, codes run as a rolling
                    ' sequence: start from the last number of the nearest earlier numbered day (0
                    ' if none), add one per period with a nonzero gintobiNum entry, wrapping past
                    ' obiMAX to 1. E.g. obiMAX 5, previous last 4, three such periods give 5, 1,
                    ' 2.
                    myobi = 0
                    For ii = workNenIndex To 1 Step -1
                        myobi = ActualRecords(ii).ClassSlotNumbers(0)
                        If myobi > 0 Then
                            ' Setting ii to 0 ends the backward search at the first numbered day.
                            ii = 0
                        End If
                    Next
                    For ii = 1 To gintHMAX
                        ' Days without a day index, or with intJigen(0) of 9, get 0 in every
                        ' period.
                        If Nenkan(workNenIndex).intDayindex > 0 And Nenkan(workNenIndex).intJigen(0) <> 9 Then
                            If gintobiNum((Nenkan(workNenIndex).intDayindex - 1) * 8 + ii) > 0 Then
                                myobi = myobi + 1
                                If myobi > obiMAX Then
                                    myobi = 1
                                End If
                                ActualRecords(workNenIndex).ClassSlotNumbers(ii) = myobi
                            End If
                        Else
                            ActualRecords(workNenIndex).ClassSlotNumbers(ii) = 0
                        End If
                    Next
                    ' Storing the last number here marks the day as numbered, so later periods
                    ' skip renumbering and later days continue from it.
                    ActualRecords(workNenIndex).ClassSlotNumbers(0) = myobi
                    sCode2(p3) = ActualRecords(workNenIndex).ClassSlotNumbers(p3)
                End If

            Next

            ' With these fixed values the period tests below hold only when intJigen is 1 or 9.
            SCode(0) = 7
            SCode(1) = 6
            SCode(2) = 7

            Dim tmp19, weekREC, tmp20, tmp21 As Short
            Dim gyojiname As String
            Dim gyojinum As Short

            workHno = 1
            tmp19 = gintHMAX
            workLno = 1

            ' worklastrow is always ClassCountMax; CLMAX is raised to ClassCountMax when it is 0
            ' or smaller and left alone when larger.
            If ActualRecords(workNenIndex).CLMAX = 0 Then
                worklastrow = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            ElseIf ActualRecords(workNenIndex).CLMAX < ClassCountMax Then
                worklastrow = ClassCountMax
                ActualRecords(workNenIndex).CLMAX = ClassCountMax
            Else
                worklastrow = ClassCountMax
            End If

            ' Clear lesson and teacher numbers for every class in the periods about to be
            ' rewritten, so a period with no matching timetable entry ends up empty.
            For lastid = workHno To tmp19
                workjig = Nenkan(workNenIndex).intJigen(lastid)

                If (workjig = 0 And SCode(0) = 6) Or (workjig = 1 And SCode(1) = 6) Or (workjig = 2 And SCode(2) = 6) Or (workjig = 3 And SCode(2) = 6) Or workjig = 9 Then
                    For lastcno = workLno To worklastrow
                        workcno = lastcno

                        ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(lastid) = 0
                        ActualRecords(workNenIndex).ClassSlots(workcno).TeacherNumbers(lastid) = 0
                    Next
                End If
            Next

            For lastid = workHno To tmp19
                ' IDEFLG 0: scan every KOMA entry whose slot code matches this period's code and
                ' copy its class, teacher and lesson, mapped through strCNUM, strTNUM and strLNUM.
                If IDEFLG = 0 Then
                    For p3 = 1 To gintKMAX
                        wl = KOMA(p3).intHnum
                        If sCode2(lastid) = gintobiNum(wl) Then
                            weekREC = 1
                            workid = lastid
                            workjig = Nenkan(workNenIndex).intJigen(workid)
                            If (workjig = 0 And SCode(0) = 6) Or (workjig = 1 And SCode(1) = 6) Or (workjig = 2 And SCode(2) = 6) Or (workjig = 3 And SCode(2) = 6) Or workjig = 9 Then
                                If weekREC = 1 Then

                                    workcno = strCNUM(KOMA(p3).intCnum)
                                    worktno = strTNUM(KOMA(p3).intTnum)
                                    workno = strLNUM(KOMA(p3).intLnum)

                                    ' Only class numbers between 1 and ClassCountMax are written;
                                    ' the two-sided test accepts either ordering of the bounds.
                                    If (workcno <= workLno And workcno >= worklastrow) Or (workcno >= workLno And workcno <= worklastrow) Then
                                        If KOMA(p3).intType = 2 Or KOMA(p3).intType = 3 Then
                                            ' Types 2 and 3 keep their index in the hundreds of
                                            ' intNum, e.g. 1203 gives 12, looked up in strSLNUM
                                            ' and strSTNUM.
                                            tmp20 = CShort(Int(KOMA(p3).intNum / 100))
                                            ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                                            ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = strSLNUM(tmp20)
                                            ActualRecords(workNenIndex).ClassSlots(workcno).TeacherNumbers(workid) = strSTNUM(tmp20)
                                            obicnt = 1
                                        Else
                                            ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                                            ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = workno
                                            ActualRecords(workNenIndex).ClassSlots(workcno).TeacherNumbers(workid) = worktno
                                            obicnt = 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Else
                    ' Otherwise take each class row's entry from the per-class timetable InClass,
                    ' matching the row to a class by trimmed name.
                    For workcno = workLno To worklastrow
                        ' gintNumobi gives a 1-based position split into eight periods per day: 19
                        ' gives P3 3 and tmp21 3. P3 is the same variable as p3.
                        P3 = Int((gintNumobi(sCode2(lastid)) - 1) / 8) + 1
                        tmp21 = (gintNumobi(sCode2(lastid)) - 1) Mod 8 + 1
                        weekREC = 1

                        worktno = 1
                        ' The search stops at gintCMAX; the test below skips the row when even the
                        ' last entry does not match.
                        Do While (Trim(strCname(workcno)) <> Trim(Class_Renamed(worktno).strName) And worktno < gintCMAX)
                            worktno = worktno + 1
                        Loop

                        If Trim(strCname(workcno)) = Trim(Class_Renamed(worktno).strName) Then
                            workid = lastid
                            workjig = Nenkan(workNenIndex).intJigen(workid)
                            If (workjig = 0 And SCode(0) = 6) Or (workjig = 1 And SCode(1) = 6) Or (workjig = 2 And SCode(2) = 6) Or (workjig = 3 And SCode(2) = 6) Or workjig = 9 Then
                                If weekREC = 1 Then
                                    tmp20 = InClass(worktno).Slots(P3, tmp21).intNum(1)
                                    ' intHOPT above 29 selects the strSLNUM/strSTNUM tables;
                                    ' otherwise the number is a LectureTable index whose Left and
                                    ' Top give lesson and teacher.
                                    If InClass2(worktno).Slots(P3, tmp21).intHOPT(1) > 29 Then
                                        ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                                        ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = strSLNUM(tmp20)
                                        ActualRecords(workNenIndex).ClassSlots(workcno).TeacherNumbers(workid) = strSTNUM(tmp20)
                                        obicnt = 1
                                    Else
                                        ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                                        ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = strLNUM(LectureTable(tmp20).CellFlags.Left)
                                        ActualRecords(workNenIndex).ClassSlots(workcno).TeacherNumbers(workid) = strTNUM(LectureTable(tmp20).CellFlags.Top)
                                        obicnt = 1
                                    End If
                                End If
                            ElseIf workjig = 3 Then
                                ' Event periods (intJigen 3) are not cleared above; they get the
                                ' event's lesson name, or 行事 when blank, added to strLname if new,
                                ' and only in cells still empty. Teacher numbers are left alone.
                                gyojiname = Trim(Nenkan(workNenIndex).strGyoji)
                                If gyojiname = "" Then
                                    gyojiname = "行事"
                                End If

                                gyojinum = 0

                                For i = 1 To LessonNameCount
                                    If strLname(i) = gyojiname Then
                                        gyojinum = i
                                        Exit For
                                    End If
                                Next

                                If gyojinum = 0 Then
                                    gyojinum = LessonNameCount + 1
                                    LessonNameCount = LessonNameCount + 1
                                    ' Preserve keeps earlier names; the new name's index equals
                                    ' the new LessonNameCount.
                                    ReDim Preserve strLname(gyojinum)

                                    strLname(gyojinum) = gyojiname
                                End If

                                If ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = 0 Then
                                    ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(workid) = gyojinum
                                    ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                                End If
                            End If
                        End If
                    Next
                End If
            Next

        Next


        ' obicnt is set only when a timetable lesson was written; event names alone still show the
        ' no-lessons message.
        If obicnt = 0 Then
            Call MsgBox("指定の時間割には、取り込む対象の授業がありませんでした", , "対象授業無し")
        End If

        UpdateFlg = 1

        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_1.TextChanged, _hinichi_0.TextChanged
        UpdateFlg = 1
    End Sub

    ''' <summary>
    ''' Fills an event name into empty lesson cells of the day at workNenIndex, for periods c1 to c2
    ''' whose workIJigen is 2 or 3 and rows r1 to r2. Rows come in pairs per class: the range widens
    ''' to whole pairs and row i maps to class Int((i+1)/2), e.g. r1 4, r2 5 covers rows 3 to 6,
    ''' classes 2 and 3. The name comes from workNenKan, not Nenkan.
    ''' </summary>
    Private Sub gyojiSET(ByVal c1 As Short, ByVal c2 As Short, ByVal r1 As Short, ByVal r2 As Short)
        Dim workcno, lastrow As Short
        Dim gyojinum As Short
        Dim gyojiname As String
        Dim i, j, gyojilast As Short

        gyojiname = Trim(workNenKan(workNenIndex).strGyoji)
        If gyojiname = "" Then
            gyojiname = "行事"
        End If

        gyojinum = 0

        For i = 1 To LessonNameCount
            If strLname(i) = gyojiname Then
                gyojinum = i
                Exit For
            End If
        Next

        If gyojinum = 0 Then
            gyojinum = LessonNameCount + 1
            LessonNameCount = LessonNameCount + 1
            ReDim Preserve strLname(gyojinum)

            strLname(gyojinum) = gyojiname
        End If

        For j = c1 To c2
            If workIJigen(j) = 2 Or workIJigen(j) = 3 Then
                gyojilast = Int((r1 - 1) / 2) * 2 + 1
                lastrow = Int((r2 - 1) / 2) * 2 + 2

                For i = gyojilast To lastrow

                    workcno = Int((i + 1) / 2)
                    If ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(j) = 0 Then
                        ActualRecords(workNenIndex).ClassSlots(workcno).LessonNumbers(j) = gyojinum
                        ActualRecords(workNenIndex).ClassSlots(workcno).ClassNumber = workcno
                        UpdateFlg = 1
                    End If
                Next
            End If
        Next

    End Sub

End Class
