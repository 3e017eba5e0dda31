' Lets the user pick lessons for a new registration, give each picked lesson a unit count and an
' output rank, and then hand over to the class selection dialog. One check box and one rank text
' box are laid out per lesson, in columns and pages. Checking a box asks for units and appends the
' lesson at the next rank. Unchecking a box or clearing its text removes the rank and closes the
' gap, and typing a rank moves the lesson. After each change sworkSet rebuilds the ranked list
' WKintPrnOptLesson and lblPaint shows it beside the chosen teachers, while Boolean flags keep the
' handlers from re-entering one another.
Option Strict Off
Option Explicit On
Friend Class frmKLessonSEL
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Indexed by font ratio value, so Load fills only slots 7, 10 and 13.
	''' </summary>
	Public Option4() As System.Windows.Forms.RadioButton
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	Public comSenPrn1() As System.Windows.Forms.Button
	Public txtSenPrin() As System.Windows.Forms.TextBox
	''' <summary>
	''' Close mode read by FormClosing: 1 commits the selection, 2 discards it, and -1 vetoes one
	''' close and resets to 2. Because 2 is the default, closing the window by its frame counts as
	''' cancel.
	''' </summary>
	Dim closetype As Integer = 2
	''' <summary>
	''' Form width in twips (15 times the pixel width). It caps the sizing and then sets how many
	''' columns fit.
	''' </summary>
	Dim WidthMax As Integer
	''' <summary>
	''' Paging state: PagePer lessons per page (PageLow columns of LowPer rows), PageMax pages, and
	''' PageNow as the 1-based visible page.
	''' </summary>
	Dim PagePer As Integer
	Dim PageMax As Integer
	Dim PageLow As Integer
	Dim PageNow As Integer
	''' <summary>
	''' Rows per column, 20 + 2 * (10 - font ratio): 20 at ratio 10, 26 at ratio 7 and 14 at ratio
	''' 13, so larger fonts get fewer rows.
	''' </summary>
	Dim LowPer As Integer
	Dim teaRes As Integer
	''' <summary>
	''' Highest output rank handed out so far. A newly checked lesson takes the next rank, and typed
	''' ranks are clamped to this value.
	''' </summary>
	Dim intTjunMax As Integer
	''' <summary>
	''' Re-entrancy guards: bFlg for txtSenPrin_Enter, b2Flg for the check handler, b3Flg for the
	''' name search, and b4Flg while the unit prompt or txtSenPrin_Leave runs.
	''' </summary>
	Dim bFlg As Boolean
	Dim b3Flg As Boolean
	Dim b2Flg As Boolean
	Dim b4Flg As Boolean
	
	''' <summary>
	''' Moves lesson iTD to the rank typed in its box and shifts the flagged lessons in between by
	''' one, so ranks stay contiguous. Example with A=1, B=2, C=3, D=4: typing 2 for D moves B and C
	''' up to 3 and 4, then D becomes 2. Typing 3 for A moves B and C down to 1 and 2, then A
	''' becomes 3. An unchanged rank does nothing.
	''' </summary>
	Private Sub gintSenlessonR(ByVal iTD As Integer)          '授業順童変更
		Dim I, iOLD, iNEW, iTJun As Integer
		
		If (gintSenLesson(iTD).iJUN > Val(txtSenPrin(iTD).Text)) Then   '先順に数字が多い
			iNEW = Val(txtSenPrin(iTD).Text)
			iOLD = gintSenLesson(iTD).iJUN
			For I = 1 To 定義.gintLesson
				If (gintSenLesson(I).FLG = 1) Then
					' Only lessons ranked from the new rank up to just before the old one make
					' room, and their boxes are refreshed.
					If (gintSenLesson(I).iJUN >= iNEW And gintSenLesson(I).iJUN < iOLD) Then
						gintSenLesson(I).iJUN = gintSenLesson(I).iJUN + 1
						txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = iNEW
		ElseIf (gintSenLesson(iTD).iJUN < Val(txtSenPrin(iTD).Text)) Then 
			iOLD = gintSenLesson(iTD).iJUN
			iNEW = Val(txtSenPrin(iTD).Text)
			For I = 1 To 定義.gintLesson
				If (gintSenLesson(I).FLG = 1) Then
					If (gintSenLesson(I).iJUN > iOLD And gintSenLesson(I).iJUN <= iNEW) Then
						gintSenLesson(I).iJUN = gintSenLesson(I).iJUN - 1
						txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = iNEW
		End If
	End Sub
	
	''' <summary>
	''' Removes lesson iTD from the ranking: it clears its rank, flag and text, moves every lesson
	''' ranked after it up one place, and sets intTjunMax to the largest rank left. Example:
	''' removing B from A=1, B=2, C=3 gives A=1, C=2 and intTjunMax 2.
	''' </summary>
	Private Sub gintSenlessonD(ByVal iTD As Integer)
		Dim I, iOLD, iTJun As Integer
		
		iOLD = gintSenLesson(iTD).iJUN        'iTDに一致である教科を消す
		gintSenLesson(iTD).iJUN = 0
		gintSenLesson(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		iTJun = 0
		For I = 1 To 定義.gintLesson
			If (iOLD > gintSenLesson(I).iJUN) Then
			Else
				gintSenLesson(I).iJUN = gintSenLesson(I).iJUN - 1
				txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
			End If
			If (gintSenLesson(I).iJUN > iTJun) Then
				iTJun = gintSenLesson(I).iJUN
			End If
		Next 
		intTjunMax = iTJun
	End Sub
	
	''' <summary>
	''' Rebuilds WKintPrnOptLesson from scratch. Slot I (1 up to at most 32) gets a copy of the
	''' lesson ranked I, with iNum set to that lesson's index, and slot 0's iNum stores how many
	''' slots are filled. Example: C ranked 1 and A ranked 2 give slot 1 = C's index, slot 2 = A's
	''' index and slot 0 = 2.
	''' </summary>
	Private Sub sworkSet()
		'授業科目出力順を設定する
		ReDim WKintPrnOptLesson(定義.gintLesson + 1)  'まず全部クリアする
		
		Dim iMax As Integer = intTjunMax
		' Caps the count at 32, the same limit the confirm button puts on checked lessons.
		If (iMax > 32) Then
			iMax = 32
		End If
		Dim I, J As Integer
		For I = 1 To 定義.gintLesson
			If (I <= iMax) Then
				For J = 1 To 定義.gintLesson
					If (gintSenLesson(J).iJUN = I) Then
						WKintPrnOptLesson(I) = gintSenLesson(J).Clones
						WKintPrnOptLesson(I).iNum = J
						Exit For
					End If
				Next 
			Else
				WKintPrnOptLesson(I).FLG = 0
				WKintPrnOptLesson(I).iNum = 0
			End If
		Next 
		' intTjunMaxMAX only grows, so it keeps the largest count seen across calls.
		If (intTjunMaxMAX < iMax) Then
			intTjunMaxMAX = iMax
		End If
		WKintPrnOptLesson(0).iNum = iMax
	End Sub
	
	Private Sub lblPaint()
		Dim I As Integer
		Dim STR1 As String
		
		STR1 = ""
		Me.LblTeach.Text = " "
		For I = 1 To WKintPrnOptTeach(0).iNum
			STR1 = ""
			If (I <= WKintPrnOptLesson(0).iNum) Then
				STR1 = Trim(定義.Lesson(WKintPrnOptLesson(I).iNum).strName)
			End If
			Me.LblTeach.Text = Me.LblTeach.Text & Trim(定義.Teach(WKintPrnOptTeach(I).iNum).strName)
			If (STR1 <> "") Then
				Me.LblTeach.Text = Me.LblTeach.Text & "(" & STR1 & ")"
			End If
			If (I <> WKintPrnOptTeach(0).iNum) Then
				Me.LblTeach.Text = Me.LblTeach.Text & "、"
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Runs for any generated check box, taking its index from the Tag and ignoring index 0, the
	''' designer template. Checking asks for a unit count and assigns a rank, and unchecking removes
	''' the rank. Either way the ranked list and the label are rebuilt afterwards.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)  'チェックが変わった
		Dim Index As Integer = CInt(eventSender.Tag)
		Dim chkFlg As Integer
		Dim w_Buf As Integer
		Dim strTani As String
		If (Index <> 0) Then
			If (b2Flg = True) Then Exit Sub
			b2Flg = True
			strTani = ""
			If (chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked) Then
				If (b4Flg = True) Then
					b2Flg = False
					Exit Sub
				End If
				b4Flg = True
				gintSenLesson(Index).FLG = 1
				' A lesson with no stored unit count offers 3 in the prompt, and a count kept from
				' earlier is offered again.
				If (gintKTANI(Index) = 0) Then
					gintKTANI(Index) = 3
				End If
				w_Buf = -1
				On Error Resume Next
				' Repeats the prompt until the value is within 0..30. Full-width input is narrowed
				' and prefixed with "0", so Val turns "４" into 4 and "abc" or "-5" into 0, while
				' "45" asks again. An empty answer, including Cancel, leaves the loop with 0.
				Do While (0 > w_Buf Or w_Buf > 30)
					strTani = InputBox("単位数（時間数）を入力してください", "科目別の時数指定", Str(gintKTANI(Index)))
					If (strTani <> "") Then
						w_Buf = Val("0" & StrConv(Trim(strTani), vbNarrow))
					Else
						w_Buf = 0
						b4Flg = False
					End If
				Loop 
				' An empty answer undoes the check. The box is unchecked while b2Flg is still set,
				' so the nested state change returns at once.
				If (strTani <> "") Then
					gintKTANI(Index) = w_Buf
				Else
					gintSenLesson(Index).FLG = 0
					chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
					b2Flg = False
					b4Flg = False
					Exit Sub
				End If
				b4Flg = False
				If (gintSenLesson(Index).iJUN > 0) Then
					txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
				Else
					intTjunMax = intTjunMax + 1
					gintSenLesson(Index).iJUN = intTjunMax
					txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
				End If
				' The caption is cut to six characters and shows the unit count in parentheses, so
				' a lesson with 4 units ends in "(4)".
				chkSenPrn1(Index).Text = Trim(Strings.Left(定義.Lesson(Index).strName, 6)) & "(" & Trim(Str(gintKTANI(Index))) & ")"
			Else
				' Unchecking restores the short caption, but gintKTANI keeps the unit count for
				' the next check.
				chkSenPrn1(Index).Text = Trim(Strings.Left(定義.Lesson(Index).strName, 6))
				Call gintSenlessonD(Index)
			End If
			Call sworkSet()   '授業科目出力順を設定する
			Call lblPaint()
			
			b2Flg = False
			System.Windows.Forms.Application.DoEvents()
		End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Call MainAndSub.subHELPOpen("html/05045m9e.htm")
	End Sub
	
	''' <summary>
	''' Checks every lesson whose trimmed name contains the typed text. Each box that turns checked
	''' goes through the check handler and its unit prompt. Empty search text does nothing, and
	''' b3Flg blocks a second search while one runs.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Dim I As Integer
		Dim 柱 As Integer
		Dim w_Buf As String
		
		If (b3Flg = True) Then Exit Sub
		b3Flg = True
		On Error Resume Next
		Err.Clear()
		
		If (定義.gintLesson > 0) Then
			柱 = 0
			w_Buf = InputBox("検索する科目名称を入力してください" & Chr(13) & Chr(13) & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索", "")
			If (w_Buf <> "") Then
				For I = 1 To 定義.gintLesson
					If (InStr(Trim(定義.Lesson(I).strName), Trim(w_Buf)) <> 0) Then
						柱 = 1
						chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next 
				' 柱 stays 0 only when no name matched.
				If (柱 = 0) Then
					MsgBox("[" & w_Buf & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "科目名称の検索")
				End If
			End If
		End If
		
		b3Flg = False
		Err.Clear()
	End Sub
	
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
		Dim Index As Integer = CInt(eventSender.Tag)
		Dim I, J As Integer
		
		' Dispatches on the button's Tag: 0 confirm, 1 cancel, 2 check all, 3 uncheck all, 4 next
		' page.
		Select Case Index
			Case 0 '選択された科目を出力します
				J = 0
				For I = 1 To 定義.gintLesson
					If (chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked) Then
						J = J + 1
					End If
				Next 
				' Confirm needs between 1 and 32 checked lessons, matching sworkSet's cap. Only
				' then does closetype 1 make FormClosing commit.
				If (J = 0) Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
				Else
					If (J > 32) Then
						MsgBox("選択されている科目の数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Else
						closetype = 1
						Me.Close()
					End If
				End If
			Case 1 '取りやめます
				
				' Yes closes with closetype 2 (discard). No sets closetype -1, so FormClosing
				' vetoes the next close request once and resets it to 2.
				Select Case MsgBox("登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業・選択授業の新規登録")
					Case MsgBoxResult.Ok
						closetype = 2
						Me.Close()
					Case MsgBoxResult.Yes
						closetype = 2
						Me.Close()
					Case MsgBoxResult.Cancel
						closetype = -1
					Case MsgBoxResult.No
						closetype = -1
				End Select
			Case 2 'すべての科目にチェックをつけます
				' Checking all raises the unit prompt for each lesson that was not already
				' checked.
				For I = 1 To 定義.gintLesson
					chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
				Next 
			Case 3 '全ての科目のチェックをはずします
				For I = 1 To 定義.gintLesson
					chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next 
			Case 4 '表示頁切替
				' Hides the current page, advances PageNow with wrap-around to 1, and shows the
				' next page. Example with PagePer 40 and 90 lessons: pages show 1..40, 41..80 and
				' 81..90, then page 1 again. Exit For stops at the last lesson.
				For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If (I > 定義.gintLesson) Then
						Exit For
					End If
					chkSenPrn1(I).Visible = False
					txtSenPrin(I).Visible = False
				Next 
				PageNow = PageNow + 1
				If (PageMax < PageNow) Then
					PageNow = 1
				End If
				For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If (I > 定義.gintLesson) Then
						Exit For
					End If
					chkSenPrn1(I).Visible = True
					txtSenPrin(I).Visible = True
				Next 
		End Select
	End Sub
	
	Private Sub frmKLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		ReDim comSenPrn1(5)
		Dim cc As System.Windows.Forms.Control
		comSenPrn1(0) = _comSenPrn1_0
		comSenPrn1(1) = _comSenPrn1_1
		comSenPrn1(2) = _comSenPrn1_2
		comSenPrn1(3) = _comSenPrn1_3
		comSenPrn1(4) = _comSenPrn1_4
		comSenPrn1(5) = _comSenPrn1_5
		ReDim Option4(13)
		Option4(7) = _Option4_7
		Option4(10) = _Option4_10
		Option4(13) = _Option4_13
		' The layout loop indexes these arrays from 1 to gintLesson. Slot 0 receives the designer
		' controls further down and serves as the size template.
		Call CntMake.CheckBoxARM(chkSenPrn1, 定義.gintLesson)
		Call CntMake.TextBoxARM(txtSenPrin, 定義.gintLesson)
		Dim I, J As Integer
		
		intTjunMax = 0
		' gintSenLesson is re-dimensioned without Preserve, so each visit starts with no ranks or
		' flags. gintKTANI keeps earlier unit counts through Preserve.
		ReDim gintSenLesson(定義.gintLesson + 1) : ReDim Preserve gintKTANI(定義.gintLesson + 1)
		comSenPrn1(5).Visible = False    '変更教科ボタン
		On Error Resume Next
		'フォントサイズの初期設定　MM24
		
		'change禁止11 09/04/15
		gintFontRatioL = GetSetting("nordaLixT", "SIZE", "FontRatioL", 10)
		' Only these three ratios select a radio button, but any stored value still feeds the
		' formulas below.
		If (gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7) Then
			Option4(gintFontRatioL).Checked = True
		End If
		LowPer = 20 + 2 * (10 - gintFontRatioL)
		' Cases 1 and 4 pin the form to the left edge. Case 41 moves Command1 and shows the sixth
		' button, which otherwise stays hidden.
		Select Case gintPrnBANGO
			Case 1 'MC24
				Me.Left = 0  '画面のタイトルを位置を決める
				GoTo SYOKI
			Case 4 'MD24
				Me.Left = 0  '画面のタイトルを位置を決める
				GoTo SYOKI
			Case 7 'ME24
			Case 41 'NIF
				Me.Command1.Left = 360 '全範囲よりボタンを左
				Me.comSenPrn1(5).Visible = True    '変更教科ボタン
				
		End Select
SYOKI: 
		On Error Resume Next
		Me.Width = 0.06666666666666667 * ((15 * mdi2019.Width) - (300 / GSngSysFntHRatio)) 'Twips
		WidthMax = 15 * Me.Width '15/615*4800
		' With more than 16 lessons the width is set to hold Int(count / LowPer) + 1 columns. If
		' that reaches WidthMax, the width is cut to what fits and the form is pinned to the
		' top-left.
		If (定義.gintLesson > 16) Then
			Me.Width = 0.06666666666666667 * ((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 466.6666666666667 / GSngSysFntHRatio
		Else
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
			Me.Height = 506.6666666666667 / GSngSysFntHRatio
		End If
		If (15 * Me.Width >= WidthMax) Then
			Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * (1700) / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If (15 * Me.Width < 8300 / GSngSysFntHRatio) Then
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		' PageLow is how many columns fit, scaled by the font ratio. PageMax is the ceiling of
		' lessons over PagePer: 45 lessons with PagePer 40 give Int(44/40)+1 = 2 pages, and 40
		' lessons give 1. This PageMax replaces the one computed above.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintLesson - 1) / PagePer) + 1
		PageNow = 1
		If (PageMax > 1) Then
			Me.comSenPrn1(4).Visible = True    '表示頁切替ボタン
			Me.comSenPrn1(4).Enabled = True
			' Right-aligns the page button 200 twips from the form edge.
			Me.comSenPrn1(4).Left = 0.06666666666666667 * (WidthMax - 200 - (15 * comSenPrn1(4).Width))
		Else
			Me.comSenPrn1(4).Visible = False    '表示頁切替ボタン
			Me.comSenPrn1(4).Enabled = False
		End If
		chkSenPrn1(0) = _chkSenPrn1_0
		txtSenPrin(0) = _txtSenPrin_0
		For I = 1 To 定義.gintLesson
			If (定義.gintLColorFlg = 0) Then
				' Color flag 0 gives every caption the same fixed color; otherwise each lesson's
				' own color is used.
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(I).lngColor) 
			End If
			' Position in the page p = (I - 1) Mod PagePer gives row p Mod LowPer and column Int(p
			' / LowPer). Rows are 250 * 20 / LowPer twips apart below a 1000-twip top margin.
			' Example with LowPer 20 and PagePer 40: lesson 25 has p = 24, which is row 4, column
			' 1.
			chkSenPrn1(I).Top = 0.06666666666666667 * (((((I - 1) Mod PagePer) Mod LowPer) * 250) / (LowPer) * 20 + 1000) / GSngSysFntHRatio
			' A True comparison is -1, so at ratio 7 the divisor becomes LowPer - 1 (25 instead of
			' 26), which widens the columns. At ratio 10, columns are 1700 twips apart, starting
			' 700 twips in.
			chkSenPrn1(I).Left = 0.06666666666666667 * (Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn1(I).Text = Trim(定義.Lesson(I).strName)
			' A control is visible only when its page, Int((I - 1) / PagePer) + 1, equals PageNow.
			chkSenPrn1(I).Visible = (Int((I - 1) / PagePer) + 1 = PageNow)
			chkSenPrn1(I).TabIndex = I
			chkSenPrn1(I).Height = 15 * gintFontRatioL / 10
			txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, ((txtSenPrin(0).Font.SizeInPoints * gintFontRatioL) / 10))
			txtSenPrin(I).Height = 0.06666666666666667 * ((15 * txtSenPrin(0).Height * gintFontRatioL) / 10)
			txtSenPrin(I).Width = 0.06666666666666667 * ((15 * txtSenPrin(0).Width * (10 + gintFontRatioL)) / 20)
			chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, ((chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL) / 10))
			chkSenPrn1(I).Height = 0.06666666666666667 * ((15 * chkSenPrn1(0).Height * gintFontRatioL) / 10)
			' True is -1 here as well: any ratio other than 10 adds 50 twips of width, and ratio
			' 13 adds another 250.
			chkSenPrn1(I).Width = 0.06666666666666667 * (((15 * chkSenPrn1(0).Width * gintFontRatioL) / 10) - ((gintFontRatioL <> 10) * 50) - ((gintFontRatioL = 13) * 250))
			' Names of six or more characters get a tooltip with the full name and a font 2 points
			' smaller. Names of nine or more lose another 1.5 points.
			If Not (Len(Trim(定義.Lesson(I).strName)) < 6) Then
				Call ToolTip1.SetToolTip(chkSenPrn1(I), Trim(定義.Lesson(I).strName))
				chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
				If Not (Len(Trim(定義.Lesson(I).strName)) < 9) Then
					chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
				End If
			End If
			txtSenPrin(I).Top = 0.06666666666666667 * (((((I - 1) Mod PagePer) Mod LowPer) * 250) / (LowPer) * 20 + 1000) / GSngSysFntHRatio
			' The rank box sits in the same row, 400 twips left of its check box.
			txtSenPrin(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20) + 300) / GSngSysFntHRatio
			txtSenPrin(I).Visible = (Int((I - 1) / PagePer) + 1 = PageNow)
			txtSenPrin(I).TabIndex = I
			txtSenPrin(I).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
			' A rank outside 1..gintLesson is reset to 0 and shown blank.
			If (gintSenLesson(I).iJUN > 0 And gintSenLesson(I).iJUN <= 定義.gintLesson) Then
				txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
			Else
				gintSenLesson(I).iJUN = 0
				txtSenPrin(I).Text = ""
			End If
			' CheckState.Unchecked is 0, so FLG 0 or 1 maps straight to Unchecked or Checked.
			chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Unchecked + gintSenLesson(I).FLG
		Next 
		' Teachers are listed here without lessons; lblPaint adds the lessons once they are
		' ranked.
		Me.LblTeach.Text = " "
		For J = 1 To WKintPrnOptTeach(0).iNum
			Me.LblTeach.Text = Me.LblTeach.Text & Trim(定義.Teach(WKintPrnOptTeach(J).iNum).strName)
			If (J <> WKintPrnOptTeach(0).iNum) Then
				Me.LblTeach.Text = Me.LblTeach.Text & "、"
			End If
		Next 
		' The per-lesson handlers are passed on only after the loop has set the initial check
		' states and texts.
		Call ControlCheckStateChanged(chkSenPrn1, AddressOf Me.chkSenPrn1_CheckStateChanged)
		Call ControlEnter(txtSenPrin, AddressOf Me.txtSenPrin_Enter)
		Call ControlKeyPress(txtSenPrin, AddressOf Me.txtSenPrin_KeyPress)
		Call ControlLeave(txtSenPrin, AddressOf Me.txtSenPrin_Leave)
		Me.Controls.AddRange(txtSenPrin) 
		Me.Controls.AddRange(chkSenPrn1)
	End Sub
	
	''' <summary>
	''' Repeats Load's sizing, paging and layout for the current font ratio and is called from
	''' Option4_CheckedChanged. It keeps PageNow while it is still in range, and it stops after
	''' paging when the form is hidden.
	''' </summary>
	Private Sub frmKLessonSEL_Paint(ByVal eventSender As Object)
		Dim I As Integer
		
		On Error Resume Next
		Me.Width = 0.06666666666666667 * ((15 * mdi2019.Width) - (300 / GSngSysFntHRatio)) 'Twips
		WidthMax = 15 * Me.Width '15/615*4800
		If (定義.gintLesson > 16) Then
			Me.Width = 0.06666666666666667 * ((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 466.6666666666667 / GSngSysFntHRatio
		Else
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
			Me.Height = 506.6666666666667 / GSngSysFntHRatio
		End If
		If (15 * Me.Width >= WidthMax) Then
			Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * (1700) / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If (15 * Me.Width < 8300 / GSngSysFntHRatio) Then
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintLesson - 1) / PagePer) + 1
		' A page that no longer exists after re-paging falls back to page 1.
		If (PageNow > PageMax Or PageNow <= 0) Then
			PageNow = 1
		End If
		If (PageMax > 1) Then
			Me.comSenPrn1(4).Visible = True    '表示頁切替ボタン
			Me.comSenPrn1(4).Enabled = True
			Me.comSenPrn1(4).Left = 0.06666666666666667 * (WidthMax - 200 - (15 * comSenPrn1(4).Width))
		Else
			Me.comSenPrn1(4).Visible = False    '表示頁切替ボタン
			Me.comSenPrn1(4).Enabled = False
		End If
		If (Not Me.Visible) Then Exit Sub
		For I = 1 To 定義.gintLesson
			If (定義.gintLColorFlg = 0) Then
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(I).lngColor)
			End If
			chkSenPrn1(I).Top = 0.06666666666666667 * (((((I - 1) Mod PagePer) Mod LowPer) * 250) / (LowPer) * 20 + 1000) / GSngSysFntHRatio
			chkSenPrn1(I).Left = 0.06666666666666667 * (Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn1(I).Text = Trim(定義.Lesson(I).strName)
			chkSenPrn1(I).Visible = (Int((I - 1) / PagePer) + 1 = PageNow)
			chkSenPrn1(I).TabIndex = I
			chkSenPrn1(I).Height = 15 * gintFontRatioL / 10
			txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, ((txtSenPrin(0).Font.SizeInPoints * gintFontRatioL) / 10))
			txtSenPrin(I).Height = 0.06666666666666667 * ((15 * txtSenPrin(0).Height * gintFontRatioL) / 10)
			txtSenPrin(I).Width = 0.06666666666666667 * ((15 * txtSenPrin(0).Width * (10 + gintFontRatioL)) / 20)
			chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, ((chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL) / 10))
			chkSenPrn1(I).Height = 0.06666666666666667 * ((15 * chkSenPrn1(0).Height * gintFontRatioL) / 10)
			chkSenPrn1(I).Width = 0.06666666666666667 * (((15 * chkSenPrn1(0).Width * gintFontRatioL) / 10) - ((gintFontRatioL <> 10) * 50) - ((gintFontRatioL = 13) * 250))
			If Not (Len(Trim(定義.Lesson(I).strName)) < 6) Then
				Call ToolTip1.SetToolTip(chkSenPrn1(I), Trim(定義.Lesson(I).strName))
				chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
				If Not (Len(Trim(定義.Lesson(I).strName)) < 9) Then
					chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
				End If
			End If
			txtSenPrin(I).Top = 0.06666666666666667 * (((((I - 1) Mod PagePer) Mod LowPer) * 250) / (LowPer) * 20 + 1000) / GSngSysFntHRatio
			txtSenPrin(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20) + 300) / GSngSysFntHRatio
			txtSenPrin(I).Visible = (Int((I - 1) / PagePer) + 1 = PageNow)
			txtSenPrin(I).TabIndex = I
			If (gintSenLesson(I).iJUN > 0 And gintSenLesson(I).iJUN <= 定義.gintLesson) Then
				txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
			Else
				gintSenLesson(I).iJUN = 0
				txtSenPrin(I).Text = ""
			End If
			chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Unchecked + gintSenLesson(I).FLG
		Next 
	End Sub
	
	''' <summary>
	''' First copies every box's check state into gintSenLesson().FLG, even when cancelling.
	''' closetype -1 vetoes the close once, and 2 re-enables the MDI parent and lets the form close.
	''' Otherwise at least one checked lesson is required. The ranked list is then rebuilt as in
	''' sworkSet, and the class selection dialog is shown modally.
	''' </summary>
	Private Sub frmKLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim I, J, K, L As Integer
		
		If (closetype = -1) Then
			eventArgs.Cancel = 1
			closetype = 2
			Exit Sub
		End If
		J = 0
		For I = 1 To 定義.gintLesson
			If (chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked) Then
				gintSenLesson(I).FLG = 1
				J = J + 1
			Else
				gintSenLesson(I).FLG = 0
			End If
		Next 
		If (closetype = 2) Then
			mdi2019.Enabled = True
			Exit Sub
		End If
		If (J = 0) Then
			MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
			eventArgs.Cancel = 1
			Exit Sub
		End If
		ReDim WKintPrnOptLesson(定義.gintLesson + 1)  'まず全部クリアする
		
		' Unlike sworkSet, this caps intTjunMax itself.
		If (intTjunMax > 32) Then
			intTjunMax = 32
		End If
		For I = 1 To 定義.gintLesson
			If (I <= intTjunMax) Then
				For K = 1 To 定義.gintLesson
					If (gintSenLesson(K).iJUN = I) Then
						WKintPrnOptLesson(I) = gintSenLesson(K).Clones
						WKintPrnOptLesson(I).iNum = K
						Exit For
					End If
				Next 
			Else
				WKintPrnOptLesson(I).FLG = 0
				WKintPrnOptLesson(I).iNum = 0
			End If
		Next 
		If (intTjunMaxMAX < intTjunMax) Then
			intTjunMaxMAX = intTjunMax
		End If
		WKintPrnOptLesson(0).iNum = intTjunMax

		' ShowDialog blocks, so this close finishes only after the class dialog returns.
		Me.Visible = False
		frmKClassSEL.ShowDialog(mdi2019)
	End Sub
	
	''' <summary>
	''' CheckedChanged also fires for the button being unchecked, so only the newly checked one
	''' acts. Its Tag becomes the font ratio, which is saved with SaveSetting, and then LowPer and
	''' the layout are recomputed.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		If Not eventSender.Checked Then Exit Sub
		Dim Index As Integer = CInt(eventSender.Tag)
		Dim Value As Integer
		
		Value = Index
		gintFontRatioL = Value
		'change禁止 11 09/04/15
		SaveSetting("nordaLixT", "SIZE", "FontRatioL", gintFontRatioL)
		LowPer = 20 + 2 * (10 - gintFontRatioL)
		PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * (1700) / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
		Call frmKLessonSEL_Paint(Me)
	End Sub
	
	''' <summary>
	''' Entering an empty rank box checks its lesson, which runs the unit prompt and appends a rank.
	''' AcceptButton and CancelButton are cleared so Enter and Esc reach txtSenPrin_KeyPress;
	''' txtSenPrin_Leave restores them.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		Dim Index As Integer = CInt(eventSender.Tag)
		If (bFlg = True) Then Exit Sub
		bFlg = True
		If (txtSenPrin(Index).Text = "") Then
			chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
		End If
		AcceptButton = Nothing
		CancelButton = Nothing
		Text_Sel(txtSenPrin(Index))
		
		bFlg = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Enter commits the typed rank through txtSenPrin_Leave and moves focus to the confirm button.
	''' Esc first puts back the stored rank and then does the same. Chr(0) with Handled keeps the
	''' text box from processing the key.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = CInt(eventSender.Tag)
		If (KeyAscii = 13) Then
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		ElseIf (KeyAscii = 27) Then 
			txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			comSenPrn1(0).Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If (KeyAscii = 0) Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Narrows full-width digits. An empty box unchecks the lesson, and the check handler drops its
	''' rank; any other value is clamped and applied through gintSenlessonR. Example with intTjunMax
	''' 5: typing 9 becomes 5, and typing 0 or letters restores the stored rank.
	''' </summary>
	Private Sub txtSenPrin_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		Dim Index As Integer = CInt(eventSender.Tag)
		Dim lngTJ As Integer
		' Returns early while the unit prompt holds b4Flg or while this handler is already
		' running.
		If (b4Flg = True) Then Exit Sub
		b4Flg = True
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow)
		If (txtSenPrin(Index).Text = "") Then
			chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			If (Val(txtSenPrin(Index).Text) > intTjunMax) Then
				txtSenPrin(Index).Text = Trim(Str(intTjunMax))
			ElseIf (Val(txtSenPrin(Index).Text) < 1) Then
				txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
			End If
			Call gintSenlessonR(Index)
		End If
		AcceptButton = _comSenPrn1_0
		CancelButton = _comSenPrn1_1
		Call sworkSet()   '授業科目出力順を設定する
		Call lblPaint()
		
		b4Flg = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Disposes the generated controls, including slot 0, which holds the designer template
	''' controls.
	''' </summary>
	Private Sub frmKLessonSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Array.ForEach(Me.txtSenPrin, Sub(tBox As TextBox) tBox.Dispose())
		Array.ForEach(Me.chkSenPrn1, Sub(cBox As CheckBox) cBox.Dispose())
	End Sub
End Class
