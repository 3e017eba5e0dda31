' Lets the user choose which teachers to include and in what order, with one checkbox and one
' order-number box per teacher laid out in columns and pages. Each teacher's selection flag and
' order number live in prin.gintSenTeach, which shares its index with the control arrays and
' 定義.Teach. Checking a teacher appends it to the end of the order, unchecking or clearing its box
' removes it and closes the gap, and typing a number moves it while shifting the others. The
' select-all, attribute-combo and name-search actions only change checkboxes, so all renumbering
' runs through the checkbox handler. On close, closetype decides between returning to
' frmAutoReport and packing the chosen teachers, in order, into prin.WKintPrnOptTeach before
' opening frmTClassSEL.
Option Strict Off
Option Explicit On
Friend Class frmTTeachSEL
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Number of teachers per page, equal to PageLow columns times LowPer rows.
	''' </summary>
	Private PagePer As Integer
	Private PageMax As Integer
	''' <summary>
	''' Number of columns on one page.
	''' </summary>
	Private PageLow As Integer
	''' <summary>
	''' One-based page currently shown, cycled by the page-switch button.
	''' </summary>
	Private PageNow As Integer
	''' <summary>
	''' Rows per column, set from the font ratio: 14 at 13, 20 at 10 and 26 at 7.
	''' </summary>
	Private LowPer As Integer
	Private teaRes As Integer
	Private teaSelLoad As Integer
	''' <summary>
	''' Highest order number handed out; a newly checked teacher gets the next one, and typed
	''' numbers are clamped to it.
	''' </summary>
	Private intTjunMax As Integer
	Public txtSenPrin() As System.Windows.Forms.TextBox 'セル共有
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	''' <summary>
	''' 1 proceeds to class selection, 2 abandons the run, and -1 makes the next close attempt
	''' cancel itself once and reset to 2.
	''' </summary>
	Private closetype As Integer = 2
	''' <summary>
	''' Set only at the end of Load, so combo and font-option events raised while the form is being
	''' built are ignored.
	''' </summary>
	Private sFin As Boolean = False
	Private WidthMax As Integer

	''' <summary>
	''' Moves teacher iTD to the order number typed in its box and shifts the selected teachers in
	''' between by one. Moving 5 to 2 turns 2, 3 and 4 into 3, 4 and 5. The mover is skipped because
	''' its own number sits outside the half-open range.
	''' </summary>
	Private Sub gintSenTeachR(ByVal iTD As Integer)
		Dim I As Integer
		Dim [iS] As Integer
		Dim [iF] As Integer
		If prin.gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			[iS] = CInt(Val(txtSenPrin(iTD).Text))
			[iF] = prin.gintSenTeach(iTD).iJUN

			For I = 1 To 定義.gintTeach
				If prin.gintSenTeach(I).FLG = 1 Then
					If prin.gintSenTeach(I).iJUN >= [iS] And prin.gintSenTeach(I).iJUN < [iF] Then
						prin.gintSenTeach(I).iJUN = prin.gintSenTeach(I).iJUN + 1
						txtSenPrin(I).Text = Trim(Str(prin.gintSenTeach(I).iJUN))
					End If
				End If
			Next I
			prin.gintSenTeach(iTD).iJUN = [iS]
		ElseIf prin.gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
			[iS] = prin.gintSenTeach(iTD).iJUN
			[iF] = CInt(Val(txtSenPrin(iTD).Text))
			For I = 1 To 定義.gintTeach
				If prin.gintSenTeach(I).FLG = 1 Then
					If prin.gintSenTeach(I).iJUN > [iS] And prin.gintSenTeach(I).iJUN <= [iF] Then
						prin.gintSenTeach(I).iJUN = prin.gintSenTeach(I).iJUN - 1
						txtSenPrin(I).Text = Trim(Str(prin.gintSenTeach(I).iJUN))
					End If
				End If
			Next I
			prin.gintSenTeach(iTD).iJUN = [iF]
		End If
	End Sub

	''' <summary>
	''' Drops teacher iTD from the order, closes the gap and recomputes intTjunMax as the largest
	''' remaining number. Removing 3 from 1 to 5 turns 4 and 5 into 3 and 4, so the maximum becomes
	''' 4. Unlike the move, the shift ignores FLG.
	''' </summary>
	Private Sub gintSenTeachD(ByVal iTD As Integer)
		Dim I As Integer
		Dim [iS] As Integer
		Dim j As Integer = 0
		[iS] = prin.gintSenTeach(iTD).iJUN
		prin.gintSenTeach(iTD).iJUN = 0
		prin.gintSenTeach(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		For I = 1 To 定義.gintTeach
			If [iS] <= prin.gintSenTeach(I).iJUN Then
				prin.gintSenTeach(I).iJUN = prin.gintSenTeach(I).iJUN - 1
				txtSenPrin(I).Text = Trim(Str(prin.gintSenTeach(I).iJUN))
			End If
			If prin.gintSenTeach(I).iJUN > j Then j = prin.gintSenTeach(I).iJUN
		Next I
		intTjunMax = j
	End Sub

	''' <summary>
	''' The control's Tag holds the array index. A teacher that already has a number keeps it when
	''' checked again; otherwise it is appended as intTjunMax + 1.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = CInt(eventSender.Tag)
		If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			prin.gintSenTeach(Index).FLG = 1
			If prin.gintSenTeach(Index).iJUN > 0 Then
				txtSenPrin(Index).Text = Trim(Str(prin.gintSenTeach(Index).iJUN))
			Else
				intTjunMax = intTjunMax + 1
				prin.gintSenTeach(Index).iJUN = intTjunMax
				txtSenPrin(Index).Text = Trim(Str(prin.gintSenTeach(Index).iJUN))
			End If
		Else
			Call gintSenTeachD(Index)
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Index 1 is the inserted heading item, so only the entries after it act. Confirming checks
	''' every teacher whose strZoku2 contains the item text, compared without regard to case, and
	''' each check appends that teacher through the checkbox handler.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		Dim I As Integer
		Dim Mak As Integer
		If sFin = False Then Exit Sub
		'コンボのロック中は変化を無視する
		If Combo1.Enabled = False Then Exit Sub
		Mak = 2
		If Combo1.SelectedIndex > 1 Then
			Select Case MsgBox(CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
				Case MsgBoxResult.Ok
					Mak = 0
					For I = 1 To 定義.gintTeach
						If InStr(1, 定義.Teach(I).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
							chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
							Mak = 1
						End If
					Next I
				Case MsgBoxResult.Cancel
			End Select
		End If
	End Sub

	''' <summary>
	''' Same as the other combo but matches strZoku1. Mak stays 0 only when the user confirmed and
	''' no teacher matched, which is the one case that shows the not-found message.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		Dim I As Integer
		Dim Mak As Integer
		If sFin = False Then Exit Sub
		'コンボのロック中は変化を無視する
		If Combo2.Enabled = False Then Exit Sub
		Mak = 2
		'先生の選択
		If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
			Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
				Case MsgBoxResult.Ok
					Mak = 0
					For I = 1 To 定義.gintTeach
						If InStr(1, 定義.Teach(I).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
							chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
							Mak = 1
						End If
					Next I
				Case MsgBoxResult.Cancel
			End Select
		End If
		If Mak = 0 Then _
		MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Call MainAndSub.subHELPOpen("html/05051xv4.htm")
	End Sub

	Private searchRunning As Boolean
	'先生名称検索
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Dim ssW As String
		Dim I As Integer
		Dim Mak As Integer
		' searchRunning blocks a second search while the input box or message is open. The error path clears
		' it too.
		If searchRunning = True Then Exit Sub
		searchRunning = True
		Err.Clear()
		On Error GoTo Command6_Click_Rte
		' An empty reply, which includes pressing Cancel on the input box, does nothing. The match
		' is any position within the trimmed name.
		If 定義.gintTeach > 0 Then
			Mak = 0
			ssW = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索")
			If ssW <> "" Then
				For I = 1 To 定義.gintTeach
					If InStr(Trim(定義.Teach(I).strName), Trim(ssW)) <> 0 Then
						Mak = 1
						chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next I
				If Mak = 0 Then
					MsgBox("[" & ssW & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
				End If
			End If
		End If
		searchRunning = False
		Err.Clear()
		System.Windows.Forms.Application.DoEvents()
		Exit Sub

Command6_Click_Rte:
		MsgBox("先生名称の検索" & vbCrLf & "----エラーが発生しました---" & Err.Description, MsgBoxStyle.OkOnly, "システムエラー")
		Err.Clear()
		searchRunning = False
	End Sub

	''' <summary>
	''' The Tag of each button picks the action. Next and Cancel only set closetype and close; the
	''' real work happens in FormClosing.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_5.Click, _comSenPrn1_4.Click
		Dim ac As Integer
		Dim ai As Integer
		Select Case CInt(eventSender.Tag)
			Case 0 '次へ
				ac = 0
				For ai = 1 To 定義.gintTeach
					If chkSenPrn1(ai).CheckState = System.Windows.Forms.CheckState.Checked Then ac = ac + 1
				Next ai
				' Next requires at least one checked teacher, and the form stays open without one.
				If ac = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				End If
				closetype = 1
				Me.Close()
			Case 1 'キャンセル
				Select Case MsgBox("先生などの設定を行わずに試験時間割の作成を終わりますか", MsgBoxStyle.YesNo, "メッセージ")
					Case MsgBoxResult.Ok, MsgBoxResult.Yes
						closetype = 2
						Me.Close()
					' Answering No stores -1, so the next close through the window frame is
					' refused once.
					Case MsgBoxResult.Cancel, MsgBoxResult.No
						closetype = -1
				End Select
			' Select-all and clear-all go through every checkbox, so each change appends or
			' removes a number in turn.
			Case 2 '全選択
				For ai = 1 To 定義.gintTeach
					chkSenPrn1(ai).CheckState = System.Windows.Forms.CheckState.Checked
				Next ai
			Case 3 '全解除
				For ai = 1 To 定義.gintTeach
					chkSenPrn1(ai).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next ai
			' Hides the current page's range, advances with wrap-around and shows the new range.
			' With 40 per page and 50 teachers, page 2 covers 41 to 50 and the loop stops at 51.
			Case 4 '表示切替
				For ai = (PageNow - 1) * PagePer + 1 To (PageNow) * PagePer
					If ai > 定義.gintTeach Then Exit For
					chkSenPrn1(ai).Visible = False
					txtSenPrin(ai).Visible = False
				Next ai
				PageNow = PageNow + 1
				If PageMax < PageNow Then
					PageNow = 1
				End If
				For ai = (PageNow - 1) * PagePer + 1 To (PageNow) * PagePer
					If ai > 定義.gintTeach Then Exit For
					chkSenPrn1(ai).Visible = True
					txtSenPrin(ai).Visible = True
				Next ai
				System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Builds the control arrays, assigns order numbers 1, 2, … to the teachers and lays out the
	''' grid. Element 0 of each array is the designer control, whose font and size serve as the
	''' template for scaling the others.
	''' </summary>
	Private Sub frmTTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim I As Integer
		Dim J As Integer
		teaSelLoad = 0
		Call CntMake.TextBoxARM(txtSenPrin, 定義.gintTeach) 'セル共有
		Call CntMake.CheckBoxARM(chkSenPrn1, 定義.gintTeach)
		intTjunMax = 0
		txtSenPrin(0) = _txtSenPrin_0
		chkSenPrn1(0) = _chkSenPrn1_0
		' One slot per teacher, indexed from 1 like 定義.Teach.
		ReDim prin.gintSenTeach(定義.gintTeach + 1)
		_comSenPrn1_5.Visible = False
		'変更分配置
		Combo2.Enabled = False
		Call sComb2Set(Combo2, "")
		Combo2.Items.Insert(1, "学年指定")
		Combo2.SelectedIndex = 1 '学年
		Combo2.Enabled = True
		Combo1.Enabled = False
		Call sComb1Set(Combo1, "")
		Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
		Combo1.SelectedIndex = 1  '管理分類など
		Combo1.Enabled = True

		' Checking an option fires its handler, which saves the same value and returns early
		' because sFin is still False.
		gintFontRatioT = CShort(GetSetting(AppName:="nordaLixT", Section:="SIZE", Key:="FontRatioT", Default:="10"))
		Select Case gintFontRatioT '文字サイズ
			Case 13
				_Option4_13.Checked = True
			Case 10
				_Option4_10.Checked = True
			Case 7
				_Option4_7.Checked = True
			Case Else

		End Select
		LowPer = 20 + 2 * (10 - gintFontRatioT)
		Select Case prin.gintPrnBANGO
			Case 41
				Me.Command1.Left = 360
				_comSenPrn1_5.Visible = True
			Case 4
			Case 7
			Case 1
		End Select
		' The width steps below only decide the form size; PageMax is recomputed afterwards from
		' PagePer, replacing the value set in this block.
		On Error Resume Next
		Width = 0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		WidthMax = 15 * Width
		If 定義.gintTeach > 16 Then
			Width = 0.06666666666666667 * ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Height = 480 / GSngSysFntHRatio
		Else
			Width = Int(16600 / 30) / GSngSysFntHRatio
			Height = Int(11200 / 30) / GSngSysFntHRatio
		End If
		If 15 * Width >= WidthMax Then
			Width = 0.06666666666666667 * ((Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Width) + 1)
			Top = 0
			Left = 0
		Else
			PageMax = 1
		End If

		If 15 * Width < 8300 / GSngSysFntHRatio Then Width = Int(16600 / 30) / GSngSysFntHRatio

		WidthMax = 15 * Width

		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
		' PagePer is PageLow columns of LowPer rows. PageMax = Int((n - 1) / PagePer) + 1, so 50
		' teachers at 40 per page give 2 pages.
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
		PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = 0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		J = 0
		' Position is row = (I - 1) Mod PagePer Mod LowPer and column = Int(((I - 1) Mod PagePer)
		' / LowPer). With 20 rows and 40 per page, teacher 45 lands on page 2, row 4, column 0.
		For I = 1 To 定義.gintTeach
			If 定義.gintTColorFlg = 0 Then
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(I).lngColor)
			End If
			chkSenPrn1(I).Top = 0.06666666666666667 * ((((I - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio)
			' A VB True is -1, so at font ratio 7 the column pitch is divided by LowPer - 1.
			chkSenPrn1(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio)
			chkSenPrn1(I).Text = Trim(定義.Teach(I).strName)
			chkSenPrn1(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
			chkSenPrn1(I).TabIndex = I
			chkSenPrn1(I).Height = 13.333333333333334 / GSngSysFntHRatio
			txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
			txtSenPrin(I).Height = 0.06666666666666667 * (15 * txtSenPrin(0).Height * gintFontRatioT / 10)
			txtSenPrin(I).Width = 0.06666666666666667 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20)
			chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
			chkSenPrn1(I).Height = 0.06666666666666667 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10)
			' Since True is -1, subtracting the comparisons widens the box by 50 when the ratio is
			' not 10 and by a further 280 at 13.
			chkSenPrn1(I).Width = 0.06666666666666667 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280)
			' Names of 6 or more characters get a tooltip and a 2-point smaller font; names of 9
			' or more lose another 1.5 points.
			If Len(Trim(定義.Teach(I).strName)) >= 6 Then
				ToolTip1.SetToolTip(chkSenPrn1(I), Trim(定義.Teach(I).strName))
				chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
				If Len(Trim(定義.Teach(I).strName)) >= 9 Then
					chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
				End If
			End If
			txtSenPrin(I).Top = 0.06666666666666667 * ((((I - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio)
			txtSenPrin(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 300) / GSngSysFntHRatio)
			txtSenPrin(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
			txtSenPrin(I).TabIndex = I
			txtSenPrin(I).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
			' Teachers named 担任 or ダミー start unchecked with order 0; all others get consecutive
			' numbers in list order.
			If Trim(定義.Teach(I).strName) = "担任" Or Trim(定義.Teach(I).strName) = "ダミー" Then
				prin.gintSenTeach(I).iJUN = 0
				prin.gintSenTeach(I).FLG = 0
			Else
				J = J + 1
				prin.gintSenTeach(I).iJUN = J
				prin.gintSenTeach(I).FLG = 1
			End If
			' Removing each handler before adding it keeps one copy attached. The check state is
			' set while its handler is detached, so loading does not append numbers a second time.
			RemoveHandler txtSenPrin(I).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(I).Leave, AddressOf txtSenPrin_Leave
			RemoveHandler txtSenPrin(I).KeyPress, AddressOf txtSenPrin_KeyPress
			txtSenPrin(I).Text = Trim(Str(prin.gintSenTeach(I).iJUN))
			AddHandler txtSenPrin(I).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(I).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(I).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler chkSenPrn1(I).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
			' FLG 0 and 1 match the Unchecked and Checked enum values.
			chkSenPrn1(I).CheckState = prin.gintSenTeach(I).FLG
			AddHandler chkSenPrn1(I).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
		Next I
		Me.Controls.AddRange(chkSenPrn1)
		Me.Controls.AddRange(txtSenPrin)
		intTjunMax = J
		sFin = True
	End Sub 'フォーム

	''' <summary>
	''' Redoes the layout for the current font ratio while keeping the selection; it is called from
	''' the font-option handler, not by a paint event. PageNow is kept when it is still within
	''' range.
	''' </summary>
	Private Sub frmTTeachSEL_Paint(ByVal eventSender As System.Object)
		Dim I As Integer
		teaSelLoad = 0
		On Error Resume Next
		Width = 0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		WidthMax = 15 * Width
		If 定義.gintTeach > 16 Then
			Width = 0.06666666666666667 * ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Height = 480 / GSngSysFntHRatio
		Else
			Width = Int(16600 / 30) / GSngSysFntHRatio
			Height = Int(11200 / 30) / GSngSysFntHRatio
		End If
		If 15 * Width >= WidthMax Then
			Width = 0.06666666666666667 * ((Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Width) + 1)
			Top = 0
			Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Width < 8300 / GSngSysFntHRatio Then Width = Int(16600 / 30) / GSngSysFntHRatio
		WidthMax = 15 * Width

		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = 0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		' A hidden form only gets its page count and switch button updated.
		If Me.Visible = False Then Exit Sub
		For I = 1 To 定義.gintTeach
			If 定義.gintTColorFlg = 0 Then
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(I).lngColor)
			End If
			chkSenPrn1(I).Top = 0.06666666666666667 * ((((I - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio)
			chkSenPrn1(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio)
			chkSenPrn1(I).Text = Trim(定義.Teach(I).strName)
			chkSenPrn1(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
			chkSenPrn1(I).TabIndex = I
			' The font is first reset from the template, so the name-length shrink below does not
			' build up over repeated calls.
			chkSenPrn1(I).Font = CFontSize(chkSenPrn1(0).Font, chkSenPrn1(0).Font.SizeInPoints)
			chkSenPrn1(I).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
			txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
			txtSenPrin(I).Height = 0.06666666666666667 * (15 * txtSenPrin(0).Height * gintFontRatioT / 10)
			txtSenPrin(I).Width = 0.06666666666666667 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20)
			chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
			chkSenPrn1(I).Height = 0.06666666666666667 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10) * GSngSysFntHRatio
			chkSenPrn1(I).Width = 0.06666666666666667 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280)
			If Len(Trim(定義.Teach(I).strName)) >= 6 Then
				ToolTip1.SetToolTip(chkSenPrn1(I), Trim(定義.Teach(I).strName))
				chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
				If Len(Trim(定義.Teach(I).strName)) >= 9 Then
					chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
				End If
			End If
			txtSenPrin(I).Top = 0.06666666666666667 * ((((I - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio)
			txtSenPrin(I).Left = 0.06666666666666667 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 300) / GSngSysFntHRatio)
			txtSenPrin(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
			txtSenPrin(I).TabIndex = I
			txtSenPrin(I).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
			' Order numbers outside 1 to the teacher count are cleared to 0 and shown blank.
			If prin.gintSenTeach(I).iJUN > 0 And prin.gintSenTeach(I).iJUN <= 定義.gintTeach Then
				txtSenPrin(I).Text = Trim(Str(prin.gintSenTeach(I).iJUN))
			Else
				prin.gintSenTeach(I).iJUN = 0
				txtSenPrin(I).Text = ""
			End If
			chkSenPrn1(I).CheckState = prin.gintSenTeach(I).FLG
		Next I
	End Sub

	'フォームクローズ
	Private Sub frmTTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' The vetoed close resets closetype to 2, so a later close abandons the run.
		If closetype = -1 Then
			eventArgs.Cancel = True
			closetype = 2
		Else
			Dim I, J As Integer
			' FLG is taken from the checkboxes at this moment, regardless of any earlier edits.
			For I = 1 To 定義.gintTeach
				If chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked Then
					prin.gintSenTeach(I).FLG = 1
				Else
					prin.gintSenTeach(I).FLG = 0
				End If
			Next
			If closetype = 2 Then '印刷中止
				'予約処理の未設定のプロンプトを表示する
				mdi2019.Enabled = True
				gintDAME = 0
				Call frmAutoReport.Show()                'リセット
				Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
			Else
				ReDim prin.WKintPrnOptTeach(定義.gintTeach + 1)
				For I = 1 To 定義.gintTeach
					If I <= intTjunMax Then
						For J = 1 To 定義.gintTeach
							If prin.gintSenTeach(J).iJUN = I Then
								prin.WKintPrnOptTeach(I) = prin.gintSenTeach(J).Clones
								prin.WKintPrnOptTeach(I).iNum = J
								' Stops at the first teacher holding this order number.
								GoTo SKPTEac
							End If
						Next J
					Else
						prin.WKintPrnOptTeach(I).FLG = 0
						prin.WKintPrnOptTeach(I).iNum = 0
					End If
SKPTEac:
				Next I
				' Slot 0 carries the number of ordered teachers.
				prin.WKintPrnOptTeach(0).iNum = intTjunMax
				Me.Visible = False
				Call frmTClassSEL.ShowDialog(mdi2019)
			End If
		End If
	End Sub

	''' <summary>
	''' The option's Tag holds the font ratio. It is saved as a user setting and LowPer is
	''' recomputed before the relayout.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		Dim I As Integer
		If eventSender.Checked Then
			I = CInt(eventSender.Tag)

			gintFontRatioT = I
			SaveSetting(AppName:="nordaLixT", Section:="SIZE", Key:="FontRatioT", Setting:=gintFontRatioT)
			LowPer = 20 + 2 * (10 - gintFontRatioT)
			PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Width) + 1)
			If sFin = False Then Exit Sub
			Call frmTTeachSEL_Paint(Me)
		End If
	End Sub

	'分類名変更中はAcceptとCancelを無効にする
	Private enterRunning As Boolean
	''' <summary>
	''' Entering an empty box checks that teacher first. Accept and Cancel are cleared so that Enter
	''' and Esc reach KeyPress instead of pressing Next or Cancel; Leave restores them.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		' enterRunning stops re-entry while checking the box raises further events. Entering an empty box
		' checks the teacher, which appends a number.
		If enterRunning = True Then Exit Sub
		enterRunning = True
		If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing
		Call Text_Sel(txtSenPrin(Index))
		enterRunning = False
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Enter commits the typed number and moves focus to Next. Esc first restores the stored
	''' number, so the commit moves nothing. A key set to 0 is marked handled, which keeps it out of
	''' the box.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = 13 Then
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		ElseIf KeyAscii = 27 Then
			txtSenPrin(Index).Text = Trim(Str(prin.gintSenTeach(Index).iJUN))
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private leaveRunning As Boolean
	''' <summary>
	''' Converts full-width digits to half-width so Val reads them, then clears or moves the
	''' teacher. Input is clamped to 1 to intTjunMax: with a maximum of 5, typing 9 gives 5, and
	''' typing 0 or text gives 1.
	''' </summary>
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		' Blocks nested runs while the uncheck or renumbering raises further control events. When
		' Enter has already committed, the later real Leave finds the stored number unchanged.
		If leaveRunning = True Then Exit Sub
		leaveRunning = True
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 0)
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			If Val(txtSenPrin(Index).Text) > intTjunMax Then
				txtSenPrin(Index).Text = Trim(Str(intTjunMax))
			ElseIf Val(txtSenPrin(Index).Text) <= 1 Then
				txtSenPrin(Index).Text = Trim(Str(1))
			End If
			Call gintSenTeachR(Index)
		End If

		Me.AcceptButton = _comSenPrn1_0
		Me.CancelButton = _comSenPrn1_1
		leaveRunning = False
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Disposes every dynamic control together with the template controls at index 0.
	''' </summary>
	Private Sub frmTTeachSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Array.ForEach(Of CheckBox)(chkSenPrn1, Sub(cBox As CheckBox) cBox.Dispose())
		Array.ForEach(Of TextBox)(txtSenPrin, Sub(tBox As TextBox) tBox.Dispose())
	End Sub
End Class
