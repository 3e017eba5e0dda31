Option Strict Off
Option Explicit On

Partial Friend Class frmTenav3
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles a drag moving over the grid. It turns the pointer into a cell and scrolls when the
	''' pointer stays near an edge. It then finds the teacher, class, room and lesson of the cell
	''' from the row kind (4 teacher, 1 class, 2 room, 3 lesson). Pic1DGI becomes PictIcnMou when
	''' that cell does not match the dragged record, and PictIcnDrg otherwise.
	''' </summary>
	Private Sub Pic1_DragOver(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
		
		Static isRunning As Boolean
		
		Dim intKaisu As Integer
		
		Dim cc As Integer
		Dim cv As Integer
		Dim idx As Integer
		Dim jdx As Integer
		Dim v1 As Integer
		
		Dim sno As Integer
		
		Dim ivt As Integer
		
		Dim ctn As Integer
		Dim hoj As Integer
		Dim rno As Integer
		Dim kkz As Integer
		
		' When the dragged record has neither a class nor a teacher, the handler returns before
		' the guard, so isRunning is left as it was.
		If TENAOSI.TeDDS.sCC = 0 And TENAOSI.TeDDS.sTT = 0 Then
			Exit Sub
		End If
		
		intKaisu = 1
		
		' Re-entry guard: DoEvents in the scroll code can raise DragOver again before this call
		' finishes, and that nested call only clears isRunning and returns; every exit path below must
		' also reset isRunning.
		If isRunning Then
			isRunning = False
			Exit Sub
		End If
		isRunning = True
		
		'======マウス座標から表の座標を得る
		curOptLesxM = Int(X / Xdiff)
		If curOptLesxM < 0 Then curOptLesxM = 0
		' The row is not clamped, so a zero or negative row gives a cc below 1 and is rejected
		' further down.
		curOptLesyM = Int(Y / Ydiff)
		'======
		
		''====スクロール制御
		If (Hbar.Value < ((Hbar.Maximum - Hbar.LargeChange) + 1)) And (15 * Pic1.Width - Xdiff / 2 < X) Then
			' SCflg holds the edge of the last call (1 right, 2 left, 3 bottom, 4 top), and
			' SCCount counts repeat calls there. From SCCount 0, the first call only sets the
			' flag, calls two to six count 1 to 5, and the seventh call scrolls.
			If SCflg = 1 Then
				SCCount = SCCount + 1
				If SCCount > 5 Then
					Hbar.Value = Hbar.Value + 1
					System.Windows.Forms.Application.DoEvents()
					' Setting the count back to 5 makes every later call at the same edge scroll
					' one step.
					SCCount = 5
				End If
			End If
			SCflg = 1
			
		ElseIf (Hbar.Value > 1) And (Xdiff * 1.5 > X) Then 
			If SCflg = 2 Then
				SCCount = SCCount + 1
				If SCCount > 5 Then
					Hbar.Value = Hbar.Value - 1
					System.Windows.Forms.Application.DoEvents()
					SCCount = 5
				End If
			End If
			SCflg = 2
			
		ElseIf (Vbar.Value < ((Vbar.Maximum - Vbar.LargeChange) + 1)) And (15 * Pic1.Height - Ydiff / 2 < Y) Then 
			If SCflg = 3 Then
				SCCount = SCCount + 1
				If SCCount > 5 Then
					Vbar.Value = Vbar.Value + 1
					System.Windows.Forms.Application.DoEvents()
					SCCount = 5
				End If
			End If
			SCflg = 3
			
		ElseIf (Vbar.Value > 1) And (Ydiff * 1.5 > Y) Then 
			If SCflg = 4 Then
				SCCount = SCCount + 1
				' The top edge waits for 16 repeats, then scrolls every third call because the
				' count is reset to 13.
				If SCCount > 15 Then
					Vbar.Value = Vbar.Value - 1
					System.Windows.Forms.Application.DoEvents()
					SCCount = 13
				End If
			End If
			SCflg = 4
			
		Else 
			' Leaving every edge zone restarts the delay.
			SCCount = 0
			SCflg = 0
		End If
		'=====スクロール制御
		
		'===表1上からの移動の場合
		idx = intNarabiD((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0))
		' Column 0 gives index 0, and column c gives c + Xstart - 1, because True is -1. Unlike
		' the mouse-down path, the result is not clamped here.
		jdx = intNarabiH((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0))
		'=======================
		
		'===表1上からの移動の場合
		cc = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)
		' Row 0 gives cc 0. This exit must also clear the guard.
		If cc < 1 Then
			isRunning = False
			Exit Sub
		End If
		' v1 and cv start as the row's number, at least 1, before the row kind is checked.
		v1 = TenatblVI(cc).crltNumV
		If v1 < 1 Then
			v1 = 1
		End If
		cv = v1
		'=======================
		
		If TenatblVI(cc).crltV = 4 Then
			v1 = TenatblVI(cc).crltNumV
			If v1 <= gintTeach Then
				Call subiCTNSet(InTeach(v1).DDHH(idx, jdx), InTeach2(v1).DDHH(idx, jdx), 1, cv, rno, ctn, v1, hoj, kkz)
			End If
		ElseIf TenatblVI(cc).crltV = 1 Then 
			cv = TenatblVI(cc).crltNumV
			If cv <= gintClass Then
				Call subiCTNSet(InClass(cv).DDHH(idx, jdx), InClass2(cv).DDHH(idx, jdx), 3, cv, rno, ctn, v1, hoj, kkz)
			End If
		ElseIf TenatblVI(cc).crltV = 2 Then 
			rno = TenatblVI(cc).crltNumV
			intKaisu = 1
			
			Call subiCTNSet(InRoom(rno).DDHH(idx, jdx), InRoom2(rno).DDHH(idx, jdx), 4, cv, rno, ctn, v1, hoj, kkz)
			' intKaisu is 1, so only slot 1 is read. Option codes below 29 are read as a lesson
			' from JUGYO, and all others as a choice group from Sentaku.
			If InRoom2(rno).DDHH(idx, jdx).intHOPT(intKaisu) < 29 Then
				'======通常授業
				hoj = InRoom(rno).DDHH(idx, jdx).intNum(intKaisu)
				
				cv = JUGYO(hoj).CRLT.intC
				ctn = JUGYO(hoj).CRLT.intL
				v1 = JUGYO(hoj).CRLT.intT
				' In this branch only one of hoj and kkz comes from the cell, and the other is set
				' to 0.
				kkz = 0
				' A lesson with no teacher takes the dragged teacher, so the teacher check below
				' cannot reject it.
				If v1 = 0 Then v1 = TENAOSI.TeDDS.sTT
				'======
			Else
				'======選択科目
				kkz = InRoom(rno).DDHH(idx, jdx).intNum(intKaisu)
				ivt = Sentaku(kkz).intCRLTMAX
				For sno = 1 To ivt
					' jFlg is turned into a string, and its character at the cell's intKnum must
					' be "○" for an entry in this room.
					If rno = Sentaku(kkz).CRLT(sno).intR And Mid(New String(Sentaku(kkz).CRLT(sno).jFlg), InRoom(rno).DDHH(idx, jdx).intKnum(intKaisu), 1) = "○" Then
						Exit For
					End If
				Next 
				' If no entry matches this room and slot, the first entry is used.
				If sno > Sentaku(kkz).intCRLTMAX Then sno = 1
				cv = Sentaku(kkz).CRLT(sno).intC
				ctn = Sentaku(kkz).CRLT(sno).intL
				v1 = Sentaku(kkz).CRLT(sno).intT
				hoj = 0
				If v1 = 0 Then v1 = TENAOSI.TeDDS.sTT
				'======選択科目
			End If
		ElseIf TenatblVI(cc).crltV = 3 Then 
			ctn = TenatblVI(cc).crltNumV
			If ctn <= gintLesson Then
				Call subiCTNSet(InLesson(ctn).DDHH(idx, jdx), InLesson2(ctn).DDHH(idx, jdx), 3, cv, rno, ctn, v1, hoj, kkz)
			End If
		End If
		
		'===スクロール制御　マウスポインタの制御
		If (TeDDS.sTC = 0 And TeDDS.sTT <> v1) Or (TeDDS.sTC = 1 And TeDDS.sCC <> cv) Or (TeDDS.sTC = 2 And TeDDS.sRR <> rno) Then
			' This first test compares by the dragged record's own kind (sTC 0 teacher, 1 class, 2
			' room), so a mismatch there decides the icon before the row kind is looked at.
			Pic1DGI = PictIcnMou
		ElseIf (TeDDS.sTC = 1) Or (TeDDS.sTC = 0) Then 
			' And binds tighter than Or, so each And pair is one row-kind test.
			If TenatblVI(cc).crltV = 4 And TeDDS.sTT <> v1 Or TenatblVI(cc).crltV = 1 And TeDDS.sCC <> cv Or TenatblVI(cc).crltV = 2 And TeDDS.sRR <> rno Or TenatblVI(cc).crltV = 3 And TeDDS.sLL <> ctn Then
				Pic1DGI = PictIcnMou
			Else
				Pic1DGI = PictIcnDrg
			End If
		ElseIf (TeDDS.sTC = 2) Then 
			If TenatblVI(cc).crltV = 2 And TeDDS.sRR <> rno Or TenatblVI(cc).crltV = 1 And TeDDS.sCC <> cv Or TenatblVI(cc).crltV = 4 And TeDDS.sTT <> v1 Or TenatblVI(cc).crltV = 3 And TeDDS.sLL <> ctn Then
				Pic1DGI = PictIcnMou
			Else
				Pic1DGI = PictIcnDrg
			End If
		ElseIf (TeDDS.sTC = 9) Then 
			If TenatblVI(cc).crltV = 4 And TeDDS.sTT <> v1 Or TenatblVI(cc).crltV = 1 And TeDDS.sCC <> cv Or TenatblVI(cc).crltV = 2 And TeDDS.sRR <> rno Or TenatblVI(cc).crltV = 3 And TeDDS.sLL <> ctn Then
				Pic1DGI = PictIcnMou
			Else
				Pic1DGI = PictIcnDrg
			End If
			
		Else
			' Any other sTC, such as 3 for a lesson, always gets PictIcnDrg.
			Pic1DGI = PictIcnDrg
		End If
		
		isRunning = False
		
	End Sub
	''' <summary>
	''' Switches to frmJohoV: it is shown, painted through a direct call to its Paint handler and
	''' brought to the front before this form closes.
	''' </summary>
	Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        gintSPv3 = 0
        Call frmJohoV.Show()
        Call frmJohoV.frmJohoV_Paint(frmJohoV)
        Call frmJohoV.BringToFront()

        ' The zero is stored so the next start opens the overview.
        Call SaveSetting("nordaLixT", "OPTION", "SPv3", gintSPv3)

        Me.Close()
	End Sub
	Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)

		' Escape sets gintCHUDAN only while gintDAME is 1, and nothing here clears it.
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		
	End Sub

End Class
