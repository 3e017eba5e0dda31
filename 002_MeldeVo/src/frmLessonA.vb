' Shows each lesson as its own picture-box tile in a grid of XX columns by yy rows, one page of
' Pcount tiles at a time starting at lesson CurPoint. Each tile holds either a day-by-hour grid of
' symbols or a text summary of room, attribute and hour count. Load sizes the form from the saved
' sizes and then calls frmLessonA_Paint. That method recomputes the grid, font and cell sizes,
' places the visible tiles and draws each one through Picture1_Paint. The buttons change the page
' or the tile size, the check boxes change global flags and repaint everything, and closing the
' form saves the sizes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmLessonA
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Number of tile columns that fit across the form; yy is the number of rows, and Pcount is XX
	''' * yy, the number of tiles on one page.
	''' </summary>
	Dim XX As Integer
	Dim Pcount As Integer
	Dim yy As Integer
	''' <summary>
	''' 1-based index of the first lesson shown on the current page.
	''' </summary>
	Dim CurPoint As Integer
	Dim modeFLG As Integer
	Dim updateFLG As Integer
	Dim popupMODE As Integer
	Dim fonSZ As Single
	Dim fonSZW As Single
	Dim pX As Single
	Dim pY As Single
	Dim pXX As Single
	Dim pYY As Single
	Dim busy As Integer

	Public Picture1() As System.Windows.Forms.PictureBox
	''' <summary>
	''' False during Load and Paint, so the check-box handlers ignore the CheckState values these
	''' methods set themselves.
	''' </summary>
	Private sFin As Boolean = False

	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		If sFin = False Then
			Exit Sub
		End If

		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			MojFLGL = 1
		Else
			MojFLGL = 0
		End If
		Call MainAndSub.sfrmPaintALL()

	End Sub

	''' <summary>
	''' The button's Tag selects the action: 0 next page, 1 previous page, 2 larger tiles, 3 smaller
	''' tiles.
	''' </summary>
	Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_0.Click, _Command3_1.Click, _Command3_2.Click, _Command3_3.Click
		Dim tmpPicture As Object
		Dim Index As Integer = eventSender.Tag

		On Error Resume Next
		Select Case Index
			Case 0
				' A page is turned only if lessons remain; with 10 lessons, Pcount 4 and CurPoint
				' 9, 13 > 10, so nothing happens.
				If CurPoint + Pcount <= gintLesson Then
					If gintLesson > 0 And gintLesson > Pcount Then
						For Each tmpPicture In Picture1
						Next tmpPicture
					End If
					CurPoint = CurPoint + Pcount
					frmLessonA_Paint(Me)
				End If
			Case 1

				If CurPoint > 1 Then
					If gintLesson > 0 And gintLesson > Pcount Then
						For Each tmpPicture In Picture1
						Next tmpPicture
					End If
					CurPoint = CurPoint - Pcount
					' Going back from a short first page could make CurPoint 0 or negative, so it
					' is clamped to 1.
					If CurPoint < 1 Then
						CurPoint = 1
					End If
					frmLessonA_Paint(Me)
				End If
			Case 3

				If fonSZ > 2 Then
					If gintLesson > 0 And gintLesson > Pcount Then
						For Each tmpPicture In Picture1
						Next tmpPicture
					End If
					fonSZ = fonSZ - 1
					' Each day column is 20 * fonSZ wide, and the height has one extra header row;
					' with gintDay 5 and fonSZ 6, ViewXpL becomes 600. Paint later derives fonSZ
					' back from these values.
					ViewXpL = gintDay * 20 * fonSZ
					ViewYpL = gintHour * 20 * fonSZ + 20 * fonSZ
					frmLessonA_Paint(Me)
				End If
			Case 2

				' Enlarging by 2 is allowed only while ViewXpL + gintDay * 40 stays under 15 times
				' the MDI width.
				If ViewXpL + gintDay * 40 < 15 * mdi2010.Width Then
					If gintLesson > 0 And gintLesson > Pcount Then
						For Each tmpPicture In Picture1
						Next tmpPicture
					End If
					fonSZ = fonSZ + 2
					ViewXpL = gintDay * 20 * fonSZ
					ViewYpL = gintHour * 20 * fonSZ + 20 * fonSZ
					frmLessonA_Paint(Me)
				End If
		End Select
	End Sub


	''' <summary>
	''' If colouring is switched on and no lesson has a colour yet, the user may choose automatic
	''' colours. Each distinct trimmed strZoku2 gets the next glngColorTBL slot from 1 upward, and
	''' all new attributes after slot 32 share slot 32. Lessons without an attribute then get
	''' further slots, wrapping from 32 back to 1. A new slot is taken each time a name's first
	''' character differs from the previous uncoloured lesson's, so names with the same first
	''' character that are not next to each other get different slots.
	''' </summary>
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
		Dim ColorBgn As Integer
		Dim i As Integer
		Dim j As Integer
		Dim d As Integer
		Dim Zokusei2 As String
		If sFin = False Then
			Exit Sub
		End If

		If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
			gintLColorFlg = 1
			If gintLesson > 0 Then
				ColorBgn = 0
				For i = 1 To gintLesson
					If Lesson(i).lngColor <> 0 Then
						ColorBgn = 1
						Exit For
					End If
				Next i
				If ColorBgn = 0 Then
					If VB.MsgBox("科目のカラーを自動設定しますか", MsgBoxStyle.YesNo, "カラーの使用") = MsgBoxResult.Yes Then
						d = 0
						For j = 0 To 32
							gstrColor(j) = ""
						Next j
						For i = 1 To gintLesson
							Lesson(i).lngColor = 0
							If Trim(Lesson(i).strZoku2) <> "" Then
								For j = 0 To d
									If Trim(Lesson(i).strZoku2) = gstrColor(j) Then
										Lesson(i).lngColor = glngColorTBL(j)
										Exit For
									End If
								Next j
								If Lesson(i).lngColor = 0 Then
									If d < 32 Then
										d = d + 1
									End If
									gstrColor(d) = Trim(Lesson(i).strZoku2)
									Lesson(i).lngColor = glngColorTBL(d)
								End If
							End If
						Next i
						Zokusei2 = ""
						j = d
						For i = 1 To gintLesson
							If Lesson(i).lngColor = 0 Then
								If VB.Left(Lesson(i).strName, 1) <> Zokusei2 Then
									Zokusei2 = VB.Left(Lesson(i).strName, 1)
									j = j + 1
									If j > 32 Then
										j = 1
									End If
								End If
								Lesson(i).lngColor = glngColorTBL(j)
							End If
						Next i
					End If
				End If
			End If
		Else
			gintLColorFlg = 0
		End If
		Call MainAndSub.sfrmPaintALL()
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Me.Close()
	End Sub

	Private Sub frmLessonA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim j As Integer
		Dim errCnt As Integer


		' The form stays disabled until the first layout is done; setting the check boxes below
		' does nothing because sFin is still False.
		Me.Enabled = False
		gLessonAFLG = 1
		errCnt = 0
		modeFLG = 0
		updateFLG = 0
		popupMODE = 0
		CurPoint = 1
		Check1.CheckState = MojFLGL

		Check2.CheckState = gintLColorFlg


		On Error GoTo ErrorHand
		CntMake.PictureBoxARM(Picture1, gintLesson, False)

		' A saved size of zero, or one below the minimum, falls back to a default. Otherwise the
		' size saved at closing as 15 * Width is restored by dividing by 15 (15/225).
		If ViewXFL = 0 Or ViewXFL < 7200 / GSngSysFntHRatio Or ViewYFL < 4068 / GSngSysFntHRatio Then
			Me.Width = 480 / GSngSysFntHRatio
			Me.Height = 271.2 / GSngSysFntHRatio
		Else
			Me.Width = 15 / 225 * ViewXFL
			Me.Height = 15 / 225 * ViewYFL
		End If

		If ViewXpL = 0 Then
			ViewXpL = gintDay * 130
			ViewYpL = gintHour * 130 + 130
		End If

		' Columns = floor(usable width / (tile width * 1.05)), leaving a 5% gap. For example,
		' (9000 - 60) / (650 * 1.05) = 13.1 gives 13.
		XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpL * 1.05))
		yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpL * 1.05))
		If XX = 0 Then
			XX = 1
		End If
		If yy = 0 Then
			yy = 1
		End If
		Pcount = XX * yy

		frmLessonA_Paint(Me)

		sFin = True
		Me.Enabled = True

		Exit Sub

ErrorHand:
		' Error 7 retries the failing statement; after 6 retries the next such error closes the
		' form. Any other error shows its number and moves on to the next statement.
		Select Case Err.Number
			Case 7
				If errCnt > 5 Then
					MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
					Err.Clear()
					Me.Close()

					Exit Sub
				End If
				errCnt = errCnt + 1
				Err.Clear()
				Resume

		End Select
		MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
		Err.Clear()
		Resume Next
	End Sub
	''' <summary>
	''' Recomputes the layout from the current form size on every call. If not even one tile fits in
	''' a direction, the form is enlarged to hold one tile.
	''' </summary>
	Public Sub frmLessonA_Paint(ByVal eventSender As System.Object)
		Dim i As Integer
		Dim s As Integer
		Dim j As Integer
		Dim DB As Short
		Dim pXs As Single
		Dim pYs As Single

		Dim g As System.Drawing.Graphics

		If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
			Exit Sub
		End If
		sFin = False

		Check2.CheckState = gintLColorFlg

		If gintDAME = 0 Then
			gintDAME = 2
		End If

		XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpL * 1.05))
		yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpL * 1.05))

		If XX = 0 Then
			Me.Width = 15 / 225 * (ViewXpL * 1.05)
			XX = 1
		End If
		If yy = 0 Then
			Me.Height = 15 / 225 * (ViewYpL * 1.05 + 1120)
			yy = 1
		End If


		Pcount = XX * yy

		' The font size is the smaller of the two fits, per day across and per hour down. With
		' ViewXpL 650 and gintDay 5 this gives 6.5; with ViewYpL 910 and gintHour 6 it gives 7.58,
		' so fonSZ is 6.5.
		fonSZ = ViewXpL / 20 / gintDay
		If fonSZ > ViewYpL / 20 / gintHour Then
			fonSZ = ViewYpL / 20 / gintHour
		End If
		fonSZW = fonSZ * 1.3
		' pXX and pYY are the pitch of one grid cell after an 80-unit margin, and pX and pY are
		' 80% of that pitch. The height also leaves out the title row fonSZW, and the 15 and 17
		' divisors scale the result to the drawing size.
		pX = (ViewXpL - 80) / gintDay * 0.8 / 15
		pXX = (ViewXpL - 80) / gintDay / 15
		pY = (ViewYpL - fonSZW - 80) / gintHour * 0.8 / 17
		pYY = (ViewYpL - fonSZW - 80) / gintHour / 17

		If Pcount > 1 Then
			' Snaps CurPoint to the start of its page after the page size has changed; CurPoint 7
			' with Pcount 4 gives Int(6/4) * 4 + 1 = 5.
			CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
		End If
		If CurPoint > gintLesson Then
			CurPoint = 1
		End If

		If gintLesson >= 0 Then
			' Picture1 is used from index 1 to gintLesson, so the array is rebuilt whenever its
			' length no longer matches the lesson count.
			If Picture1.Length - 1 <> gintLesson Then
				Call CntMake.PrePictureBox(Me, Picture1, gintLesson)
			End If
		End If

		On Error GoTo ErrorHand

		Me.SuspendLayout()
		If gintLesson > 0 Then
			For i = 1 To gintLesson
				If i >= CurPoint And i < CurPoint + Pcount Then
					Picture1(i).Width = 15 / 225 * ViewXpL
					Picture1(i).Height = 15 / 225 * ViewYpL
					' Column = (i - 1) Mod XX and row = ((i - 1) Mod Pcount) \ XX. This is correct
					' because each page starts at a multiple of Pcount plus 1, and Pcount is a
					' multiple of XX.
					Picture1(i).Left = 15 / 225 * (((i - 1) Mod XX) * ViewXpL * 1.05 + 10)
					Picture1(i).Top = 15 / 225 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpL * 1.05 + 780 / GSngSysFntHRatio)
					Picture1(i).Visible = True

					Picture1_Paint(Picture1(i))

					' Removing the handler before adding it keeps one subscription per tile,
					' however often Paint runs.
					RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
					AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
				Else

					Picture1(i).Visible = False
					Me.Controls.Remove(Picture1(i))
				End If
			Next i
		End If
		Me.Controls.AddRange(Picture1)
		Me.ResumeLayout(True)

		' gintDAME is 2 for the length of this call only when it was 0 on entry.
		If gintDAME = 2 Then
			gintDAME = 0
		End If

		sFin = True
		Exit Sub
ErrorHand:
		' Error 340 retries the same statement; any other error skips to the next one.
		If Err.Number = 340 Then
			Err.Clear()
			Resume
		End If

		Err.Clear()
		Resume Next
	End Sub


	Private Sub frmLessonA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		If sFin = False Then
			Exit Sub
		End If

		frmLessonA_Paint(Me)

	End Sub
	Private Sub frmLessonA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim obj As Object
		On Error Resume Next

		' Restoring the normal state first means the saved size is that of the normal window, not
		' of the maximized or minimized form.
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal

		On Error Resume Next

		For Each obj In mdi2010.MdiChildren
			If "frmLessonS" = obj.Name Then
				obj.Close()
				System.Windows.Forms.Application.DoEvents()
			End If
		Next obj

		Err.Clear()

		' The sizes are saved multiplied by 15, matching the 15/225 factor that Load uses to
		' restore them.
		ViewXFL = 15 * Me.Width
		ViewYFL = 15 * Me.Height
		SaveSetting(gconstRegName, "SIZE", "ViewXpL", ViewXpL)
		SaveSetting(gconstRegName, "SIZE", "ViewYpL", ViewYpL)
		SaveSetting(gconstRegName, "SIZE", "ViewXFL", ViewXFL)
		SaveSetting(gconstRegName, "SIZE", "ViewYFL", ViewYFL)


		gLessonAFLG = 0


	End Sub


	''' <summary>
	''' The static chk flag blocks a second double-click while one is still being handled. The
	''' tile's Tag holds the lesson index.
	''' </summary>
	Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static chk As Boolean
		Dim Index As Integer
		Dim obj As Object
		Dim tmpForm As frmLessonS

		If IsNumeric(eventSender.Tag) = False Then
			GoTo NextAction
		End If

		Index = eventSender.Tag

		If chk = True Then
			GoTo NextAction
		End If

		chk = True

		Err.Clear()

		' gintLNO is set before either branch, whether an open frmLessonS is reused or a new one
		' is created.
		gintLNO = Index
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal

		For Each obj In mdi2010.MdiChildren

			If "frmLessonS" = obj.Name Then

				' An open frmLessonS whose lblLesson shows this index is brought to the front
				' instead of opening a second one.
				If Val(obj.lblLesson.Text) = Index Then
					obj.Show()

					obj.WindowState = 0
					obj.BringToFront()
					chk = False
					Exit Sub
				End If

			End If

		Next obj

		tmpForm = New frmLessonS
		tmpForm.Show()
		tmpForm.BringToFront()
		chk = False
NextAction:
		Exit Sub

	End Sub
	''' <summary>
	''' Clears the tile and draws on its Image. When MojFLGL is 0 it draws a gintDay by gintHour
	''' grid of ClsO symbols; otherwise it draws text lines placed at multiples of fonSZ.
	''' </summary>
	Public Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer
		If IsNumeric(eventSender.Tag) = False Then
			GoTo NextAction
		End If
		Index = eventSender.Tag


		Dim i As Integer
		Dim s As Integer
		Dim j As Integer
		Dim Ct As Single
		Dim PageFLG As Integer
		Dim jx As Integer
		Dim g As System.Drawing.Graphics

		Dim tmp As Single
		tmp = 2

		If Index > gintLesson Then
			GoTo NextAction
		End If


		On Error Resume Next
		If Picture1(Index).Visible = False Or fonSZ = 0 Then
			GoTo NextAction
		End If


		FandS.ClsP(Picture1(Index))
		g = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
		g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


		If gintLColorFlg > 0 Then

			Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Index).lngColor)

		Else
			Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)

		End If

		Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ)

		FandS.PSTRMaker(1, 0, Picture1(Index).Font, Picture1(Index).ForeColor, g, Trim(Lesson(Index).strName))
		If MojFLGL = 0 Then
			For i = 1 To gintDay
				For j = 1 To gintHour

					' The symbol index starts from iOPT.iNM, with 90 and 99 remapped. A non-zero
					' intHOPT(1) code from InLesson2 then overrides it, while codes 0 to 3 leave
					' it unchanged.
					s = Lesson(Index).iOPT.iNM(i, j)
					Select Case s
						Case 90
							s = 41
						Case 99
							s = 49

					End Select
					Select Case InLesson2(Index).DDHH(i, j).intHOPT(1)
						Case 0, 1, 2, 3
						Case 10
							s = 2
						Case 11, 12, 13
							s = 58
						Case 20
							s = 6
						Case 21, 22, 23
							s = 62
						Case 30
							s = 3
						Case 31, 32, 33
							s = 59
						Case 40
							s = 4
						Case 41, 42, 43
							s = 60
						Case 90
							s = 33
						Case 99
							s = 49

					End Select

					' Day i sets the x position and hour j the y position, shifted right by 15% of
					' a cell and down by the title height fonSZW.
					FandS.PRcaMaker(ClsO(s), g, pXX * (i - 1) + pXX * 0.15, pYY * (j - 1) + fonSZW, pX, pY)
				Next j
			Next i
		Else
			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ / 2)

			FandS.PSTRMaker(1, fonSZ * 1.66, Picture1(Index).Font, Picture1(Index).ForeColor, g, "使用教室：")
			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ)
			' A room number of 0, or one above gintRoom, is shown as the ordinary classroom
			' (普通教室), and intRoom is also reset to 0 in the lesson data.
			If Lesson(Index).intRoom = 0 Or Lesson(Index).intRoom > gintRoom Then
				FandS.PSTRMaker(fonSZ * 0.66, fonSZ * 2.53, Picture1(Index).Font, Picture1(Index).ForeColor, g, "普通教室")
				Lesson(Index).intRoom = 0
			Else
				If gintRColorFlg > 0 Then
					Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Lesson(Index).intRoom).lngColor)
				Else
					Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
				End If
				FandS.PSTRMaker(fonSZ * 0.66, fonSZ * 2.53, Picture1(Index).Font, Picture1(Index).ForeColor, g, Trim(Room(Lesson(Index).intRoom).strName))
			End If
			FandS.PSTRMaker(1, fonSZ * 4, Picture1(Index).Font, Picture1(Index).ForeColor, g, Trim(Lesson(Index).strZoku2))

			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ / 2)
			If Lesson(Index).intNOCount = 1 Then
				FandS.PSTRMaker(1, fonSZ * 5.86, Picture1(Index).Font, Picture1(Index).ForeColor, g, "授業にカウントしない")
			End If
			If Lesson(Index).int2PerDay = 1 Then
				FandS.PSTRMaker(1, fonSZ * 6.53, Picture1(Index).Font, Picture1(Index).ForeColor, g, "１日に２時限まで配置")
			End If
			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ)
			If gintLColorFlg > 0 Then
				Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Index).lngColor)
			Else
				Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
			End If

			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ / 2)
			FandS.PSTRMaker(1, fonSZ * 8.13, Picture1(Index).Font, Picture1(Index).ForeColor, g, "授業時数：")
			Picture1(Index).Font = FandS.CFontSize(Picture1(Index).Font, fonSZ)
			jx = fLJcheck(Index, s, i, j)
			' The sign of fLJcheck's result picks the colour of the hour-count text; zero keeps
			' the colour already set.
			If jx > 0 Then
				Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
			ElseIf jx < 0 Then
				Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(16711680)
			End If

			FandS.PSTRMaker(fonSZ * 3, fonSZ * 7.66, Picture1(Index).Font, Picture1(Index).ForeColor, g, Str(j) & " H")

			Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)

		End If
		' Only the Graphics object made here is disposed, not the tile's Image.
		g.Dispose()

NextAction:
	End Sub

	''' <summary>
	''' Repaints once the form is first shown, after Load's own layout.
	''' </summary>
	Private Sub frmLessonA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		Call frmLessonA_Paint(Me)
	End Sub
End Class
