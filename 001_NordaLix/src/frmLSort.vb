' Lets the user reorder the lessons and keep or discard the new order. On load it clones the
' global Lesson array into two working copies, wkLesson and wkLesson2, and gives every lesson a
' checkbox showing its name and a textbox showing its position, laid out in columns and split into
' pages. Typing a position, or ticking a box while an Option1 mode is selected, goes through
' txtSenPrin_Leave into gintPrnOptSENR. That method shifts the other positions, rebuilds both
' copies in the new order and calls frmLSort_Paint to lay the rows out again. Closing with the OK
' button copies wkLesson back into Lesson, and any other close leaves Lesson as it was.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmLSort
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to 1 by the OK button and 2 by the other close button; starting at 2 makes a close from
	''' the window frame behave like the second button in FormClosing.
	''' </summary>
	Dim closetype As Integer = 2

	''' <summary>
	''' Layout state shared by Load, Paint and the page button: LowPer is rows per column, PageLow
	''' is columns per page, PagePer = PageLow * LowPer rows per page, PageNow is the shown page
	''' counted from 1 and PageMax is the page count.
	''' </summary>
	Dim WidthMax As Integer
	Dim PagePer As Integer
	Dim PageMax As Integer
	Dim PageLow As Integer
	Dim PageNow As Integer
	Dim LowPer As Integer

	''' <summary>
	''' Indexed by the font ratio value itself (7, 10 or 13), so Option4(gintFontRatioL) picks the
	''' matching button; every other slot stays Nothing.
	''' </summary>
	Public Option4(13) As RadioButton
	''' <summary>
	''' Indexed 1 to gintLesson by position; the handlers read each control's Tag as its index.
	''' </summary>
	Public chkSenPrn3() As CheckBox
	Public txtSenPrin() As TextBox


	''' <summary>
	''' Moves the row at iTD to the position typed in its textbox, then permutes the working copies
	''' to match.
	''' </summary>
	Private Sub gintPrnOptSENR(ByVal iTD As Integer)

		Dim idx, wkTh, wkTh2 As Integer

		' Moving up. Example with five rows, moving row 4 to 2: wkTh=2 and wkTh2=4, so positions 2
		' and 3 become 3 and 4 and the moved row gets 2. The moved row itself is excluded because
		' its iJUN equals wkTh2.
		If gintPrnOptSen(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			wkTh = CInt(Val(txtSenPrin(iTD).Text))
			wkTh2 = gintPrnOptSen(iTD).iJUN
			For idx = 1 To gintLesson
				' Only rows with FLG 1 shift; Load and Paint set FLG to 1 for every row, so while
				' the form is open every row takes part.
				If gintPrnOptSen(idx).FLG = 1 Then
					If gintPrnOptSen(idx).iJUN >= wkTh And gintPrnOptSen(idx).iJUN < wkTh2 Then
						gintPrnOptSen(idx).iJUN = gintPrnOptSen(idx).iJUN + 1
						txtSenPrin(idx).Text = Trim(Str(gintPrnOptSen(idx).iJUN))
					End If
				End If
			Next idx
			gintPrnOptSen(iTD).iJUN = wkTh
		ElseIf gintPrnOptSen(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
			wkTh = gintPrnOptSen(iTD).iJUN
			wkTh2 = CInt(Val(txtSenPrin(iTD).Text))
			For idx = 1 To gintLesson
				If gintPrnOptSen(idx).FLG = 1 Then
					If gintPrnOptSen(idx).iJUN > wkTh And gintPrnOptSen(idx).iJUN <= wkTh2 Then
						gintPrnOptSen(idx).iJUN = gintPrnOptSen(idx).iJUN - 1
						txtSenPrin(idx).Text = Trim(Str(gintPrnOptSen(idx).iJUN))
					End If
				End If
			Next idx
			gintPrnOptSen(iTD).iJUN = wkTh2
		End If

		' iJUN now maps each old slot to its new slot, so wkLesson(iJUN(k)) = wkLesson2(k) applies
		' the permutation; in the example old 4 lands in slot 2, and old 2 and 3 land in 3 and 4.
		For wkTh = 1 To gintLesson
			wkLesson(gintPrnOptSen(wkTh).iJUN) = tLesClones(wkLesson2(wkTh))
		Next wkTh

		' wkLesson2 is resynced and iJUN reset to identity so that the next move starts from the
		' new order rather than the stale copy.
		For idx = 1 To gintLesson
			wkLesson2(idx) = tLesClones(wkLesson(idx))
			gintPrnOptSen(idx).iJUN = idx
		Next idx

		' The repaint rereads names and positions from the rebuilt arrays and also returns the
		' view to page 1.
		frmLSort_Paint(Me)

	End Sub

	''' <summary>
	''' Every state change moves that row according to the selected Option1 mode: to 1, up one, down
	''' one, or to the last position. The change can come from a user click or from Command6 setting
	''' Checked.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Static isRunning As Boolean

		Dim Index As Integer = eventSender.Tag

		If isRunning Then Exit Sub
		isRunning = True

		If _Option1_0.Checked = True Then
			txtSenPrin(Index).Text = "1"
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_1.Checked = True Then
			' The "0" prefix makes an empty box read as 0; for example "5" becomes "05" = 5, and
			' the new text is " 4". Going up from position 1 yields 0, which txtSenPrin_Leave
			' raises back to 1.
			txtSenPrin(Index).Text = Str(CShort("0" & Trim(txtSenPrin(Index).Text)) - 1)
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_2.Checked = True Then
			txtSenPrin(Index).Text = Str(CShort("0" & Trim(txtSenPrin(Index).Text)) + 1)
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_3.Checked = True Then
			txtSenPrin(Index).Text = Str(gintLesson)
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		End If

		' Resetting to Indeterminate while isRunning is still set keeps this change from starting another
		' move.
		chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Indeterminate

		isRunning = False

	End Sub

	''' <summary>
	''' Ticks every checkbox whose name contains the entered string. Each tick fires
	''' chkSenPrn3_CheckStateChanged, so each match is moved at once in the current mode.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click

        Static isRunning As Boolean

		If isRunning Then Exit Sub
		isRunning = True

		Err.Clear()
		' Errors inside the search are skipped, and the final Err.Clear discards any that were
		' left.
		On Error Resume Next
		If gintLesson > 0 Then
			Dim wkStr As String
			Dim wki, wkFlg As Integer
			wkFlg = 0
			wkStr = InputBox("検索する科目名称を入力してください" & VB.Chr(13) & VB.Chr(13) & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索")
			If wkStr <> "" Then
				' Moves toward the end scan backward and moves toward the start scan forward, so a
				' moved row lands on an index the loop has already passed and is not matched
				' twice. For example, moving row 3 down to 4 in a forward scan would meet it again
				' at 4.
				If _Option1_2.Checked Or _Option1_3.Checked Then
					For wki = gintLesson To 1 Step -1
						If InStr(Trim(chkSenPrn3(wki).Text), Trim(wkStr)) <> 0 Then
							wkFlg = 1
							chkSenPrn3(wki).CheckState = System.Windows.Forms.CheckState.Checked
						End If
					Next wki
				Else
					For wki = 1 To gintLesson
						If InStr(Trim(chkSenPrn3(wki).Text), Trim(wkStr)) <> 0 Then
							wkFlg = 1
							chkSenPrn3(wki).CheckState = System.Windows.Forms.CheckState.Checked
						End If
					Next wki
				End If
				If wkFlg = 0 Then
					MsgBox("[" & wkStr & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
				End If
			End If
		End If
		isRunning = False
		Err.Clear()

	End Sub

	''' <summary>
	''' Tag 0 closes as OK and Tag 1 as the other close; Tag 4 advances to the next page.
	''' </summary>
	Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim idx As Integer
		Dim Index As Integer

		Index = eventSender.Tag

		Select Case Index
			Case 0
				closetype = 1
				Me.Close()
			Case 1
				closetype = 2
				Me.Close()
			Case 4
				' Page p holds rows (p-1)*PagePer+1 to p*PagePer; for example, with PagePer 300,
				' page 2 is rows 301 to 600. The last page may be short, hence the exit past
				' gintLesson.
				For idx = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If idx > gintLesson Then Exit For
					chkSenPrn3(idx).Visible = False
					txtSenPrin(idx).Visible = False
				Next idx
				PageNow = PageNow + 1
				' Wraps from the last page back to page 1.
				If PageMax < PageNow Then PageNow = 1
				For idx = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If idx > gintLesson Then Exit For
					chkSenPrn3(idx).Visible = True
					txtSenPrin(idx).Visible = True
				Next idx
		End Select

	End Sub

	Private Sub frmLSort_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim SenCount As Integer
		Dim idx As Integer

		Me.SuspendLayout()

		' gintLesson+2 slots make indices 0 to gintLesson valid; index 0 is copied along but never
		' moved.
		ReDim Preserve gintPrnOptSen(gintLesson + 1)

		ReDim Preserve wkLesson(gintLesson + 1)
		ReDim Preserve wkLesson2(gintLesson + 1)


		Option4(7) = _Option4_7
		Option4(10) = _Option4_10
		Option4(13) = _Option4_13


		CntMake.CheckBoxARM(chkSenPrn3, gintLesson)
		CntMake.TextBoxARM(txtSenPrin, gintLesson)

		On Error Resume Next

		' While the form is disabled, frmLSort_Paint and the textbox handlers return at once. As a
		' result, checking Option4 below, which fires Option4_CheckedChanged and then Paint, does
		' no layout while the controls are still being built.
		Me.Enabled = False

		RemoveHandler _Option4_7.CheckedChanged, AddressOf Option4_CheckedChanged
		RemoveHandler _Option4_10.CheckedChanged, AddressOf Option4_CheckedChanged
		RemoveHandler _Option4_13.CheckedChanged, AddressOf Option4_CheckedChanged
		AddHandler _Option4_7.CheckedChanged, AddressOf Option4_CheckedChanged
		AddHandler _Option4_10.CheckedChanged, AddressOf Option4_CheckedChanged
		AddHandler _Option4_13.CheckedChanged, AddressOf Option4_CheckedChanged

		' The ratio is read from the VB application settings with a default of 10; only 7, 10 and
		' 13 select a button, and any other value is still used in the arithmetic.
		gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", CStr(10)))


		If gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7 Then
			Option4(gintFontRatioL).Checked = True
		End If


		RemoveHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click

		' Gives 20 rows at ratio 10, 26 at 7 and 14 at 13.
		LowPer = 20 + 2 * (10 - gintFontRatioL)

		' Gives 15 columns at ratio 10 (PagePer 300), 18 at 7 (468) and 12 at 13 (168).
		PageLow = Int((LowPer - 10) / 2 + 10)
		PagePer = PageLow * LowPer

		' Sizes are twip-scale numbers: dividing by 15 gives pixels, and dividing by
		' GSngSysFntHRatio scales them for the system font.
		WidthMax = (mdi2019.Width - 300 / GSngSysFntHRatio) * 15
		' An emptied position box falls back to this value, which means the last position.
		gintPrnTjunMax = gintLesson

		For SenCount = 0 To gintLesson
			wkLesson(SenCount) = tLesClones(Lesson(SenCount))
			wkLesson2(SenCount) = tLesClones(Lesson(SenCount))
			gintPrnOptSen(SenCount).iJUN = SenCount
		Next SenCount

		If gintLesson > 20 Then
			' A True comparison counts as -1 in arithmetic, so (gintFontRatioL = 7) narrows the
			' divisor to LowPer-1 at ratio 7.
			Me.Width = 1 / 15 * ((Int(gintLesson / LowPer) + 1) * 1700.0# / (LowPer + (gintFontRatioL = 7)) * 20 + 650) / GSngSysFntHRatio
			Me.Height = 7700 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 7600 / 15 / GSngSysFntHRatio
			Me.Height = 7700 / 15 / GSngSysFntHRatio
		End If

		If (15 * Me.Width) >= WidthMax Then
			Me.Width = 1 / 15 * ((Int((WidthMax - 1668) / 1700) * 1700.0#) / LowPer * 20 + 2300) / GSngSysFntHRatio
			' For example, 301 lessons with PagePer 300 give 2 pages, while 300 give 1.
			PageMax = Int((gintLesson - 1) / PagePer) + 1
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = Int((gintLesson - 1) / PagePer) + 1
		End If

		If 15 * Me.Width < 7460 / GSngSysFntHRatio Then
			Me.Width = 7460 / 15 / GSngSysFntHRatio
		End If

		WidthMax = 15 * Me.Width
		PageNow = 1

		If PageMax > 1 Then
			_comSenPrn3_4.Visible = True
			_comSenPrn3_4.Enabled = True
			_comSenPrn3_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn3_4.Width)
		Else
			_comSenPrn3_4.Visible = False
			_comSenPrn3_4.Enabled = False
		End If

		For idx = 1 To gintLesson
            prnLColorSet(chkSenPrn3(idx), idx)
			' The row in its column is ((idx-1) mod PagePer) mod LowPer, and the column is the
			' quotient by LowPer. At ratio 10, idx 23 is row 2 of column 1, with Top 2*280+1200 =
			' 1760 and Left 1700+650 = 2350 before scaling.
			chkSenPrn3(idx).Top = 1 / 15 * ((((idx - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1200) / GSngSysFntHRatio
			chkSenPrn3(idx).Left = 1 / 15 * (Int(((idx - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 650) / GSngSysFntHRatio
			chkSenPrn3(idx).Text = Trim(VB.Left(wkLesson(idx).strName, 12))
			chkSenPrn3(idx).Visible = (Int((idx - 1) / PagePer) + 1 = PageNow)
			chkSenPrn3(idx).TabIndex = idx
			chkSenPrn3(idx).Height = 15 * gintFontRatioL / 10
			' The handler is detached while the state is reset to Indeterminate, so the reset does
			' not trigger a move.
			RemoveHandler chkSenPrn3(idx).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			chkSenPrn3(idx).CheckState = System.Windows.Forms.CheckState.Indeterminate
			AddHandler chkSenPrn3(idx).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			txtSenPrin(idx).Font = CFontSize(txtSenPrin(idx).Font, 7.8! * gintFontRatioL / 10)
			txtSenPrin(idx).Height = 1 / 15 * (240 * gintFontRatioL / 10)
			txtSenPrin(idx).Width = 1 / 15 * (15 * txtSenPrin(idx).Font.SizeInPoints * 3) / GSngSysFntHRatio * 1.1
			chkSenPrn3(idx).Font = CFontSize(chkSenPrn3(idx).Font, 7.8! * gintFontRatioL / 10)
			chkSenPrn3(idx).Height = 1 / 15 * (240 * gintFontRatioL / 10) / GSngSysFntHRatio
			' True is -1, so any ratio other than 10 adds 50 and ratio 13 adds another 250; for
			' example, ratio 13 gives 1696.5+50+250 = 1996.5.
			chkSenPrn3(idx).Width = 1 / 15 * ((1305 * gintFontRatioL / 10) - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 250) / GSngSysFntHRatio
			' Names of 6 or more characters lose 2 points of font size, and names of 9 or more
			' lose a further 1.5.
			If Len(Trim(wkLesson(idx).strName)) >= 6 Then
				chkSenPrn3(idx).Font = NFontSize(chkSenPrn3(idx).Font, chkSenPrn3(idx).Font.SizeInPoints - 2)
				If Len(Trim(wkLesson(idx).strName)) >= 9 Then
					chkSenPrn3(idx).Font = NFontSize(chkSenPrn3(idx).Font, chkSenPrn3(idx).Font.SizeInPoints - 1.5!)
				End If
			End If
			txtSenPrin(idx).Top = chkSenPrn3(idx).Top
			txtSenPrin(idx).Left = chkSenPrn3(idx).Left - txtSenPrin(idx).Width
			txtSenPrin(idx).Visible = (Int((idx - 1) / PagePer) + 1 = PageNow)
			txtSenPrin(idx).TabIndex = idx
			txtSenPrin(idx).Height = 15 * gintFontRatioL / 10
			' Handlers are detached so that writing the position text does not fire Leave and
			' start a move.
			RemoveHandler txtSenPrin(idx).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(idx).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(idx).Leave, AddressOf txtSenPrin_Leave
			txtSenPrin(idx).Text = Trim(Str(gintPrnOptSen(idx).iJUN))
			AddHandler txtSenPrin(idx).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(idx).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(idx).Leave, AddressOf txtSenPrin_Leave
			gintPrnOptSen(idx).FLG = 1

		Next idx

		Me.Controls.AddRange(chkSenPrn3)
		Me.Controls.AddRange(txtSenPrin)

		For idx = 1 To gintLesson
			txtSenPrin(idx).BringToFront()
		Next idx

		Me.Enabled = True
		Me.ResumeLayout(True)

	End Sub

	''' <summary>
	''' Not the Paint event; it is called directly after each move and each font change. It rereads
	''' the ratio, resizes the form, recomputes paging from the final width, resets to page 1, then
	''' relays every row from wkLesson and gintPrnOptSen.
	''' </summary>
	Private Sub frmLSort_Paint(ByVal eventSender As System.Object)

		Dim iCNT As Integer

		Me.SuspendLayout()

		' Returns without changes while Load has the form disabled.
		If Not Me.Enabled Then Me.ResumeLayout(True) : Exit Sub
		gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", CStr(10)))
		If gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7 Then
			Option4(gintFontRatioL).Checked = True
		End If

		LowPer = 20 + 2 * (10 - gintFontRatioL)

		Me.Width = 6667
		If 15 * Me.Width > 15 * mdi2019.Width Then Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		WidthMax = 15 * Me.Width

		If gintLesson > 16 Then
			Me.Width = 1 / 15 * ((Int(gintLesson / LowPer) + 1) * 1700.0# / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 7600 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 8300 / 15 / GSngSysFntHRatio
			Me.Height = 7600 / 15 / GSngSysFntHRatio
		End If

		If (15 * Me.Width) >= WidthMax Then
			Me.Width = 1 / 15 * ((Int((WidthMax - 1668) / 1600) * 1700.0#) / LowPer * 20 + 1668) / GSngSysFntHRatio
			PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700.0# / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If

		If 15 * Me.Width < 7460 / GSngSysFntHRatio Then
			Me.Width = 7460 / 15 / GSngSysFntHRatio
		End If

		WidthMax = 15 * Me.Width

		' Unlike Load, the number of columns comes from the final width: at ratio 10 and scale 1,
		' a width of 7460 gives Int(5792/1700) = 3 columns and PagePer 60.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
		PagePer = PageLow * LowPer
		PageMax = Int((gintLesson - 1) / PagePer) + 1
		PageNow = 1

		If PageMax > 1 Then
			_comSenPrn3_4.Visible = True
			_comSenPrn3_4.Enabled = True
			_comSenPrn3_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn3_4.Width)
		Else
			_comSenPrn3_4.Visible = False
			_comSenPrn3_4.Enabled = False
		End If

		' A hidden form keeps the new size and paging but skips the row updates.
		If Not Me.Visible Then Me.ResumeLayout(True) : Exit Sub

		For iCNT = 1 To gintLesson
            prnLColorSet(chkSenPrn3(iCNT), wkLesson(iCNT).intNum)
			chkSenPrn3(iCNT).Top = 1 / 15 * ((((iCNT - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1200) / GSngSysFntHRatio
			chkSenPrn3(iCNT).Left = 1 / 15 * ((Int(((iCNT - 1) Mod PagePer) / LowPer)) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 650) / GSngSysFntHRatio
			chkSenPrn3(iCNT).Text = Trim(VB.Left(wkLesson(iCNT).strName, 12))
			chkSenPrn3(iCNT).Visible = (Int((iCNT - 1) / PagePer) + 1 = PageNow)
			chkSenPrn3(iCNT).TabIndex = iCNT
			chkSenPrn3(iCNT).Height = 15 * gintFontRatioL / 10
			RemoveHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Indeterminate
			AddHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			txtSenPrin(iCNT).Font = CFontSize(txtSenPrin(iCNT).Font, CSng(7.8 * gintFontRatioL / 10))
			txtSenPrin(iCNT).Height = 1 / 15 * (240 * gintFontRatioL / 10)
			txtSenPrin(iCNT).Width = 1 / 15 * (15 * (txtSenPrin(iCNT).Font.SizeInPoints * 3)) / GSngSysFntHRatio * 1.1
			chkSenPrn3(iCNT).Font = CFontSize(chkSenPrn3(iCNT).Font, CSng(7.8 * gintFontRatioL / 10))
            chkSenPrn3(iCNT).Height = (18 * gintFontRatioL / 10) / GSngSysFntHRatio
            chkSenPrn3(iCNT).Width = 1 / 15 * ((1305 * gintFontRatioL / 10) - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 250) / GSngSysFntHRatio
			If Len(Trim(wkLesson(iCNT).strName)) >= 6 Then
                chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 2)
                If Len(Trim(wkLesson(iCNT).strName)) >= 9 Then
                    chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 1.5)
                End If
			End If
			txtSenPrin(iCNT).Top = chkSenPrn3(iCNT).Top
			txtSenPrin(iCNT).Left = chkSenPrn3(iCNT).Left - txtSenPrin(iCNT).Width
			txtSenPrin(iCNT).Visible = (Int((iCNT - 1) / PagePer) + 1 = PageNow)
			txtSenPrin(iCNT).TabIndex = iCNT
			txtSenPrin(iCNT).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio

			RemoveHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			txtSenPrin(iCNT).Text = Trim(Str(gintPrnOptSen(iCNT).iJUN))
			AddHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			gintPrnOptSen(iCNT).FLG = 1

		Next iCNT

		Array.ForEach(txtSenPrin, Sub(txb) txb.BringToFront())

		Me.ResumeLayout(True)

	End Sub

	''' <summary>
	''' FLG is rewritten from each checkbox: Checked gives 1 and any other state gives 0.
	''' </summary>
	Private Sub frmLSort_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim idx As Integer

		Me.SuspendLayout()

		For idx = 1 To gintLesson
			If chkSenPrn3(idx).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintPrnOptSen(idx).FLG = 1
			Else
				gintPrnOptSen(idx).FLG = 0
			End If
		Next idx


		' With closetype 2, Lesson keeps its order.
		If closetype = 2 Then
		Else
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			' sItteL(0) runs before Lesson takes the new order.
			Call sItteL(0)
			ItteCountMAX = ItteCount
			For Idx = 0 To gintLesson
				Lesson(Idx) = tLesClones(wkLesson(Idx))
			Next Idx
		End If

	End Sub


	''' <summary>
	''' The Tag of the checked button is the ratio. It is saved before the Paint call because
	''' frmLSort_Paint reads the ratio back from the settings.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintFontRatioL = Index

			SaveSetting("nordaLixT", "SIZE", "FontRatioL", CStr(gintFontRatioL))

			LowPer = 20 + 2 * (10 - gintFontRatioL)

			PageMax = Int(((((Int(gintLesson / LowPer) + 1) * 1700.0# / LowPer * 20 + 1668) / (15 * Me.Width)) + 1))

			frmLSort_Paint(Me)

		End If

	End Sub

	''' <summary>
	''' Hands the box to Text_Sel; the static flag keeps a nested Enter from running it again.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Static FocusENT_StFLG As Boolean

		Dim Index As Integer = eventSender.Tag

		If Not Me.Enabled Then Exit Sub
		If FocusENT_StFLG Then Exit Sub
		FocusENT_StFLG = True
		Text_Sel(txtSenPrin(Index))
		FocusENT_StFLG = False

	End Sub

	''' <summary>
	''' Enter commits the typed position. Escape first restores the current position, so the commit
	''' moves nothing.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

		Dim KeyAscii As Integer = VB.Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag

		If KeyAscii = 13 Then
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf KeyAscii = 27 Then
			txtSenPrin(Index).Text = Trim(Str(gintPrnOptSen(Index).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		End If

		' A KeyChar of 0 with Handled set swallows Enter and Escape so they never reach the box.
		eventArgs.KeyChar = VB.Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub

	''' <summary>
	''' Normalizes the typed position and applies it through gintPrnOptSENR; the static flag keeps a
	''' nested Leave during the repaint from starting a second move.
	''' </summary>
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Static FocusOUT_StFLG As Boolean

		Dim Index As Integer = eventSender.Tag

		If Not Me.Enabled Then Exit Sub
		If FocusOUT_StFLG Then Exit Sub
		FocusOUT_StFLG = True
		' Converts full-width digits to half-width so that Val can read them.
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
		' With 40 lessons, an empty box or "99" becomes 40, and "0" or "-3" becomes 1.
		If txtSenPrin(Index).Text = "" Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) > gintLesson Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) <= 0 Then txtSenPrin(Index).Text = "1"
		gintPrnOptSENR(Index)

		FocusOUT_StFLG = False

	End Sub

    ''' <summary>
    ''' Disposes the per-lesson controls made for this form, then forces a garbage collection.
    ''' </summary>
    Private Sub frmLSort_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Me.chkSenPrn3, Sub(cBX) cBX.Dispose())
        Array.ForEach(Me.txtSenPrin, Sub(tBX) tBX.Dispose())
        System.GC.Collect()
    End Sub


End Class
