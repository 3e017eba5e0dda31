' Handles pointer movement over the timetable grid Pic1 and adds helper routines for the same
' form. The pointer position becomes a grid column and row. The column is mapped through
' intNarabiD and intNarabiH to a day and period. The row is read as a teacher, class or room
' index, depending on which option button is checked. That cell's entry is shown as a tooltip and
' passed to subSDisp. The other routines work on shared arrays: they pick the NOKORI entry with
' the largest intTesu, remap a grade code, zero the iCC to iSJ counters and keep a recent-items
' list in iCTN.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form
	
	Private Sub Pic1_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
		' Integer division turns MouseButtons into small codes: Left (&H100000) gives 1, Right 2,
		' Middle 4. In the same way, Keys.Shift, Control and Alt in ModifierKeys give 1, 2 and 4
		' on the next line.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		Dim Ltxt As String
		Dim Ji, Gi, Si, OK, nRoom, Les, nSSS As Short
		Dim nH, nD, DGG, DJJ, sHSet, nSSV As Short
		Dim gnum, ip, nIp As Short
		Dim curOptLed, curOptLed2 As Single
		
		' DoEvents below can raise MouseMove again before this call ends. isRunning blocks that re-entry,
		' so every exit path must set it back to False.
		Static isRunning As Boolean
		
		If Me.Enabled = False Then Exit Sub
		If isRunning = True Then Exit Sub
		isRunning = True
		
		TENAOSI.TeDDS.Shift = Shift
		curOptLed = curOptLesxM
		curOptLed2 = curOptLesyM
		
		
		ip = 1
		' Dividing by Xdiff and Ydiff gives a zero-based column and row, and Int rounds down. A
		' pointer left of the picture gives a negative column, which is clamped to 0.
		curOptLesxM = Int(X / Xdiff)
		If curOptLesxM < 0 Then curOptLesxM = 0
		curOptLesyM = Int(Y / Ydiff)
		
		' With Option Strict Off, True converts to -1, so the product is column + Xstart - 1 for a
		' nonzero column and 0 for column 0. For example, column 3 with Xstart 2 gives index 4.
		nD = intNarabiD(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))
		nH = intNarabiH(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))
		' The row follows the same rule, and row 0 or any result below 1 becomes row 1.
		sHSet = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)
		If sHSet < 1 Then sHSet = 1
		DJJ = sHSet
		If _Option1_0.Checked = True Then
			If sHSet <= gintTeach Then
				' intNum(0) holds how many entries share the cell. With 3 entries the suffix reads
				' "、ほか 2", and Str supplies the space before the number.
				If InTeach(sHSet).DDHH(nD, nH).intNum(0) > 1 Then Ltxt = "、ほか" & Str(InTeach(sHSet).DDHH(nD, nH).intNum(0) - 1) Else Ltxt = ""
				If InTeach2(sHSet).DDHH(nD, nH).intHOPT(1) = 0 Then
					ToolTip1.SetToolTip(Pic1, "")
				Else
					' Values below 29 are shown as a single lesson through gnum and Lesson. Other
					' values go through the Sentaku entry Ji, whose name is shown with the lesson
					' in brackets.
					If InTeach2(sHSet).DDHH(nD, nH).intHOPT(1) < 29 Then
						' After this call the tooltip is built from DJJ, nRoom, Les, sHSet, gnum
						' and Ji. These must therefore hold the entry's class, room, lesson,
						' teacher and numbers.
						Call subiCTNSet(InTeach(sHSet).DDHH(nD, nH), InTeach2(sHSet).DDHH(nD, nH), 1, DJJ, nRoom, Les, sHSet, gnum, Ji)
						If gnum > 0 Then
							ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Lesson(Les).strName) & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
						Else
							ToolTip1.SetToolTip(Pic1, "")
						End If
					Else
						Call subiCTNSet(InTeach(sHSet).DDHH(nD, nH), InTeach2(sHSet).DDHH(nD, nH), 1, DJJ, nRoom, Les, sHSet, gnum, Ji)
						If Ji > 0 Then
							ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Sentaku(Ji).strName) & "(" & VB.Trim(Lesson(Les).strName) & ")" & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
						Else
							ToolTip1.SetToolTip(Pic1, "")
						End If
						
						If sHSet > 0 Then Call subSDisp(DJJ)
					End If
				End If
				
			Else
				ToolTip1.SetToolTip(Pic1, "")
			End If
		ElseIf _Option1_1.Checked = True Then 
			' In class mode the row index is a class number and is checked against gintClass.
			If sHSet <= gintClass Then
				If InClass(DJJ).DDHH(nD, nH).intNum(0) > 1 Then
					Ltxt = "、ほか" & Str(InClass(DJJ).DDHH(nD, nH).intNum(0) - 1)
				Else
					Ltxt = ""
				End If
				If InClass2(DJJ).DDHH(nD, nH).intHOPT(1) < 29 Then
					Call subiCTNSet(InClass(DJJ).DDHH(nD, nH), InClass2(DJJ).DDHH(nD, nH), 3, DJJ, nRoom, Les, sHSet, gnum, Ji)
					If gnum > 0 Then
						ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Lesson(Les).strName) & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
					Else
						ToolTip1.SetToolTip(Pic1, "")
					End If
				Else
					Call subiCTNSet(InClass(DJJ).DDHH(nD, nH), InClass2(DJJ).DDHH(nD, nH), 3, DJJ, nRoom, Les, sHSet, gnum, Ji)
					If Ji > 0 Then
						ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Sentaku(Ji).strName) & "(" & VB.Trim(Lesson(Les).strName) & ")" & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
					Else
						ToolTip1.SetToolTip(Pic1, "")
					End If
					If sHSet > 0 Then Call subSDisp(sHSet)
				End If
				
			Else
				ToolTip1.SetToolTip(Pic1, "")
			End If
		Else
			If sHSet > gintRoom Then
				' isRunning must be reset here, or all later moves would be ignored.
				isRunning = False
				Exit Sub
			End If
			
			' vRoomNo maps a grid row to a room and to a slot position ip within that room's cell,
			' so one room can occupy several rows.
			nRoom = vRoomNo(1, sHSet)
			ip = vRoomNo(2, sHSet)
			If nRoom <= gintRoom Then
				
				If InRoom(nRoom).DDHH(nD, nH).intNum(0) > 1 Then
					Ltxt = "、ほか" & Str(InRoom(nRoom).DDHH(nD, nH).intNum(0) - 1)
				Else
					Ltxt = ""
				End If
				
				If InRoom2(nRoom).DDHH(nD, nH).intHOPT(ip) < 29 Then
					' A regular entry takes its class, room, lesson and teacher from its JUGYO
					' record.
					gnum = InRoom(nRoom).DDHH(nD, nH).intNum(ip)
					DJJ = JUGYO(gnum).CRLT.intC
					nRoom = JUGYO(gnum).CRLT.intR
					Les = JUGYO(gnum).CRLT.intL
					sHSet = JUGYO(gnum).CRLT.intT
					Ji = 0
					If gnum > 0 Then
						ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Lesson(Les).strName) & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
					Else
						ToolTip1.SetToolTip(Pic1, "")
					End If
					If sHSet > 0 Then Call subSDisp(sHSet)
				Else
					
					Ji = InRoom(nRoom).DDHH(nD, nH).intNum(ip)
					nIp = ip
					' nSSS counts the slots from 1 to ip that hold a different entry, so nIp -
					' nSSS is the number of those slots holding Ji.
					nSSS = 0
					For Gi = 1 To ip
						If InRoom(nRoom).DDHH(nD, nH).intNum(Gi) <> Ji Then
							nSSS = nSSS + 1
						End If
					Next Gi
					' Scans Ji's CRLT list for the first entry in this room whose jFlg has ○ at
					' position intKnum(ip). While more than one slot up to ip holds Ji and this
					' slot shares intJnum with the previous one, nIp is reduced instead of
					' testing.
					For Gi = 1 To Sentaku(Ji).intCRLTMAX
						If (nIp - nSSS) > 1 Then
							If InRoom2(nRoom).DDHH(nD, nH).intJnum(ip) = InRoom2(nRoom).DDHH(nD, nH).intJnum(ip - 1) Then
								nIp = nIp - 1
							ElseIf nRoom = Sentaku(Ji).CRLT(Gi).intR And Mid(New String(Sentaku(Ji).CRLT(Gi).jFlg), InRoom(nRoom).DDHH(nD, nH).intKnum(ip), 1) = "○" Then 
								Exit For
							End If
						ElseIf nRoom = Sentaku(Ji).CRLT(Gi).intR And Mid(New String(Sentaku(Ji).CRLT(Gi).jFlg), InRoom(nRoom).DDHH(nD, nH).intKnum(ip), 1) = "○" Then 
							Exit For
						End If
					Next Gi
					
					' With no match the loop leaves Gi at intCRLTMAX + 1, and this clamp falls
					' back to the last entry. For example, 4 entries give Gi 5, which becomes 4.
					If Gi > Sentaku(Ji).intCRLTMAX Then
						Gi = Sentaku(Ji).intCRLTMAX
					End If
					
					'修正済 2005/11/24
					DJJ = Sentaku(Ji).CRLT(Gi).intC
					nRoom = Sentaku(Ji).CRLT(Gi).intR
					Les = Sentaku(Ji).CRLT(Gi).intL
					sHSet = Sentaku(Ji).CRLT(Gi).intT
					gnum = 0
					If Ji > 0 Then
						ToolTip1.SetToolTip(Pic1, "先生:" & VB.Trim(Teach(sHSet).strName) & "、ｸﾗｽ:" & VB.Trim(Class_Renamed(DJJ).strName) & "、科目:" & VB.Trim(Sentaku(Ji).strName) & "(" & VB.Trim(Lesson(Les).strName) & ")" & "、教室:" & VB.Trim(Room(nRoom).strName) & Ltxt)
					Else
						ToolTip1.SetToolTip(Pic1, "")
					End If
					
					If sHSet > 0 Then Call subSDisp(sHSet)
				End If
			Else
				ToolTip1.SetToolTip(Pic1, "")
			End If
		End If
		
		' DoEvents lets pending messages run, and isRunning still blocks any nested MouseMove
		' raised here.
		My.Application.DoEvents()
		Err.Clear()
		
		isRunning = False
	End Sub
	
	
	''' <summary>
	''' Returns the index of the NOKORI entry with the largest intTesu among 1 to NOKORI(0).intNum.
	''' NOKORI(0).intTesu serves as the running maximum, so slot 0 is overwritten. Ties keep the
	''' first, so values 2, 5, 5 return 2. The result is 0 when the count is 0 or when no value
	''' exceeds 0.
	''' </summary>
	Private Function NokoItte() As Integer
		Dim i As Integer
		
		NokoItte = 0
		
		If NOKORI(0).intNum = 0 Then
			Exit Function
		Else
			NOKORI(0).intTesu = 0
		End If
		
		For i = 1 To NOKORI(0).intNum
			If NOKORI(0).intTesu < NOKORI(i).intTesu Then
				NOKORI(0).intTesu = NOKORI(i).intTesu
				NokoItte = i
			End If
		Next 
		
	End Function
	
	Private Sub GnumSort(ByRef gnum As Integer)
		
		' INDEX.txt(グレード選択項目)からフォームのList1に表示し
		' nGnumを順番にただすための コードの数値に返す
		Dim tGnum As Integer
		
		tGnum = gnum
		' Codes not listed leave gnum unchanged; for example, 12 becomes 58 and 50 stays 50.
		Select Case tGnum
			Case 0, 1, 2, 3 ' 1 年で選択されている時
				gnum = 0
			Case 10
				gnum = 2
			Case 11, 12, 13 ' 2 年で選択されている時
				gnum = 58
			Case 20
				gnum = 6
			Case 21, 22, 23 ' 3 年で選択されている時
				gnum = 62
			Case 30
				gnum = 3
			Case 31, 32, 33 ' 4 年で選択されている時
				gnum = 59
			Case 40
				gnum = 4
			Case 41, 42, 43 ' 5 年で選択されている時
				gnum = 60
			Case 90, 91
				gnum = 41
			Case 99
				gnum = 49
		End Select
		
	End Sub
	
	
	''' <summary>
	''' Zeroes the seven shared counters together.
	''' </summary>
	Public Sub siCRLTJSClear()
		
		iCC = 0
		iRR_Renamed = 0
		iLL = 0
		iTT = 0
		iJJ = 0
		iSS = 0
		iSJ = 0
		
	End Sub
	
	''' <summary>
	''' Moves j to the front of the recent list iCTN(1..8). iCTN(0) is working space, and a j of 0
	''' is never inserted.
	''' </summary>
	Private Sub subiCTNINC(ByRef j As Integer)
		Dim i, ii As Integer
		
		If j = 0 Then Exit Sub
		iCTN(0) = j
		
		' If j is already first, ii stays 0 and the shift loop does nothing. Otherwise ii is j's
		' position, found by searching from 8 downward, or 8 when j is absent so that the last
		' entry drops off.
		If iCTN(0) <> iCTN(1) Then
			ii = 8
			For i = 8 To 1 Step -1
				If iCTN(0) = iCTN(i) Then
					ii = i
					Exit For
				End If
			Next i
		End If
		
		' Shifting iCTN(ii-1) through iCTN(0) down one slot puts j at position 1 and overwrites
		' its old copy. For example, 5, 7, 9 with j = 9 becomes 9, 5, 7.
		For i = ii To 1 Step -1
			iCTN(i) = iCTN(i - 1)
		Next 
		
	End Sub
	
End Class
