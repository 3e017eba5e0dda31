' Lets the user choose which rooms a lesson uses and in what order, keeping a selection flag and
' an order number per room in gintSenRoom. Load builds one check box and one order text box per
' room, lays them out in columns of 20, and splits them into pages that fit the screen. Checking a
' room appends it at the next order number, unchecking removes it and closes the gap, and a number
' typed in its box moves it while the others shift. Each change then rebuilds WKintPrnOptRoom in
' that order and redraws the summary label. On close, closetype decides the path: a confirmed
' selection refreshes frmJyugyo and opens frmJClassSEL, and a cancel refreshes frmJyugyo and
' re-enables mdi2019.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmJRoomSEL
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Index 0 of each control array is the designer control, and rooms use 1..gintRoom; the
	''' handlers take the array index from the sender's Tag.
	''' </summary>
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	Public comSenPrn1() As System.Windows.Forms.Button
	Public txtSenPrin() As System.Windows.Forms.TextBox
	''' <summary>
	''' 1 goes on to class choice, 2 closes as a cancel, 3 keeps the form open. After a refused
	''' cancel, FormClosing refuses the one close that the Cancel button starts and sets 2 again.
	''' </summary>
	Dim closetype As Integer = 2
	''' <summary>
	''' Form width in twips: first the main window's width, then the form's final width.
	''' </summary>
	Dim WidthMax As Integer
	''' <summary>
	''' PageNow is 1-based; PageLow is the number of 20-row columns on a page, PagePer is the number
	''' of rooms on a page, and PageMax is the page count.
	''' </summary>
	Dim PageNow As Integer
	Dim PageLow As Integer
	Dim PageMax As Integer
	Dim PagePer As Integer
	Dim teaRes As Integer
	''' <summary>
	''' Highest order number in use. A newly checked room gets the next one, and typed numbers are
	''' clamped to it.
	''' </summary>
	Dim intTjunMax As Integer
	''' <summary>
	''' The widest list, in percent of the 13500-twip (900-pixel) standard list width. A form that
	''' would be wider is cut back to 7120 twips and its rooms go onto further pages.
	''' </summary>
	Const FormWidth As Integer = 100
	''' <summary>
	''' CHAR_WIDTH is the number of twips in one pixel, so 1 / CHAR_WIDTH turns twips into pixels.
	''' </summary>
	Private NotInheritable Class AI_SYSTEM_DEFINITION
		Public Const CHAR_WIDTH As Integer = 15
	End Class

	''' <summary>
	''' Moves room iTD from its stored order to the number typed in its box and shifts only the
	''' checked rooms in between, so the orders stay a gapless 1..n run.
	''' </summary>
	Private Sub gintSenRoomR(ByVal iTD As Integer)
		Dim iH, iT As Integer

		' Moving up, e.g. from 4 to 2: rooms at 2 and 3 become 3 and 4. The moved room itself sits
		' at iT, so the strict < keeps it out of the shift.
		If gintSenRoom(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			iH = Val(txtSenPrin(iTD).Text)
			iT = gintSenRoom(iTD).iJUN

			Dim I As Integer = 1 '教室数
			For I = 1 To gintRoom
				If gintSenRoom(I).FLG = 1 Then
					If gintSenRoom(I).iJUN >= iH And gintSenRoom(I).iJUN < iT Then
						gintSenRoom(I).iJUN = gintSenRoom(I).iJUN + 1
						txtSenPrin(I).Text = Trim(Str(gintSenRoom(I).iJUN))
					End If
				End If
			Next

			gintSenRoom(iTD).iJUN = iH

		ElseIf gintSenRoom(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
			iH = gintSenRoom(iTD).iJUN
			iT = Val(txtSenPrin(iTD).Text)

			Dim I As Integer = 1 '教室数
			For I = 1 To gintRoom
				If gintSenRoom(I).FLG = 1 Then
					If gintSenRoom(I).iJUN > iH And gintSenRoom(I).iJUN <= iT Then
						gintSenRoom(I).iJUN = gintSenRoom(I).iJUN - 1
						txtSenPrin(I).Text = Trim(Str(gintSenRoom(I).iJUN))
					End If
				End If
			Next

			gintSenRoom(iTD).iJUN = iT
		End If

	End Sub
	''' <summary>
	''' Drops room iTD from the order: every room at or above its old number moves down one, and
	''' intTjunMax becomes the largest order left. For example, orders 1,2,3 with 2 removed become
	''' 1,2 and the max becomes 2.
	''' </summary>
	Private Sub gintSenRoomD(ByVal iTD As Integer)
		Dim iT, iTjunMax As Integer

		iT = gintSenRoom(iTD).iJUN
		gintSenRoom(iTD).iJUN = 0
		gintSenRoom(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""

		iTjunMax = 0

		Dim I As Integer = 1 '教室数
		For I = 1 To gintRoom
			If iT <= gintSenRoom(I).iJUN Then
				gintSenRoom(I).iJUN = gintSenRoom(I).iJUN - 1
			End If
			If iTjunMax < gintSenRoom(I).iJUN Then
				iTjunMax = gintSenRoom(I).iJUN
			End If

			If gintSenRoom(I).iJUN > 0 Then
				txtSenPrin(I).Text = Trim(Str(gintSenRoom(I).iJUN))
			Else
				txtSenPrin(I).Text = ""
			End If
		Next

		intTjunMax = iTjunMax

	End Sub

	''' <summary>
	''' Fills slot n of WKintPrnOptRoom with a copy of the room whose order is n, with iNum set to
	''' that room's index. Slot 0's iNum holds the count, and later slots are zeroed.
	''' </summary>
	Private Sub sworkSet()

		'授業一覧出力用ﾜｰｸﾃｰﾌﾞﾙ作成
		ReDim WKintPrnOptRoom(gintRoom + 1)
		Dim intJun As Integer
		Dim intCnt As Integer = intTjunMax
		' The 32-room cap matches the limit that the OK button checks.
		If intCnt > 32 Then intCnt = 32
		Dim I As Integer '教室数
		For intJun = 1 To gintRoom
			If intJun <= intCnt Then
				For I = 1 To gintRoom
					If gintSenRoom(I).iJUN = intJun Then
						WKintPrnOptRoom(intJun) = gintSenRoom(I).Clones
						WKintPrnOptRoom(intJun).iNum = I
						Exit For
					End If
				Next
			Else
				WKintPrnOptRoom(intJun).FLG = 0
				WKintPrnOptRoom(intJun).iNum = 0
			End If
		Next

		' intTjunMaxMAX keeps the largest count seen so far and is never lowered here.
		If intCnt > intTjunMaxMAX Then intTjunMaxMAX = intCnt
		WKintPrnOptRoom(0).iNum = intCnt
	End Sub

	''' <summary>
	''' Builds LblTeach as pairs of teacher(lesson:room) in list order, pairing the nth teacher,
	''' lesson and room. Lessons beyond the teacher count go inside the last teacher's brackets.
	''' </summary>
	Private Sub lblPaint()

		Dim intT, intL As Integer
		Dim strS As String

		intL = 1

		LblTeach.Text = " "
		strS = ""
		For intT = 1 To WKintPrnOptTeach(0).iNum
			' Past the last room, strS keeps the previous room. With 2 teachers, 3 lessons and 1
			' room, the result is " T1(L1:R1)、T2(L2:R1、L3:R1)".
			If intT <= WKintPrnOptRoom(0).iNum Then
				strS = ":" & Trim(Room(WKintPrnOptRoom(intT).iNum).strName)
			End If
			If intT <> WKintPrnOptTeach(0).iNum Then
				LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intT).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(intL).iNum).strName) & strS & ")"
				LblTeach.Text = LblTeach.Text & "、"
			Else
				If intL < WKintPrnOptLesson(0).iNum Then
					LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intT).iNum).strName) & "("
					For intL = intT To WKintPrnOptLesson(0).iNum
						LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(intL).iNum).strName)
						If intL < WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & strS & "、"
					Next
					LblTeach.Text = LblTeach.Text & strS & ")"
				Else
					LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intT).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(intL).iNum).strName) & strS & ")"
				End If
			End If
			If intL < WKintPrnOptLesson(0).iNum Then
				intL = intL + 1
			End If
		Next

	End Sub
	''' <summary>
	''' Keeps gintSenRoom and the order boxes in step with a check box, then rebuilds the work table
	''' and the label.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		' Index 0 is the designer template, not a room.
		If Index = 0 Then Exit Sub

		' The static flag ignores any nested call made while the handler runs.
		Static chkSenPrn1_CheckStateChanged_Recursive As Boolean
		If chkSenPrn1_CheckStateChanged_Recursive Then Exit Sub
		chkSenPrn1_CheckStateChanged_Recursive = True

		If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSenRoom(Index).FLG = 1
			' A room that still has an order keeps it; otherwise it is appended after the current
			' highest order.
			If gintSenRoom(Index).iJUN > 0 Then
				txtSenPrin(Index).Text = Trim(Str(gintSenRoom(Index).iJUN))
			Else
				intTjunMax = intTjunMax + 1
				gintSenRoom(Index).iJUN = intTjunMax
				txtSenPrin(Index).Text = Trim(Str(gintSenRoom(Index).iJUN))
			End If
			' Both branches shorten the caption to the first six characters of the room name,
			' while Load shows the full name.
			chkSenPrn1(Index).Text = Trim(VB.Left(Room(Index).strName, 6))

		Else
			chkSenPrn1(Index).Text = Trim(VB.Left(Room(Index).strName, 6))

			gintSenRoomD(Index)

		End If

		'授業一覧出力用ﾜｰｸﾃｰﾌﾞﾙ作成
		sworkSet()

		lblPaint()

		chkSenPrn1_CheckStateChanged_Recursive = False

		System.Windows.Forms.Application.DoEvents()

	End Sub


	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

		subHELPOpen("html/05045m9e.htm")

	End Sub


	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
		Dim i, j As Integer

		' Each button's Tag selects its case. Button 5 has no case and only pumps messages.
		Select Case CInt(eventSender.Tag)

			Case 0

				'入力チエック
				j = 0
				For i = 1 To gintRoom
					If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
						j = j + 1
					End If
				Next
				If j = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				End If
				' More than 32 is refused because sworkSet keeps at most 32 ordered rooms.
				If j > 32 Then
					MsgBox("選択されている科目の数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				End If

				closetype = 1
				Me.Close()

			Case 1
				Select Case MsgBox("授業の登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業の新規登録")
					Case MsgBoxResult.Yes, MsgBoxResult.Ok
						closetype = 2
						Me.Close()

					Case MsgBoxResult.No, MsgBoxResult.Cancel
						' The form stays open; closetype is set to 3 only for the close the Cancel
						' button raises.
						closetype = 3
				End Select

			Case 2
				'全て選択
				' Each change fires chkSenPrn1_CheckStateChanged, so rooms that had no order are
				' numbered by index.
				For i = 1 To gintRoom
					chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
				Next

			Case 3
				'全て解除
				For i = 1 To gintRoom
					chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next

			Case 4
				'次　ページ
				For i = ((PageNow - 1) * PagePer) + 1 To PageNow * PagePer
					If i > gintRoom Then Exit For
					chkSenPrn1(i).Visible = False
					txtSenPrin(i).Visible = False
				Next

				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1

				For i = ((PageNow - 1) * PagePer) + 1 To (PageNow * PagePer)
					If i > gintRoom Then Exit For
					chkSenPrn1(i).Visible = True
					txtSenPrin(i).Visible = True
				Next

				System.Windows.Forms.Application.DoEvents()
		End Select

		System.Windows.Forms.Application.DoEvents()

	End Sub


	Private Sub frmJRoomSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer

		' The arrays are emptied so the ARM helpers can size them for gintRoom rooms; slot 0 then
		' receives the designer control.
		ReDim chkSenPrn1(-1)
		comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
		ReDim txtSenPrin(-1)
		intTjunMax = 0

		'ｺﾝﾄﾛｰﾙの動的配置
		CntMake.CheckBoxARM(chkSenPrn1, gintRoom)
		chkSenPrn1(0) = _chkSenPrn1_0

		CntMake.TextBoxARM(txtSenPrin, gintRoom)
		txtSenPrin(0) = _txtSenPrin_0

		'画面設定
		ReDim gintSenRoom(gintRoom + 1)
		' ReDim without Preserve replaces both arrays, so earlier entries are not kept.
		ReDim WKintPrnOptRoom(gintRoom + 1)
		WKintPrnOptRoom(0).iNum = 0

		comSenPrn1(5).Visible = False
		' Only print number 41 shows button 5 and moves the help button.
		Select Case gintPrnBANGO
			Case 1, 4
			Case 7
			Case 41
				Command1.Left = 360
				comSenPrn1(5).Visible = True
		End Select


		' Any error while sizing is skipped, leaving the earlier size in place.
		On Error Resume Next
		' Since 1 / CHAR_WIDTH turns twips into pixels, this is the main window's width less 20
		' pixels.
		Me.Width = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * (15 * mdi2019.Width - (20 * 15))
		WidthMax = 15 * Me.Width

		If gintRoom > 16 Then

			' Fits enough 1600-twip columns for the rooms plus 1160 twips of margin. For example,
			' 45 rooms give Int(45/20)+1 = 3 columns, 3*1600+1160 = 5960 twips, about 397 pixels
			' at a font ratio of 1.
			Me.Width = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * ((Int(gintRoom / 20) + 1) * (1700 - 100) + (800 + 180 + 180)) / GSngSysFntHRatio
			Me.Height = 460 / GSngSysFntHRatio

		Else

			Me.Width = 553.33333333333333333333333333333 / GSngSysFntHRatio
			Me.Height = 393.33333333333333333333333333333 / GSngSysFntHRatio

		End If

		' Rounds the width down to the number of whole 1600-twip columns that fit in the main
		' window, and pins the form to the top-left corner.
		If 15 * Me.Width >= 1600 Then
			Me.Width = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * (Int((WidthMax - (800 + 180 + 180)) / (1700 - 100)) * (1700 - 100) + (800 + 180 + 180)) / GSngSysFntHRatio
			PageMax = Int(((Int(gintRoom / 20) + 1) * (1700 - 100) + (800 + 180 + 180)) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If

		If 15 * Me.Width >= 270000 / 2000 * FormWidth Then
			Me.Width = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * 7120 / GSngSysFntHRatio
		End If

		WidthMax = 15 * Me.Width

		' The page geometry is recomputed from the final width. At about 7120 twips,
		' Int((7120-1165)/1675)+1 = 4 columns make 80 rooms per page, and 100 rooms need
		' Int(99/80)+1 = 2 pages.
		PageLow = Int((WidthMax - (790 + 75 + 300)) / (1500 + 175)) + 1
		PagePer = PageLow * 20
		PageMax = Int((gintRoom - 1) / PagePer) + 1

		PageNow = 1

		If PageMax > 1 Then
			comSenPrn1(4).Visible = True
			comSenPrn1(4).Enabled = True
			' Puts the Next button 10 pixels inside the right edge.
			comSenPrn1(4).Left = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * (WidthMax - (10 * 15) - (comSenPrn1(4).Width * 15))
		Else
			comSenPrn1(4).Visible = False
			comSenPrn1(4).Enabled = False
		End If
		On Error GoTo 0

		With My.Forms.frmJClassSEL
			For i = 1 To gintRoom
				If gintLColorFlg = 0 Then
					chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
				Else
					chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(i).lngColor)
				End If
				' The row is the position within the page mod 20, and the column is that position
				' divided by 20. With PagePer 80, room 23 is at row 2, column 1: top 3*250+730 =
				' 1480 twips, left 2*1675-1000 = 2350 twips.
				chkSenPrn1(i).Top = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * ((((i - 1) Mod PagePer) Mod 20 + 1) * (130 + 120) + (580 + 50 + 50 + 50)) / GSngSysFntHRatio
				chkSenPrn1(i).Left = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * ((Int(((i - 1) Mod PagePer) / 20) + 1) * (1500 + 175) - (180 + 720 + 100)) / GSngSysFntHRatio
				chkSenPrn1(i).Text = Trim(Room(i).strName)
				chkSenPrn1(i).Visible = (((i - 1) \ PagePer) + 1) = PageNow
				chkSenPrn1(i).TabIndex = i
				chkSenPrn1(i).Height = 13

				'長い場合は文字を小さくする
				If Len(Trim(Room(i).strName)) >= 6 Then
					' Names of six characters or more get a tooltip and a font 2 points smaller;
					' names of nine or more lose 1.5 points more.
					ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Room(i).strName))
					chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
					If Len(Trim(Room(i).strName)) >= 9 Then chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
				End If

				txtSenPrin(i).Width = txtSenPrin(0).Width
				txtSenPrin(i).Top = 1 / (15 * AI_SYSTEM_DEFINITION.CHAR_WIDTH / 15) * ((((i - 1) Mod PagePer) Mod 20 + 1) * (130 + 120) + (580 + 50 + 50 + 50)) / GSngSysFntHRatio
				txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
				txtSenPrin(i).Visible = (((i - 1) \ PagePer) + 1) = PageNow
				txtSenPrin(i).TabIndex = i
				txtSenPrin(i).Height = 13

				'表示
				If gintSenRoom(i).iJUN > 0 And gintSenRoom(i).iJUN <= gintRoom Then
					' An order outside 1..gintRoom is reset to 0 and shown blank.
					txtSenPrin(i).Text = Trim(Str(gintSenRoom(i).iJUN))
				Else
					gintSenRoom(i).iJUN = 0
					txtSenPrin(i).Text = ""
				End If

				' The helpers that attach the handlers are called only after this loop, so this
				' CheckState is set without running chkSenPrn1_CheckStateChanged.
				chkSenPrn1(i).CheckState = gintSenRoom(i).FLG
			Next

			Controls.AddRange(chkSenPrn1)
			Controls.AddRange(txtSenPrin)

			ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
			ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
			ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
			ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

		End With

		lblPaint()

	End Sub

	''' <summary>
	''' Copies every check box into gintSenRoom's FLG and counts the checked rooms before acting on
	''' closetype. A close from the title bar leaves closetype at 2 and so acts as a cancel.
	''' </summary>
	Private Sub frmJRoomSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim I, j As Integer

		j = 0
		For I = 1 To gintRoom
			If chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintSenRoom(I).FLG = 1
				j = j + 1
			Else
				gintSenRoom(I).FLG = 0
			End If
		Next

		If closetype = 2 Then
			My.Forms.frmJyugyo.grdJyu_ALL()
			My.Forms.frmJyugyo.frmJyugyo_Paint(My.Forms.frmJyugyo, True)

			My.Forms.mdi2019.Enabled = True
		Else
			' The refused close resets closetype to 2, so the next close request is treated as a
			' cancel again.
			If closetype = 3 Then
				eventArgs.Cancel = True
				closetype = 2
			Else

				'入力チエック
				If j = 0 Then
					' The form stays open, and closetype goes back to 2 for the next close.
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					eventArgs.Cancel = True
					closetype = 2
					Exit Sub
				End If


				'授業一覧出力用ﾜｰｸﾃｰﾌﾞﾙ作成
				sworkSet()

				' ShowDialog blocks here until frmJClassSEL closes; only then does this form
				' finish closing.
				Me.Visible = False

				My.Forms.frmJyugyo.grdJyu_ALL()
				My.Forms.frmJyugyo.frmJyugyo_Paint(My.Forms.frmJyugyo, True)

				My.Forms.frmJClassSEL.ShowDialog(My.Forms.mdi2019)

			End If
		End If

	End Sub


	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		'再入禁止
		Static txtSenPrin_Enter_Recursive As Boolean
		If txtSenPrin_Enter_Recursive Then Exit Sub
		txtSenPrin_Enter_Recursive = True

		' Entering an empty box checks the room, which gives it the next order number.
		If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked

		' With no accept or cancel button, Enter and Esc reach the box's KeyPress instead of
		' closing the form; Leave puts both buttons back.
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing

		Text_Sel(txtSenPrin(Index))

		txtSenPrin_Enter_Recursive = False

		System.Windows.Forms.Application.DoEvents()

	End Sub

	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		' Enter settles the typed value at once. The Leave event that the focus change then raises
		' finds the order unchanged.
		If KeyAscii = 13 Then
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		ElseIf KeyAscii = 27 Then
			' Esc puts back the stored order before the same settling step.
			txtSenPrin(Index).Text = Trim(Str(gintSenRoom(Index).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		' Setting Handled for Enter and Esc stops them from reaching the text box.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag

		'再入禁止
		Static txtSenPrin_Leave_Recursive As Boolean
		If txtSenPrin_Leave_Recursive Then Exit Sub
		txtSenPrin_Leave_Recursive = True

		'全角を半角変換
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 0)

		' After full-width characters are turned into narrow ones, Val can read the digits. An
		' empty box unchecks the room, which removes it from the order.
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			' The value is clamped: above the highest order it becomes that order, e.g. 9 with
			' four rooms becomes 4, and below 1 it goes back to the stored order.
			If Val(txtSenPrin(Index).Text) > intTjunMax Then
				txtSenPrin(Index).Text = Trim(Str(intTjunMax))
			ElseIf Val(txtSenPrin(Index).Text) < 1 Then
				txtSenPrin(Index).Text = Trim(Str(gintSenRoom(Index).iJUN))
			End If
			gintSenRoomR(Index)

		End If

		Me.AcceptButton = comSenPrn1(0)
		Me.CancelButton = comSenPrn1(1)

		'授業一覧出力用ﾜｰｸﾃｰﾌﾞﾙ作成
		sworkSet()

		lblPaint()

		txtSenPrin_Leave_Recursive = False

		System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' Releases the generated controls, including the designer control held in slot 0.
	''' </summary>
	Private Sub frmJRoomSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		'リソースの解放
		Array.ForEach(Of CheckBox)(chkSenPrn1, Sub(cbox) cbox.Dispose())
		Array.ForEach(Of TextBox)(txtSenPrin, Sub(tbox) tbox.Dispose())
	End Sub

End Class
