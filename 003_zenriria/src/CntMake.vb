' Rebuilds arrays of WinForms controls and paints header labels onto picture boxes. Each Pre*
' method removes and disposes the old array's controls that the form still holds, then calls the
' matching *ARM builder. The builder fills a new array of num+1 elements through a *ARMnew factory
' that takes one counter by reference, so elements get Tag 0, 1, 2 and so on in order. Element 0
' is hidden, and the new controls are not added to any form here. PictY_Paint and PictJ_Paint draw
' column and row labels from the globals gintDay/gstrDay and gintHour/gstrHour.
Option Explicit On

Module CntMake

	Public Delegate Sub PicturePaintHandler()

	''' <summary>
	''' The array must already be allocated, since For Each over Nothing throws; only controls the
	''' form currently contains are removed and disposed.
	''' </summary>
	Public Sub PrePictureBox(ByRef frm As Form, ByRef pBox() As PictureBox, ByVal num As Integer)
		Dim tPBox As PictureBox
		For Each tPBox In pBox
			If frm.Controls.Contains(tPBox) Then
				frm.Controls.Remove(tPBox)
				tPBox.Dispose()
			End If
		Next

		CntMake.PictureBoxARM(pBox, num)
	End Sub

	Public Sub PictureBoxARM(ByRef pBox() As PictureBox, ByVal num As Integer, Optional ByVal MakeImg As Boolean = False)
		Dim i As Integer

		' ReDim gives num+1 slots, indices 0 to num; for example, num = 5 yields six boxes tagged
		' 0 to 5.
		ReDim pBox(num)
		i = 0

		' The lambda ignores its argument; i is captured and passed ByRef, so each PBARMnew call
		' advances it and numbers the elements in the order ConvertAll visits them.
		pBox = Array.ConvertAll(pBox, New Converter(Of PictureBox, PictureBox)(Function(p As PictureBox) As PictureBox
																				   Return CntMake.PBARMnew(i)
																			   End Function))

		' Each bitmap takes the box's size at this moment; later resizing does not resize it.
		If MakeImg Then Array.ForEach(Of PictureBox)(pBox, Sub(pb As PictureBox) pb.Image = New Bitmap(pb.Width, pb.Height))

		' Hiding index 0 leaves indices 1 to num as the visible controls.
		pBox(0).Visible = False
	End Sub

	''' <summary>
	''' The same i becomes the name suffix and the Tag, then is incremented for the caller's next
	''' call.
	''' </summary>
	Public Function PBARMnew(ByRef i As Integer) As PictureBox
		PBARMnew = New PictureBox
		PBARMnew.BorderStyle = BorderStyle.Fixed3D
		PBARMnew.Name = "PictureBox" & i.ToString
		PBARMnew.Tag = i

		i = i + 1
	End Function

	Public Sub PreCheckBox(ByRef frm As Form, ByRef cBox() As CheckBox, ByVal num As Integer)
		Dim tCBox As CheckBox
		For Each tCBox In cBox
			If frm.Controls.Contains(tCBox) Then
				frm.Controls.Remove(tCBox)
				tCBox.Dispose()
			End If
		Next

		CntMake.CheckBoxARM(cBox, num)
	End Sub

	Public Sub CheckBoxARM(ByRef cBox() As CheckBox, ByVal num As Integer)
		Dim i As Integer

		i = 0
		' The num+1 empty slots only set the length for ConvertAll, which takes the place of ReDim
		' in the other builders.
		cBox = Array.ConvertAll(Of CheckBox, CheckBox)(New CheckBox(num) {}, Function(p As CheckBox) As CheckBox
																				 Return CntMake.CBARMnew(i)
																			 End Function)
		cBox(0).Visible = False
	End Sub

	Public Function CBARMnew(ByRef i As Integer) As CheckBox
		CBARMnew = New CheckBox
		CBARMnew.Name = "CheckBox" & i.ToString
		CBARMnew.AutoSize = True
		CBARMnew.Margin = New Padding(0, 0, 0, 0)
		CBARMnew.Tag = i
		CBARMnew.MinimumSize = New Size(5, 14)

		i = i + 1
	End Function

	Public Sub PreRadioButton(ByRef frm As Form, ByRef rBtn() As RadioButton, ByVal num As Integer)
		Dim tRbtn As RadioButton
		For Each tRbtn In rBtn
			If frm.Controls.Contains(tRbtn) Then
				frm.Controls.Remove(tRbtn)
				tRbtn.Dispose()
			End If
		Next

		CntMake.RadioButtonARM(rBtn, num)
	End Sub

	Public Sub RadioButtonARM(ByRef rBtn() As RadioButton, ByVal num As Integer)
		Dim i As Integer
		ReDim rBtn(num)
		i = 0

		rBtn = Array.ConvertAll(Of RadioButton, RadioButton)(rBtn, Function(p As RadioButton) As RadioButton
																	   Return CntMake.RBARMnew(i)
																   End Function)
		rBtn(0).Visible = False
	End Sub

	''' <summary>
	''' The RadioButton and TextBox factories set only Tag, leaving Name and layout at their
	''' defaults.
	''' </summary>
	Public Function RBARMnew(ByRef i As Integer) As RadioButton
		RBARMnew = New RadioButton
		RBARMnew.Tag = i

		i = i + 1
	End Function

	Public Sub PreTextBox(ByRef frm As Form, ByRef tBox() As TextBox, ByVal num As Integer)
		Dim tTBox As TextBox
		For Each tTBox In tBox
			If frm.Controls.Contains(tTBox) Then
				frm.Controls.Remove(tTBox)
				tTBox.Dispose()
			End If
		Next

		CntMake.TextBoxARM(tBox, num)
	End Sub

	Public Sub TextBoxARM(ByRef tBox() As TextBox, ByVal num As Integer)
		Dim i As Integer
		ReDim tBox(num)
		i = 0

		tBox = Array.ConvertAll(Of TextBox, TextBox)(tBox, Function(p As TextBox) As TextBox
															   Return CntMake.TBARMnew(i)
														   End Function)
		tBox(0).Visible = False
	End Sub

	Public Function TBARMnew(ByRef i As Integer) As TextBox
		TBARMnew = New TextBox
		TBARMnew.Tag = i

		i = i + 1
	End Function

	''' <summary>
	''' The image is reset on every call, but labels are drawn only when gintDay is between 1 and
	''' 12.
	''' </summary>
	Public Sub PictY_Paint(ByRef Pict As PictureBox)
		Call FandS.ResetPictureBoxImage(Pict)
		Dim i As Integer
		Dim a As Single
		Dim w As Single
		Dim ymd As Single
		Dim Y As Single
		Dim gr As Graphics = Graphics.FromImage(Pict.Image)
		If gintDay <= 12 And gintDay > 0 Then
			' The label width ymd is capped at height / 1.333 so the font fits vertically, while a
			' keeps the uncapped column step; with width 600, 6 days and height 60, a = 100 and
			' ymd = 45.
			ymd = Pict.Width / gintDay
			a = ymd
			If ymd > Pict.Height / 1.333F Then ymd = Pict.Height / 1.333F
			Pict.Font = FandS.CFontSize(Pict.Font, ymd, True)
			Y = 0
			If gintObiflg > 0 Then
				If gintHour * gintDay > 99 Then
					Pict.Font = FandS.CFontSize(Pict.Font, ymd * 0.6, True)
					Y = 0
				End If
			End If
			For i = 1 To gintDay
				' This centres a ymd-wide label in column i: with a = 100, ymd = 45 and i = 2, w =
				' 100 + 27.5 = 127.5.
				w = a * (i - 1) + (a - ymd) * 0.5

				If gintObiflg <= 0 Then
					' Weekday kanji labels draw one character; any other label draws its first
					' three characters.
					Select Case Left(gstrDay(i), 1)
						Case "月", "火", "水", "木", "金", "土", "日"
							FandS.PSTRMaker(w, Y, Pict.Font, Pict.ForeColor, gr, Left(gstrDay(i), 1))
						Case Else
							FandS.PSTRMaker(w, Y, Pict.Font, Pict.ForeColor, gr, Left(gstrDay(i), 3))
					End Select
				End If
			Next i
		End If
		gr.Dispose()

	End Sub

	''' <summary>
	''' Outside 1 to 16 hours, nothing is reset or drawn.
	''' </summary>
	Public Sub PictJ_Paint(ByRef Pict As PictureBox)
		Dim a As Single
		Dim w As Single
		Dim x As Single
		Dim Y As Single
		Dim i As Integer
		If gintHour > 0 And gintHour < 17 Then
			FandS.ResetPictureBoxImage(Pict)
			Dim gr As Graphics = Graphics.FromImage(Pict.Image)

			' The row height is capped at half the width for 10 or more rows, otherwise at 0.73 of
			' it; with height 400, 8 hours and width 50, a = 49 and Y = 36.5.
			Y = Pict.ClientRectangle.Height / gintHour * 0.98F
			a = Y
			If gintHour > 9 Then
				If Y > Pict.Width * 0.5F Then Y = Pict.Width * 0.5F
			Else
				If Y > Pict.Width * 0.73F Then Y = Pict.Width * 0.73F
			End If
			Pict.Font = FandS.CFontSize(Pict.Font, Y, True)

			For i = 1 To gintHour
				w = a * (i - 1) + (a - Y) * 0.5F
				If Len(gstrHour(i)) > 1 And x > 10 Then
					x = 0
					FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, Left(gstrHour(i), 1))
					If gintObiflg <= 0 Then
						FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, Mid(gstrHour(i), 2, 1))
					Else
						FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, Trim(Str(i)))
					End If

				Else
					x = 0
					If gintObiflg <= 0 Then
						' Rows above 9 draw the whole label; rows 1 to 9 draw one character,
						' shifted right by the font's point size when there are more than 9 rows.
						If i > 9 Then
							FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, gstrHour(i).ToString)
						Else
							If gintHour > 9 Then x = Pict.Font.SizeInPoints
							FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, Left(gstrHour(i), 1))
						End If
					Else
						' When gintObiflg is above zero, the row number replaces the label text.
						FandS.PSTRMaker(x, w, Pict.Font, Pict.ForeColor, gr, Trim(Str(i)))
					End If
				End If
			Next i
			gr.Dispose()
		End If
	End Sub

End Module
