Option Strict Off
Option Explicit On
''' <summary>
''' 教室(施設)の詳細: the room's day x period grid. In the lesson view (手直し) each cell shows what
''' stands there in this room: the subject and its teacher, or an elective and its teachers, with
''' the count when more than one lesson shares the cell. The room number lives in lblRoom.
''' </summary>
Friend Class frmRoomS
	Inherits System.Windows.Forms.Form

	Dim rNO As Integer
	Dim fonSZ As Single
	Dim fonSZW As Single

	''' <summary>Room(rNO).iLock packs both view flags as Lockflg * 10 + JyuFLG.</summary>
	Dim Lockflg As Integer
	Dim JyuFLG As Integer

	Dim pX As Single
	Dim pY As Single
	Dim pXX As Single
	Dim pYY As Single

	Dim sFin As Boolean = False

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Switches between the room's own settings and the lessons placed in it, and keeps the choice
	''' in the room's iLock.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		If JyuFLG = 0 Then
			Command2.Text = "設定へ"
			JyuFLG = 1
		Else
			Command2.Text = "手直しへ"
			JyuFLG = 0
		End If
		Room(rNO).iLock = Lockflg * 10 + JyuFLG
		Picture1_Paint(Picture1)
	End Sub

	''' <summary>
	''' A double-click closes the window when its room no longer exists (after the rooms are
	''' renumbered, MainAndSub.ReNumRoom calls this too).
	''' </summary>
	Public Sub Form_DblClick() Handles MyBase.DoubleClick
		rNO = CInt(Val(lblRoom.Text))
		If rNO = 0 Or rNO > gintRoom Then Me.Close()
	End Sub

	Private Sub frmRoomS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		rNO = gintRNO
		If rNO > gintRoom Then rNO = gintRoom
		lblRoom.Text = Str(rNO)

		Lockflg = Int(Room(rNO).iLock / 10)
		JyuFLG = Room(rNO).iLock Mod 10
		' With no lessons there is nothing to place in the grid, so only the settings view is left.
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
			Command2.Enabled = True
		Else
			Command2.Enabled = False
			JyuFLG = 0
		End If
		Me.Size = New System.Drawing.Size(409 / GSngSysFntHRatio, 393 / GSngSysFntHRatio)
		sFin = True
		frmRoomS_Paint(Me)
	End Sub

	''' <summary>
	''' Reloads the window from the room in lblRoom; nothing is drawn for a room that no longer
	''' exists.
	''' </summary>
	Public Sub frmRoomS_Paint(ByVal eventSender As System.Object)
		On Error Resume Next

		rNO = CInt(Val(lblRoom.Text))
		If rNO = 0 Or rNO > gintRoom Then
			Exit Sub
		End If

		Lockflg = Int(Room(rNO).iLock / 10)
		JyuFLG = Room(rNO).iLock Mod 10
		Me.Text = "教室(施設)の詳細（" & Trim(Room(rNO).strName) & ")"
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
			Command2.Enabled = True
		Else
			Command2.Enabled = False
		End If
		If JyuFLG = 1 Then
			Command2.Text = "設定へ"
		Else
			Command2.Text = "手直しへ"
		End If

		Err.Clear()
		Picture1_Paint(Picture1)
		CntMake.PictY_Paint(PicY)
		CntMake.PictJ_Paint(PicJ)
		On Error GoTo 0
	End Sub

	Private Sub frmRoomS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		If sFin = False Then Exit Sub
		If Me.WindowState = FormWindowState.Minimized Or Me.Enabled = False Then Exit Sub
		frmRoomS_Paint(Me)
	End Sub

	Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim i, j, jk, J1 As Integer
		Dim D As Object
		Dim KNM As String
		Dim X, Y As Single
		Dim wX As Single
		Dim wY As Single
		' Cells of 0.9 with gaps of 0.05 on both sides, as in the class window.
		wX = Picture1.ClientSize.Width / ((gintDay + 1) * 0.05! + gintDay * (0.9!))
		wY = Picture1.ClientSize.Height / ((gintHour + 1) * 0.05! + gintHour * (0.9!))
		pX = wX * 0.9! : pXX = wX * 0.95!
		pY = wY * 0.795! : pYY = wY * 0.95!

		' Two lines of text fit in a cell; fonSZW is the step to the second line.
		fonSZ = pY / 2! / 1.333!
		fonSZW = pY / 2!
		Dim g As Graphics
		Call ClsP(Picture1)
		g = Graphics.FromImage(Me.Picture1.Image)

		Picture1.Font = CFontSize(Picture1.Font, fonSZ)
		For jk = 1 To gintDay
			For j = 1 To gintHour
				i = Room(rNO).iOPT.iNM(jk, j)

				' In the lesson view the cell kind of the lesson placed there gives the colour;
				' codes 0 to 3 keep the room's own setting.
				If JyuFLG = 1 Then
					Select Case InRoom2(rNO).DDHH(jk, j).intHOPT(1)
						Case 0, 1, 2, 3
						Case 10
							i = 2
						Case 11, 12, 13
							i = 58
						Case 20
							i = 6
						Case 21, 22, 23
							i = 62
						Case 30
							i = 3
						Case 31, 32, 33
							i = 59
						Case 40
							i = 4
						Case 41, 42, 43
							i = 60
						Case 90
							i = 41
						Case 99
							i = 49
					End Select
				End If

				PRcaMaker(ClsO(i), g, pXX * (jk - 1) + pXX * 0.05!, pYY * (j - 1) + pYY * 0.07!, pX, pY)

				If JyuFLG = 1 Then
					J1 = InRoom(rNO).DDHH(jk, j).intNum(1)
					X = pXX * (jk - 1) + pXX * 0.05!
					Y = pYY * (j - 1) + pYY * 0.07!
					' Elective cells show the elective and, below, its teachers in this room.
					' Others show the subject and, below, the teacher.
					If InRoom2(rNO).DDHH(jk, j).intHOPT(1) > 29 Then
						KNM = Trim(Sentaku(J1).strName)
						If gintSColorFlg = 0 Then
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
						Else
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(J1).lngColor)
						End If
						PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, KNM)
						colorSet.picPrnSentakuT(Picture1, J1, InRoom2(rNO).DDHH(jk, j).intJnum(1), 2, rNO, X, Y + fonSZW, g)
					Else
						KNM = Trim(Lesson(JUGYO(J1).CRLT.intL).strName)
						If gintLColorFlg = 0 Then
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
						Else
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(JUGYO(J1).CRLT.intL).lngColor)
						End If
						PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, KNM)

						KNM = Trim(Teach(JUGYO(J1).CRLT.intT).strName)
						If gintTColorFlg = 0 Then
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
						Else
							Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(J1).CRLT.intT).lngColor)
						End If
						PSTRMaker(X, Y + fonSZW, Picture1.Font, Picture1.ForeColor, g, KNM)
					End If
					Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
					' More than one lesson in the cell: the count at the top right, at 60% size.
					If InRoom(rNO).DDHH(jk, j).intNum(0) > 1 Then
						D = Picture1.Font.SizeInPoints
						X = pXX * (jk) - fonSZW + pXX * 0.05!
						Picture1.Font = NFontSize(Picture1.Font, D * 0.6)
						PSTRMaker(X, Y, Picture1.Font, Picture1.ForeColor, g, Strings.Right("  " & Str(InRoom(rNO).DDHH(jk, j).intNum(0)), 2))
						Picture1.Font = NFontSize(Picture1.Font, D)
					End If
				End If
			Next
		Next
		Picture1.Refresh()
	End Sub
End Class
