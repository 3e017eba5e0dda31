' Builds a one-line sample label for a timetable entry and keeps the checkbox-driven field
' ordering of the frmJID dialog in step with what the user ticks. Each chkS box (class, room,
' lesson, teacher, entry name, free text) enables its option group and gets the next position
' number in its txtS box. sJIDSpreV then reads those numbers to concatenate the chosen fields for
' entries in 定義.Sentaku and shows the first non-empty result in lblJIGPrV. intSflg and intJflg
' hold the current positions, with slot 0 as the running count, so checks, unchecks and
' renumbering must all pass through the handlers below. Each handler ends by calling PreViewmake.
Option Strict Off
Option Explicit On

Partial Friend Class frmJID
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Walks every Sentaku entry and each of its CRLT rows, building the text in the layout chosen
	''' by the option buttons, and stops at the first row whose text is non-empty and passes the
	''' Option1 filter.
	''' </summary>
	Private Sub sJIDSpreV()
		Dim stmp As String
		Dim intC, i, j As Integer
		Dim stmp2 As String
		Dim strWf, Strwf2, strW As String
		Dim intJ, intS As Integer
		Dim strSCName, strSRName, strSLName, strSTName As String
		Dim intSCName, intSRName, intSLName, intSTName As Integer
		Dim strSWork, strSwork02 As String
		
		Dim strSCName2, strSRName2, strSLName2, strSTName2 As String
		
		
		Dim strW2 As String
		Dim work_renamed As String
		Dim strSwork03 As String
		Dim strwork, strwork03, stmps As String
		Dim obj As Object
		
		
		
		'ＪＩＤプレヴる
		strwork = ""
		
		' intJ is the number of ticked field boxes; it sets how many position slots are scanned
		' when composing each row.
		intJ = 0
		For i = 0 To 5
			If chkS(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				intJ = intJ + 1
			End If
		Next 
		'ＪＩＤプレヴー
		For i = 1 To 定義.gintSJyugyo
			
			stmp = ""
			strSCName = ""
			strSRName = ""
			strSLName = ""
			strSTName = ""
			' CShort("0" & text) reads an empty box as 0, so this block runs only when the class
			' field has a position; the box must hold digits only or the conversion throws.
			If 0 < CShort("0" & Trim(txtS(0).Text)) And Optsc(11).Checked = True Then
				strwork03 = ""
				stmps = ""
				strSwork02 = ""
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					' A class name is handled only when it differs from the name just before it,
					' so runs of the same name collapse to one.
					If stmps <> Trim(定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName) Then
						' strwork03 is set once, from the first pair of differing consecutive
						' names, and is then reused for every later name in this entry.
						If strwork03 = "" And stmps <> "" Then
							strwork03 = fstrSepa(stmps, 定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName)
						End If
						' The first distinct name is appended whole; later names go through
						' fstrHead with strwork03, unless that class index already occurred
						' earlier in the row list.
						If strSCName = "" Then
							strSwork02 = Trim(定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName)
						Else
							strSwork02 = fstrHead(定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName, strwork03)
							' A class index seen in an earlier row adds nothing, so each class
							' appears at most once in the combined name.
							For j = 1 To intC - 1
								If 定義.Sentaku(i).CRLT(intC).intC = 定義.Sentaku(i).CRLT(j).intC Then
									strSwork02 = "" : GoTo comCRLT2
								End If
							Next 
						End If
comCRLT2: 
						stmps = Trim(定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName)
						strSCName = strSCName & Trim(strSwork02)
					End If
				Next 
			End If
			' Option 13 joins the strName2 of every distinct class with no separator, with no
			' check against the previous name.
			If 0 < CShort("0" & Trim(txtS(0).Text)) And Optsc(13).Checked = True Then
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork02 = Trim(定義.Class_Renamed(定義.Sentaku(i).CRLT(intC).intC).strName2)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intC = 定義.Sentaku(i).CRLT(j).intC Then
								strSwork02 = "" : GoTo comSCName2
							End If
						Next 
					End If
					
comSCName2: 
					strSCName = strSCName & Trim(strSwork02)
				Next 
			End If
			
			' Combined room names use each distinct room once, with its hyphen characters removed
			' first.
			If 0 < CShort("0" & Trim(txtS(1).Text)) And Optsr(12).Checked = True Then
				strwork03 = ""
				stmps = ""
				strSwork02 = ""
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					' Strips the ASCII hyphen, the full-width hyphen-minus and the long-vowel mark
					' ー, then trims, so "A-1" becomes "A1".
					obj = Split(定義.Room(定義.Sentaku(i).CRLT(intC).intR).strName, "-")
					strW = Trim(Join(obj, ""))
					obj = Split(strW, "－")
					strW = Trim(Join(obj, ""))
					obj = Split(strW, "ー")
					strW = Trim(Join(obj, ""))
					' Two spaces are appended before fstrMoji so that names shorter than two
					' characters still give it that many characters to work on.
					strSwork03 = strW & "  "
					strSwork02 = fstrMoji(strSwork03, 2, 1)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intR = 定義.Sentaku(i).CRLT(j).intR Then
								strSwork02 = "" : GoTo comSRName
							End If
						Next 
					End If
comSRName: 
					strSRName = strSRName & Trim(strSwork02)
				Next 
			End If
			If 0 < CShort("0" & Trim(txtS(1).Text)) And Optsr(13).Checked = True Then
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork02 = Trim(定義.Room(定義.Sentaku(i).CRLT(intC).intR).strName2)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intR = 定義.Sentaku(i).CRLT(j).intR Then
								strSwork02 = "" : GoTo comSRName2
							End If
						Next 
					End If
comSRName2: 
					strSRName = strSRName & Trim(strSwork02)
				Next 
			End If
			
			' Lessons and teachers below follow the same pattern as rooms: one fstrMoji piece or
			' strName2 per distinct index, joined without separators.
			If 0 < CShort("0" & Trim(txtS(2).Text)) And Optsl(12).Checked = True Then
				strwork03 = ""
				stmps = ""
				strSwork02 = ""
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork03 = 定義.Lesson(定義.Sentaku(i).CRLT(intC).intL).strName & "  "
					strSwork02 = fstrMoji(strSwork03, 2, 1)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intL = 定義.Sentaku(i).CRLT(j).intL Then
								strSwork02 = "" : GoTo comSLName
							End If
						Next 
					End If
comSLName: 
					strSLName = strSLName & Trim(strSwork02)
				Next 
			End If
			If 0 < CShort("0" & Trim(txtS(2).Text)) And Optsl(13).Checked = True Then
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork02 = Trim(定義.Lesson(定義.Sentaku(i).CRLT(intC).intL).strName2)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intL = 定義.Sentaku(i).CRLT(j).intL Then
								strSwork02 = "" : GoTo comSLName2
							End If
						Next 
					End If
comSLName2: 
					strSLName = strSLName & Trim(strSwork02)
				Next 
			End If
			If 0 < CShort("0" & Trim(txtS(3).Text)) And Optst(12).Checked = True Then
				strwork03 = ""
				stmps = ""
				strSwork02 = ""
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork03 = 定義.Teach(定義.Sentaku(i).CRLT(intC).intT).strName & "  "
					strSwork02 = fstrMoji(strSwork03, 2, 1)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intT = 定義.Sentaku(i).CRLT(j).intT Then
								strSwork02 = "" : GoTo comSTName
							End If
						Next 
					End If
comSTName: 
					strSTName = strSTName & Trim(strSwork02)
				Next 
			End If
			If 0 < CShort("0" & Trim(txtS(3).Text)) And Optst(13).Checked = True Then
				For intC = 1 To 定義.Sentaku(i).intCRLTMAX
					strSwork02 = Trim(定義.Teach(定義.Sentaku(i).CRLT(intC).intT).strName2)
					If intC > 1 Then
						For j = 1 To intC - 1
							If 定義.Sentaku(i).CRLT(intC).intT = 定義.Sentaku(i).CRLT(j).intT Then
								strSwork02 = "" : GoTo comSTName2
							End If
						Next 
					End If
comSTName2: 
					strSTName = strSTName & Trim(strSwork02)
				Next 
			End If
			' Each CRLT row is composed separately. The single-name options use that row's own
			' indices, while the combined strings built above are the same for every row of the
			' entry.
			For intC = 1 To 定義.Sentaku(i).intCRLTMAX
				stmp = ""
				intSCName = 定義.Sentaku(i).CRLT(intC).intC
				intSRName = 定義.Sentaku(i).CRLT(intC).intR
				intSLName = 定義.Sentaku(i).CRLT(intC).intL
				intSTName = 定義.Sentaku(i).CRLT(intC).intT
				' Positions run from 1 to the tick count plus one, and each field whose txtS
				' number equals the position is appended. Example: teacher is 1, class is 2, two
				' boxes ticked: position 1 adds the teacher, position 2 adds the class and
				' position 3 adds nothing.
				For intS = 1 To intJ + 1
					If intS = CShort("0" & Trim(txtS(0).Text)) Then
						If Optsc(0).Checked = True Then
							stmp = stmp & Trim(定義.Class_Renamed(intSCName).strName)
						ElseIf Optsc(1).Checked = True Then 
							stmp = stmp & Trim(定義.Class_Renamed(intSCName).strName1)
						ElseIf Optsc(2).Checked = True Then 
							stmp = stmp & Trim(定義.Class_Renamed(intSCName).strName2)
						ElseIf Optsc(3).Checked = True Then 
							' Padding before Right and trimming after it keep at most the last two
							' characters. "3-1" gives "-1", and "A" gives "A".
							stmp = stmp & Trim(Microsoft.VisualBasic.Right("  " & Trim(定義.Class_Renamed(intSCName).strName), 2))
						ElseIf Optsc(4).Checked = True Then 
							stmp = stmp & Trim(Microsoft.VisualBasic.Right(" " & Trim(定義.Class_Renamed(intSCName).strName), 1))
						ElseIf Optsc(11).Checked = True Or Optsc(13).Checked = True Then 
							stmp = stmp & Trim(strSCName)
						End If
					End If
					If intS = CShort("0" & Trim(txtS(1).Text)) Then
						If Optsr(0).Checked = True Then
							stmp = stmp & Trim(定義.Room(intSRName).strName)
						ElseIf Optsr(1).Checked = True Then 
							stmp = stmp & Trim(定義.Room(intSRName).strName1)
						ElseIf Optsr(2).Checked = True Then 
							stmp = stmp & Trim(定義.Room(intSRName).strName2)
						ElseIf Optsr(3).Checked = True Then 
							stmp = stmp & Trim(Microsoft.VisualBasic.Right("  " & Trim(定義.Room(intSRName).strName), 2))
						ElseIf Optsr(6).Checked = True Then 
							stmp = stmp & fstrMoji(定義.Room(intSRName).strName, 2, 1)
						ElseIf Optsr(12).Checked = True Or Optsr(13).Checked = True Then 
							stmp = stmp & Trim(strSRName)
						End If
					End If
					If intS = CShort("0" & Trim(txtS(2).Text)) Then
						If Optsl(0).Checked = True Then
							stmp = stmp & Trim(定義.Lesson(intSLName).strName)
						ElseIf Optsl(1).Checked = True Then 
							stmp = stmp & Trim(定義.Lesson(intSLName).strName1)
						ElseIf Optsl(2).Checked = True Then 
							stmp = stmp & Trim(定義.Lesson(intSLName).strName2)
						ElseIf Optsl(6).Checked = True Then 
							stmp = stmp & fstrMoji(定義.Lesson(intSLName).strName, 2, 1)
						ElseIf Optsl(7).Checked = True Then 
							' Appending a space before Left lets an empty name yield " ", which
							' the Trim turns into nothing.
							stmp = stmp & Trim(Microsoft.VisualBasic.Left(Trim(定義.Lesson(intSLName).strName) & " ", 1))
						ElseIf Optsl(12).Checked = True Or Optsl(13).Checked = True Then 
							stmp = stmp & Trim(strSLName)
						End If
					End If
					If intS = CShort("0" & Trim(txtS(3).Text)) Then
						If Optst(0).Checked = True Then
							stmp = stmp & Trim(定義.Teach(intSTName).strName)
						ElseIf Optst(1).Checked = True Then 
							stmp = stmp & Trim(定義.Teach(intSTName).strName1)
						ElseIf Optst(2).Checked = True Then 
							stmp = stmp & Trim(定義.Teach(intSTName).strName2)
						ElseIf Optst(6).Checked = True Then 
							stmp = stmp & fstrMoji(定義.Teach(intSTName).strName, 2, 1)
						ElseIf Optst(7).Checked = True Then 
							stmp = stmp & Trim(Microsoft.VisualBasic.Left(Trim(定義.Teach(intSTName).strName) & " ", 1))
						ElseIf Optst(12).Checked = True Or Optst(13).Checked = True Then 
							stmp = stmp & Trim(strSTName)
						End If
					End If
					If intS = CShort("0" & Trim(txtS(4).Text)) Then
						If Optss(0).Checked = True Then
							' Options 0–2 keep at most senLetters characters from the left of the
							' chosen entry name.
							stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName, senLetters)
						ElseIf Optss(1).Checked = True Then 
							stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName1, senLetters)
						ElseIf Optss(2).Checked = True Then 
							stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName2, senLetters)
						ElseIf Optss(3).Checked = True Then 
							' Options 3–5 drop the last senLetters characters, with the length
							' measured after trimming. For "ABCDE" with senLetters 2 this gives
							' "ABC". A name no longer than senLetters goes to fstrMoji instead.
							If Len(Trim(定義.Sentaku(i).strName)) <= senLetters Then
								stmp = stmp & fstrMoji(定義.Sentaku(i).strName, 1, 1)
							Else
								stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName, (Len(Trim(定義.Sentaku(i).strName)) - senLetters))
							End If
						ElseIf Optss(4).Checked = True Then 
							If Len(Trim(定義.Sentaku(i).strName1)) <= senLetters Then
								stmp = stmp & fstrMoji(定義.Sentaku(i).strName1, 1, 1)
							Else
								stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName1, (Len(Trim(定義.Sentaku(i).strName1)) - senLetters))
							End If
						ElseIf Optss(5).Checked = True Then 
							If Len(Trim(定義.Sentaku(i).strName2)) <= senLetters Then
								stmp = stmp & fstrMoji(定義.Sentaku(i).strName2, 1, 1)
							Else
								stmp = stmp & Microsoft.VisualBasic.Left(定義.Sentaku(i).strName2, (Len(Trim(定義.Sentaku(i).strName2)) - senLetters))
							End If
						End If
					End If
					' The free text is appended exactly as typed, without trimming.
					If intS = CShort("0" & Trim(txtS(5).Text)) Then
						stmp = stmp & TextS.Text
					End If
				Next 
				' Options 0, 1 and 4 accept any row, option 2 only the entry numbered 定義.giJIDSS,
				' and option 3 only rows whose lesson index equals comboL.SelectedIndex. AndAlso
				' means the lesson comparison is evaluated only when option 3 is checked.
				If Option1(0).Checked = True Or Option1(1).Checked = True Or (Option1(2).Checked = True And i = 定義.giJIDSS) Or (Option1(3).Checked = True AndAlso 定義.Sentaku(i).CRLT(intC).intL = comboL.SelectedIndex) Or Option1(4).Checked = True Then
					strwork = stmp
				ElseIf Option1(5).Checked = True Then 
					strwork = ""
				End If
				' A non-empty result leaves both loops at once, so later rows and entries are
				' never composed.
				If strwork <> "" Then
					GoTo comebreak
				End If
			Next 
			' Also checked after the inner loop, so the outer loop stops as soon as any row of
			' this entry produced text.
			If strwork <> "" Then
				GoTo comebreak
			End If
		Next 
comebreak: 
		' When no row matched, or Option1(5) is checked, strwork stays empty and the label is
		' cleared.
		lblJIGPrV.Text = strwork
		
	End Sub
	
	''' <summary>
	''' Keeps the class/room/lesson/teacher/name/free-text boxes in step with their option groups
	''' and position numbers, then refreshes the preview.
	''' </summary>
	Private Sub chkS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkS_0.CheckStateChanged, _chkS_1.CheckStateChanged, _chkS_2.CheckStateChanged, _chkS_3.CheckStateChanged, _chkS_4.CheckStateChanged, _chkS_5.CheckStateChanged
		
		Dim Index As Integer
		Dim RBIndex As Integer
		
		Dim intS, i, k As Integer
		Dim intF As Integer
		Dim max12 As Integer
		Dim int2 As Short
		
		Dim icheck As Integer
		Dim obj As Object
		
		' Returns immediately while SFin is False, so nothing is saved or renumbered then.
		If Not SFin Then Exit Sub
		
		' The box's Tag holds its index 0–5, which also selects txtS(Index) and intSflg(Index +
		' 1).
		Index = CInt(eventSender.Tag)
		If Not chkS(Index).Enabled Then Exit Sub
		icheck = 0
		For intS = 0 To 5
			If chkS(intS).CheckState = System.Windows.Forms.CheckState.Checked Then
				icheck = icheck + 1
			End If
		Next 
		' The check state is written with SaveSetting only while the form is shown, so states set
		' while it is hidden are not stored.
		If Me.Visible = True Then
			SaveSetting("nordaLixT", "JID", "chkS" & Trim(CStr(Index)), CStr(chkS(Index).CheckState))
		End If
		' Ticking a box enables its whole option group, or TextS for index 5; unticking disables
		' it. Empty slots in the control arrays are skipped.
		Select Case Index
			Case 0
				For Each obj In Optsc
					If obj Is Nothing Then Continue For
					With obj
						
						If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 1
				For Each obj In Optsr
					If obj Is Nothing Then Continue For
					With obj
						
						If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 2
				For Each obj In Optsl
					If obj Is Nothing Then Continue For
					With obj
						
						If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 3
				For Each obj In Optst
					If obj Is Nothing Then Continue For
					With obj
						
						If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 4
				For Each obj In Optss
					With obj
						
						If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 5
				If chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
					TextS.Enabled = True
				Else
					TextS.Enabled = False
				End If
		End Select
		' A ticked box with an empty number takes the next position. intSflg(0) counts the
		' numbered fields and intSflg(Index + 1) stores this field's number.
		If Trim(txtS(Index).Text) = "" And chkS(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			intSflg(Index + 1) = intSflg(0) + 1
			intSflg(0) = intSflg(0) + 1
			txtS(Index).Text = CStr(intSflg(0))
		Else
			' In any other state the field gives up its number intF. The count drops by one and
			' every higher number shifts down to close the gap: with class 1, room 2 and teacher
			' 3, unticking room leaves teacher at 2.
			intF = CShort("0" & txtS(Index).Text)
			txtS(Index).Text = ""
			intSflg(Index + 1) = 0
			intSflg(0) = intSflg(0) - 1
			' Slot k of intSflg maps to txtS(k - 1). A number that falls to 0 shows as an empty
			' box.
			For intS = 1 To 6
				If intSflg(intS) > intF Then
					intSflg(intS) = intSflg(intS) - 1
					If intSflg(intS) > 0 Then
						txtS(intS - 1).Text = CStr(intSflg(intS))
					Else
						txtS(intS - 1).Text = ""
					End If
				End If
			Next 
		End If
		
		' The preview is rebuilt after the numbering changes so it uses the new order.
		PreViewmake()
		
		
		'使ってけつかるらしい。2010/07/22
		'使わんと、ちゃんと表示されん。
		System.Windows.Forms.Application.DoEvents() 'プチグレはこの関数が必須
	End Sub
	
	''' <summary>
	''' Rebuilds the preview when the lesson choice changes, because Option1(3) compares lesson
	''' indices with comboL.SelectedIndex.
	''' </summary>
	Private Sub comboL_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.TextChanged
		If Not SFin Then Exit Sub
		
		' Index 0, and -1 for no selection, are replaced by 1, so the lesson filter never compares
		' against either.
		If comboL.SelectedIndex <= 0 Then comboL.SelectedIndex = 1
		Call PreViewmake()
		
	End Sub
	
	''' <summary>
	''' Does for the chkJ boxes, indices 0–4, what chkS_CheckStateChanged does for chkS: it enables
	''' the Optjc/Optjr/Optjl/Optjt groups or TextJ and keeps numbers in txtJ and intJflg.
	''' </summary>
	Private Sub chkJ_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkJ_0.CheckStateChanged, _chkJ_1.CheckStateChanged, _chkJ_2.CheckStateChanged, _chkJ_3.CheckStateChanged, _chkJ_4.CheckStateChanged
		Dim Index As Integer
		Dim intJ, i, k As Integer
		Dim intF As Integer
		Dim max12 As Integer
		Dim wbb As String
		Dim RBIndex As Integer
		
		Dim intS As Short
		Dim int2 As Short
		Dim GetInpBuffer As Integer
		Dim icheck As Integer
		Dim obj As Object
		
		
		
		' Same guards as the chkS handler: nothing happens while SFin is False or when the ticked
		' box is disabled.
		If Not SFin Then Exit Sub
		Index = CInt(eventSender.Tag)
		If Not chkJ(Index).Enabled Then Exit Sub
		icheck = 0
		For i = 0 To 4
			If chkJ(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				icheck = icheck + 1
			End If
		Next 
		' Stored under the key "chkJ" plus the index, next to the "chkS" keys in the same section.
		If Me.Visible = True Then
			SaveSetting("nordaLixT", "JID", "chkJ" & Trim(CStr(Index)), CStr(chkJ(Index).CheckState))
		End If
		Select Case Index
			Case 0
				For Each obj In Optjc
					With obj
						
						If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 1
				For Each obj In Optjr
					If obj Is Nothing Then Continue For
					With obj
						
						If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 2
				For Each obj In Optjl
					If obj Is Nothing Then Continue For
					With obj
						
						If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 3
				For Each obj In Optjt
					If obj Is Nothing Then Continue For
					With obj
						
						If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
							.Enabled = True
						Else
							.Enabled = False
						End If
					End With
				Next obj
			Case 4
				If chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
					TextJ.Enabled = True
				Else
					TextJ.Enabled = False
				End If
		End Select
		' intJflg(0) is the count of numbered fields and intJflg(Index + 1) this field's position,
		' assigned as the next free number.
		If Trim(txtJ(Index).Text) = "" And chkJ(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			intJflg(Index + 1) = intJflg(0) + 1
			intJflg(0) = intJflg(0) + 1
			txtJ(Index).Text = CStr(intJflg(0))
		Else
			' Releasing a number shifts every higher one in intJflg and txtJ down by one, so the
			' positions stay continuous.
			intF = CShort("0" & txtJ(Index).Text)
			txtJ(Index).Text = ""
			intJflg(Index + 1) = 0
			intJflg(0) = intJflg(0) - 1
			For intJ = 1 To 5
				If intJflg(intJ) > intF Then
					intJflg(intJ) = intJflg(intJ) - 1
					If intJflg(intJ) > 0 Then
						txtJ(intJ - 1).Text = CStr(intJflg(intJ))
					Else
						txtJ(intJ - 1).Text = ""
					End If
				End If
			Next 
		End If
		PreViewmake()
		
	End Sub
	
End Class
