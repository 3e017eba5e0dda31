' Handles the teacher-editing form's text boxes and marks or restores slots in a teacher's
' timetable row or column. Enter in a text box, leaving it or, for the name boxes, a non-empty
' text change commits the text into Teach(tNO). Each real change first bumps ItteModosi.TesuCNT
' and ItteCount and calls sItteT while the old value is still stored. sKinseiCHGY and sKinseiCHGH
' work as toggles on one day or one hour of Teach(TT).iOPT.iNM.
Option Strict Off
Option Explicit On
Partial Friend Class frmTeachS
	Inherits System.Windows.Forms.Form

	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Enter (13) commits at once through Text1_Leave, so the field is saved without moving
		' focus; a double quote (34) becomes a single quote (39).
		If KeyAscii = 13 Then
			Text1_Leave(eventSender, New System.EventArgs())
		ElseIf KeyAscii = 34 Then
			KeyAscii = 39
		ElseIf KeyAscii = &H8168S Then
			KeyAscii = &H8166S
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The Tag picks the stored field; Tag 1 has no case, so that box is never written back
		' here, and unchanged text adds no counter step.
		Select Case CInt(eventSender.Tag)
			Case 0 : If Teach(tNO).strZoku4 <> _Text1_0.Text Then ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1 : ItteModosi.ItteCount = ItteModosi.ItteCount + 1 : ItteModosi.sItteT(tNO) : Teach(tNO).strZoku4 = _Text1_0.Text
			Case 2 : If Teach(tNO).strZoku2 <> _Text1_2.Text Then ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1 : ItteModosi.ItteCount = ItteModosi.ItteCount + 1 : ItteModosi.sItteT(tNO) : Teach(tNO).strZoku2 = _Text1_2.Text
			Case 3 : If Teach(tNO).strZoku6 <> _Text1_3.Text Then ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1 : ItteModosi.ItteCount = ItteModosi.ItteCount + 1 : ItteModosi.sItteT(tNO) : Teach(tNO).strZoku6 = _Text1_3.Text
		End Select
		' frmTeachA is repainted only when MojFLGT is 1, JyuFLG is 0 and gTeachAFLG is 1.
		If MojFLGT = 1 And JyuFLG = 0 Then
			Dim i As Integer
			i = tNO
			If gTeachAFLG = 1 Then frmTeachA.frmTeachA_Paint(frmTeachA)
		End If
		BringToFront()
	End Sub

	Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			txtNameC(eventSender)
		ElseIf KeyAscii = 34 Then
			KeyAscii = 39
		ElseIf KeyAscii = &H8168S Then
			KeyAscii = &H8166S
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' One value of 90 anywhere in day iD means the whole day is copied back from gintKihon;
	''' otherwise empty slots and slots whose intHOPT(1) is 10–13 or 30–33 get 90. Example: hour 3
	''' holds a lesson with intHOPT(1)=11, so it gets 90 and TsjOut(TT, iD, 3, 2); hour 4 with 20
	''' keeps its value.
	''' </summary>
	Private Sub sKinseiCHGY(ByRef TT As Integer, ByRef iD As Integer)
		Dim i As Integer
		Dim KinseiCHK As Integer
		'禁整チェック
		KinseiCHK = 0
		For i = 1 To gintHour
			If Teach(TT).iOPT.iNM(iD, i) = 90 Then
				KinseiCHK = 1
				Exit For
			End If
		Next
		If KinseiCHK = 0 Then
			For i = 1 To gintHour
				If InTeach(TT).DDHH(iD, i).intNum(0) > 0 Then
					Select Case InTeach2(TT).DDHH(iD, i).intHOPT(1)
						Case 10 To 13, 30 To 33
							Teach(TT).iOPT.iNM(iD, i) = 90
							TsjOut(TT, iD, i, 2)
					End Select
				Else
					Teach(TT).iOPT.iNM(iD, i) = 90
				End If
			Next
		Else
			For i = 1 To gintHour
				Teach(TT).iOPT.iNM(iD, i) = gintKihon.iNM(iD, i)
			Next
		End If
	End Sub

	''' <summary>
	''' Same toggle as sKinseiCHGY, but down hour iH across days 1 to gintDay.
	''' </summary>
	Private Sub sKinseiCHGH(ByRef TT As Integer, ByRef iH As Integer)
		Dim i As Integer
		Dim KinseiCHK As Integer
		'禁整チェック
		KinseiCHK = 0
		For i = 1 To gintDay
			If Teach(TT).iOPT.iNM(i, iH) = 90 Then
				KinseiCHK = 1
				Exit For
			End If
		Next
		If KinseiCHK = 0 Then
			For i = 1 To gintDay
				If InTeach(TT).DDHH(i, iH).intNum(0) > 0 Then
					Select Case InTeach2(TT).DDHH(i, iH).intHOPT(1)
						Case 10 To 13, 30 To 33
							Teach(TT).iOPT.iNM(i, iH) = 90
							TsjOut(TT, i, iH, 2)
					End Select
				Else
					Teach(TT).iOPT.iNM(i, iH) = 90
				End If
			Next
		Else
			For i = 1 To gintDay
				Teach(TT).iOPT.iNM(i, iH) = gintKihon.iNM(i, iH)
			Next
		End If
	End Sub

	Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' The check waits for sFin, so filling the boxes while it is false does not commit
		' anything.
		If sFin And sender.text <> "" Then txtNameC(sender)
	End Sub

	Private Sub txtNameC(ByVal sender As System.Object)
		Dim Index As Integer
		Dim iWk As Integer
		Dim j As Integer

		Index = CInt(sender.Tag)
		' With no teacher selected (tNO = 0) or JyuFLG set, nothing is saved.
		If tNO = 0 Then Exit Sub
		If JyuFLG = 1 Then Exit Sub
		On Error Resume Next

		Select Case Index
			Case 0 'name.Text
				If Trim(_txtName_0.Text) <> Trim(Teach(tNO).strName) Then
					Dim strMAE As String
					' The old trimmed name is kept so class entries and the short names that still
					' match it can follow the rename.
					strMAE = Trim(Teach(tNO).strName)
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteT(tNO)
					Teach(tNO).strName = Trim(_txtName_0.Text)
					_txtName_0.Text = Trim(_txtName_0.Text)
					'加配名更新
					For iWk = 0 To gintClass
						If Trim(Class_Renamed(iWk).strZoku3) = strMAE Then
							ItteModosi.sItteC(iWk)
							Class_Renamed(iWk).strZoku3 = Trim(Teach(tNO).strName)
						End If
					Next iWk
					Dim strMAE1 As String
					' Four spaces are added so Left always gets four characters, and Trim strips
					' any spaces that are left. Example: "AB" becomes "AB    ", then "AB  ", then
					' "AB".
					strMAE1 = Trim(Strings.Left(fsMTrim((strMAE)) & "    ", 4))
					' A short name is rebuilt only if it is empty, holds the placeholder or still
					' equals the old full or short name, so a name the user typed survives. name2
					' is checked only inside this branch.
					If _txtName_1.Text = "" Or _txtName_1.Text = "新規" Or _txtName_1.Text = strMAE Or _txtName_1.Text = strMAE1 Then
						_txtName_1.Text = Trim(Strings.Left(fsMTrim((_txtName_0.Text)) & "    ", 4)) '２人選択A用
						Teach(tNO).strName1 = Trim(_txtName_1.Text) '２人選択A用
						If _txtName_2.Text = "" Or _txtName_2.Text = "新規" Or _txtName_2.Text = StrConv(strMAE, VbStrConv.Narrow) Or _txtName_2.Text = StrConv(strMAE1, VbStrConv.Narrow) Then
							_txtName_2.Text = StrConv(_txtName_1.Text, VbStrConv.Narrow) '２人選択B用
							Teach(tNO).strName2 = Trim(_txtName_2.Text) '２人選択B用
						End If
					End If
				End If
			Case 1 'name1.Text  '２人選択A用
				If Trim(_txtName_1.Text) <> Trim(Teach(tNO).strName1) Then '２人選択A用
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteT(tNO)
					_txtName_1.Text = Trim(_txtName_1.Text) '２人選択A用
					Teach(tNO).strName1 = Trim(_txtName_1.Text) '２人選択A用
				End If
			Case 2 'name2.Text  '２人選択B用
				If Trim(_txtName_2.Text) <> Trim(Teach(tNO).strName2) Then '２人選択B用
					ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
					ItteModosi.ItteCount = ItteModosi.ItteCount + 1
					ItteModosi.sItteT(tNO)
					_txtName_2.Text = Trim(_txtName_2.Text) '２人選択B用
					Teach(tNO).strName2 = Trim(_txtName_2.Text) '２人選択B用
				End If
		End Select
		j = tNO
		If gTeachAFLG = 1 Then
			frmTeachA.frmTeachA_Paint(frmTeachA)
		End If
		' These steps run on every call, even when no field changed.
		UpdateTJAJS()
		System.Windows.Forms.Application.DoEvents()
		Me.BringToFront()

	End Sub

	Private Sub frmTeachS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		OnResize(New System.EventArgs())
		frmTeachS_Paint(Me)
	End Sub

	Private Sub grdNokori_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdNokori.ColumnWidthChanged
		' Column widths are saved only once sFin is true.
		If Not sFin Then Exit Sub
		Call sSaveRegS()
	End Sub

End Class
