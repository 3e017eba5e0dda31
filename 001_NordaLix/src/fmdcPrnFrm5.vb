Option Strict Off
Option Explicit On
''' <summary>
''' The room page of the print, CSV and HTML outputs (教室時間割 10, 教室一覧 11, 教室名 33,
''' 授業振替分(教室) 56, HTML 20): the rooms are ticked and numbered in print order, which goes to
''' Room().intPRTJun and WKintPrnOptRoom before CDLinsatu writes them.
''' </summary>
Friend Class fmdcPrnFrm5
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 prints, 5 applies and returns to the settings; 2 (キャンセル, Esc or the close box) only
	''' returns to the settings.
	''' </summary>
	Dim closetype As Integer = 2

	Dim WidthMax As Integer
	Dim PageNow As Integer
	Dim PageLow As Integer
	Dim PageMax As Integer
	Dim PagePer As Integer

	Public chkSenPrn5() As System.Windows.Forms.CheckBox
	Public comSenPrn5() As System.Windows.Forms.Button
	Public txtSenPrin() As System.Windows.Forms.TextBox

	''' <summary>
	''' Moves room iTD to the number typed in its box; the ticked rooms in between shift by one so
	''' the order stays a run 1..gintPrnTjunMax without gaps.
	''' </summary>
	Private Sub gintPrnOptRoomR(ByVal iTD As Integer)
		Dim i As Integer
		Dim lngMIN As Integer
		Dim lngMAX As Integer

		If gintPrnOptRoom(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			lngMIN = CInt(Val(txtSenPrin(iTD).Text))
			lngMAX = gintPrnOptRoom(iTD).iJUN
			For i = 1 To gintRoom
				If gintPrnOptRoom(i).FLG = 1 Then
					If gintPrnOptRoom(i).iJUN >= lngMIN And gintPrnOptRoom(i).iJUN < lngMAX Then
						gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN + 1
						txtSenPrin(i).Text = Trim(Str(gintPrnOptRoom(i).iJUN))
					End If
				End If
			Next
			gintPrnOptRoom(iTD).iJUN = lngMIN
		ElseIf gintPrnOptRoom(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
			lngMIN = gintPrnOptRoom(iTD).iJUN
			lngMAX = CInt(Val(txtSenPrin(iTD).Text))
			For i = 1 To gintRoom
				If gintPrnOptRoom(i).FLG = 1 Then
					If gintPrnOptRoom(i).iJUN > lngMIN And gintPrnOptRoom(i).iJUN <= lngMAX Then
						gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN - 1
						txtSenPrin(i).Text = Trim(Str(gintPrnOptRoom(i).iJUN))
					End If
				End If
			Next
			gintPrnOptRoom(iTD).iJUN = lngMAX
		End If
	End Sub

	''' <summary>
	''' Takes room iTD out of the print order and closes the gap behind it.
	''' </summary>
	Private Sub gintPrnOptRoomD(ByVal iTD As Integer)
		Dim i As Integer
		Dim lngMIN As Integer
		Dim lngMAX As Integer

		lngMIN = gintPrnOptRoom(iTD).iJUN
		gintPrnOptRoom(iTD).iJUN = 0
		gintPrnOptRoom(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		lngMAX = 0
		For i = 1 To gintRoom
			If lngMIN > 0 And lngMIN <= gintPrnOptRoom(i).iJUN Then
				If gintPrnOptRoom(i).iJUN > 0 Then
					gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN - 1
					txtSenPrin(i).Text = Trim(Str(gintPrnOptRoom(i).iJUN))
				End If
			End If
			If gintPrnOptRoom(i).iJUN > lngMAX Then lngMAX = gintPrnOptRoom(i).iJUN
		Next
		gintPrnTjunMax = lngMAX
	End Sub

	Private Sub chkSenPrn5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static wfMSGflg As Integer
		Dim ii As Integer
		ii = eventSender.Tag
		If chkSenPrn5(ii).CheckState = 1 Then
			gintPrnOptRoom(ii).FLG = 1
			If gintPrnOptRoom(ii).iJUN > 0 Then
				txtSenPrin(ii).Text = Trim(Str(gintPrnOptRoom(ii).iJUN))
			Else
				If gintPrnTjunMax >= gintRoom Then
					If wfMSGflg = 0 Then
						MsgBox("印刷の番号指定に欠番があります。一度[全解除]をおこなってから指定してください。", MsgBoxStyle.Exclamation, "印刷順のエラー")
						wfMSGflg = 1
					End If
				Else
					wfMSGflg = 0
					gintPrnTjunMax = gintPrnTjunMax + 1
					gintPrnOptRoom(ii).iJUN = gintPrnTjunMax
					txtSenPrin(ii).Text = Trim(Str(gintPrnOptRoom(ii).iJUN))
				End If
			End If
		Else
			Call gintPrnOptRoomD(ii)
		End If
	End Sub

	Private Sub comSenPrn5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn5_0.Click, _comSenPrn5_1.Click, _comSenPrn5_2.Click, _comSenPrn5_3.Click, _comSenPrn5_4.Click, _comSenPrn5_6.Click
		Dim i As Integer
		Dim j As Integer

		Select Case CInt(eventSender.Tag)
			Case 0, 6
				For j = 1 To gintRoom
					If chkSenPrn5(j).CheckState = 1 Then i = 1
				Next
				If i = 0 Then
					MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", , "印刷対象を選択してください")
					Exit Sub
				End If
				If CInt(eventSender.Tag) = 0 Then closetype = 1 Else closetype = 5
				Me.Close()
			Case 1
				closetype = 2
				Me.Close()
			Case 2 '全選択
				For j = 1 To gintRoom
					If chkSenPrn5(j).Enabled Then
						chkSenPrn5(j).CheckState = 1
						gintPrnOptRoom(j).FLG = 1
					End If
				Next
			Case 3 '全解除
				For j = 1 To gintRoom
					chkSenPrn5(j).CheckState = 0
					gintPrnOptRoom(j).FLG = 0
				Next
			Case 4
				For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If j > gintRoom Then Exit For
					chkSenPrn5(j).Visible = False
					txtSenPrin(j).Visible = False
				Next
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If j > gintRoom Then Exit For
					chkSenPrn5(j).Visible = True
					txtSenPrin(j).Visible = True
				Next
		End Select
	End Sub

	Private Sub fmdcPrnFrm5_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim j As Integer
		Dim work2 As Integer

		ReDim chkSenPrn5(-1)
		ReDim txtSenPrin(-1)
		comSenPrn5 = New System.Windows.Forms.Button() {_comSenPrn5_0, _comSenPrn5_1, _comSenPrn5_2, _comSenPrn5_3, _comSenPrn5_4, Nothing, _comSenPrn5_6}
		Call CntMake.CheckBoxARM(chkSenPrn5, gintRoom)
		chkSenPrn5(0) = _chkSenPrn5_0
		Call CntMake.TextBoxARM(txtSenPrin, gintRoom)
		txtSenPrin(0) = _txtSenPrin_0
		closetype = 2
		gintPrnTjunMax = 0
		Call TprnTBLSet(gintPrnOptRoom, WKintPrnOptRoom, gintRoom, 2)

		Me.Text = gstrPrnCapName
		comSenPrn5(0).Text = gstrComCapName

		On Error Resume Next
		' Sizes are worked in twips, 15 per pixel, with 10 rooms to a 1700-twip column.
		Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		If gintRoom > 10 Then
			Me.Width = CInt(1 / 15 * ((Int(gintRoom / 10) + 1) * 1600 + 1800) / GSngSysFntHRatio)
			Me.Height = CInt(4100 / 15 / GSngSysFntHRatio)
		Else
			Me.Width = CInt(6660 / 15 / GSngSysFntHRatio)
			Me.Height = CInt(3900 / 15 / GSngSysFntHRatio)
		End If
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(1 / 15 * ((Int((WidthMax - 600) / 1600) * 1600) + 1800 + 800) / GSngSysFntHRatio)
			Me.Top = 0
			Me.Left = 0
		End If
		If 15 * Me.Width < 6660 / GSngSysFntHRatio Then
			Me.Width = CInt(6660 / 15 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width

		PageLow = Int((WidthMax - 600) * GSngSysFntHRatio / 1700) + 1
		PagePer = PageLow * 10
		PageMax = Int((gintRoom - 1) / PagePer) + 1
		PageNow = 1
		comSenPrn5(4).Visible = PageMax > 1
		comSenPrn5(4).Enabled = PageMax > 1
		If PageMax > 1 Then comSenPrn5(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn5(4).Width))

		' The handlers are joined before the boxes get their saved state, so ticking a saved room
		' runs chkSenPrn5_CheckStateChanged and hands out its number.
		ControlCheckStateChanged(chkSenPrn5, AddressOf chkSenPrn5_CheckStateChanged)
		ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
		ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
		ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
		For j = 1 To gintRoom
			If gintRColorFlg = 0 Then
				chkSenPrn5(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn5(j).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(j).lngColor)
			End If
			chkSenPrn5(j).Top = CInt(1 / 15 * (((((j - 1) Mod PagePer) Mod 10) + 1) * 250 + 500) / GSngSysFntHRatio)
			chkSenPrn5(j).Left = CInt(1 / 15 * ((Int(((j - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / GSngSysFntHRatio)
			chkSenPrn5(j).Text = Trim(Room(j).strName)
			chkSenPrn5(j).Visible = (Int((j - 1) / PagePer) + 1) = PageNow
			chkSenPrn5(j).TabIndex = j
			chkSenPrn5(j).Height = 15
			chkSenPrn5(j).Width = chkSenPrn5(0).Width
			If Len(Trim(Room(j).strName)) >= 6 Then
				chkSenPrn5(j).Font = NFontSize(chkSenPrn5(j).Font, chkSenPrn5(j).Font.SizeInPoints - 2)
				If Len(Trim(Room(j).strName)) >= 9 Then chkSenPrn5(j).Font = NFontSize(chkSenPrn5(j).Font, chkSenPrn5(j).Font.SizeInPoints - 1.5)
			End If
			txtSenPrin(j).Top = chkSenPrn5(j).Top
			txtSenPrin(j).Left = CInt(1 / 15 * ((Int(((j - 1) Mod PagePer) / 10) + 1) * 1700 - 1400) / GSngSysFntHRatio)
			txtSenPrin(j).Visible = chkSenPrn5(j).Visible
			txtSenPrin(j).TabIndex = j
			txtSenPrin(j).Height = 13
			txtSenPrin(j).Width = txtSenPrin(0).Width
			If (gintPrnOptRoom(j).iJUN > 0) And (gintPrnOptRoom(j).iJUN <= gintRoom) Then
				txtSenPrin(j).Text = Trim(Str(gintPrnOptRoom(j).iJUN))
				gintPrnOptRoom(j).FLG = 1
			Else
				gintPrnOptRoom(j).iJUN = 0
				gintPrnOptRoom(j).FLG = 0
				txtSenPrin(j).Text = ""
			End If
			chkSenPrn5(j).CheckState = gintPrnOptRoom(j).FLG
			' For 授業振替分(教室) only the rooms whose timetable differs from the one kept before
			' the changes (HnRoom) can be printed.
			If gintPrnBANGO = 56 AndAlso fintCMPInHn(InRoom(j), HnRoom(j), InRoom2(j), HnRoom2(j)) = 0 Then
				chkSenPrn5(j).CheckState = 0
				txtSenPrin(j).Enabled = False
				chkSenPrn5(j).Enabled = False
			Else
				work2 = 1
			End If
		Next
		If work2 = 0 Then
			If gintRoom > 0 Then
				MsgBox("印刷対象になる授業を変更された教室がありません。振り替えの作業を行ったあとで印刷を行ってください。", vbExclamation, "印刷対象がありません")
			Else
				MsgBox("教室が登録されていません。", vbExclamation, "印刷対象がありません")
			End If
		ElseIf MESfmdcPrnFrm5 = 0 Then
			gstrGuideMES(1) = "チェックを付けて教室を指定します。チェックした順番になります。" & vbCrLf & vbCrLf & "番号を変更して順番を変えることもできます。「全解除」や「全選択」などまとめての処理も可能です。"
			gintGuideFLG = 1
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfmdcPrnFrm5 = 1
		End If

		Me.Controls.AddRange(chkSenPrn5)
		Me.Controls.AddRange(txtSenPrin)
	End Sub

	Private Sub fmdcPrnFrm5_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim i, j As Integer

		On Error Resume Next
		If closetype = 2 Then
			Call sPrnSetteiBack()
			Exit Sub
		End If
		For i = 1 To gintRoom
			If chkSenPrn5(i).CheckState = 1 Then
				gintPrnOptRoom(i).FLG = 1
			Else
				gintPrnOptRoom(i).FLG = 0
			End If
			Room(i).intPRTJun = gintPrnOptRoom(i).iJUN
		Next
		' Slot i holds the room printed i-th, with its index in iNum; slot 0's iNum is the count.
		ReDim WKintPrnOptRoom(gintRoom + 1)
		For i = 1 To gintPrnTjunMax
			For j = 1 To gintRoom
				If gintPrnOptRoom(j).iJUN = i Then
					WKintPrnOptRoom(i) = gintPrnOptRoom(j).Clones
					WKintPrnOptRoom(i).iNum = j
					Exit For
				End If
			Next
		Next
		WKintPrnOptRoom(0).iNum = gintPrnTjunMax

		Me.Visible = False
		If closetype = 1 Then
			Call CDLinsatu()
		Else
			Call sPrnSetteiBack()
		End If
	End Sub

	''' <summary>
	''' Back to the settings window that opened this page: the HTML one when the button reads
	''' "HTMLへ", else the print or the CSV one after gintFileflg.
	''' </summary>
	Private Sub sPrnSetteiBack()
		If comSenPrn5(0).Text = "HTMLへ" Then
			fmdcPrnSettei2.Show()
		ElseIf gintFileflg = 0 Then
			fmdcPrnSettei.Show()
			If closetype = 5 Then
				Application.DoEvents()
				fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei.PicPreview)
			End If
		Else
			fmdcPrnSettei1.Show()
			If closetype = 5 Then
				Application.DoEvents()
				fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())
			End If
		End If
	End Sub

	Private enterRunning As Boolean
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		If enterRunning = True Then Return
		enterRunning = True
		' An empty box ticks its room, so the room gets the next free number.
		If txtSenPrin(Index).Text = "" Then chkSenPrn5(Index).CheckState = 1
		' Enter and Esc go to the box while it has the focus; txtSenPrin_Leave gives them back.
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing
		Call Text_Sel(txtSenPrin(Index))
		enterRunning = False
	End Sub

	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Inadd As Integer = eventSender.Tag
		If KeyAscii = 13 Then
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Inadd), New System.EventArgs())
			comSenPrn5(0).Focus()
		ElseIf KeyAscii = 27 Then
			' Esc puts the stored number back before it is committed.
			txtSenPrin(Inadd).Text = Trim(Str(gintPrnOptRoom(Inadd).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Inadd), New System.EventArgs())
			comSenPrn5(0).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private leaveRunning As Boolean
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		If leaveRunning = True Then Return
		leaveRunning = True
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow)
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn5(Index).CheckState = 0
		Else
			' A number past the last one in use becomes the last one.
			If Val(txtSenPrin(Index).Text) > gintPrnTjunMax Then
				txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
			ElseIf Val(txtSenPrin(Index).Text) < 1 Then
				txtSenPrin(Index).Text = Trim(Str(gintPrnOptRoom(Index).iJUN))
			End If
			Call gintPrnOptRoomR(Index)
		End If
		Me.AcceptButton = comSenPrn5(0)
		Me.CancelButton = comSenPrn5(1)
		leaveRunning = False
	End Sub

	Private Sub fmdcPrnFrm5_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
		' The boxes were made at run time and go with the form.
		Array.ForEach(chkSenPrn5, Sub(cbox) cbox.Dispose())
		Array.ForEach(txtSenPrin, Sub(tbox) tbox.Dispose())
	End Sub
End Class
