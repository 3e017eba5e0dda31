' Lets the user pick teachers for a selective, joint or split lesson, a meeting or an event, and
' give each picked teacher an order number. Load builds a checkbox and a number box for each
' teacher index 1..gintTeach. gintSenTeach holds each teacher's checked flag (FLG) and order
' (iJUN), and intTjunMax holds the highest order handed out. Checking a box appends that teacher
' at the next order, unchecking removes it and closes the gap, and typing a number moves the
' teacher there and shifts the others. On OK the closing handler turns the orders into a compact
' list, writes it into Sentaku(gintSNameSS) and opens the next dialog; on cancel it calls
' ItteModosi.sItteModosi instead.
Option Strict Off
Option Explicit On
Friend Class frmSTeachSEL
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only 1, 2 and 3 are set in this code; FormClosing reads it to commit (1), take the cancel
    ''' path (2) or refuse one close (3).
    ''' </summary>
    Dim closetype As Integer = 2 ' 1:OKボタン 2:キャンセルボタン(×ボタン) 3:古い名称系はキャンセルでフラグを全て元に戻す 5:古い名称系は変更分のみ戻す
    '   1:OKボタン 2:キャンセルボタン(×ボタン)
	
	Dim WidthMax As Integer ' 画面の幅の最大(TwipX)
	''' <summary>
	''' Teachers per page, always PageLow * LowPer.
	''' </summary>
	Dim PagePer As Integer ' 1ページ当りの先生数
	Dim PageMax As Integer ' 先生のページ数
	''' <summary>
	''' Despite its comment, the layout uses this as the number of columns on one page.
	''' </summary>
	Dim PageLow As Integer ' 1ページ当りの行数(20)
	Dim PageNow As Integer ' 現在のページ
	''' <summary>
	''' Despite its comment, the layout uses this as the number of teachers stacked in one column:
	''' 26, 20 or 14 for font ratios 7, 10 and 13.
	''' </summary>
	Dim LowPer As Integer ' 1行当りの先生数(文字サイズで1〜3)
	
	Dim teaRes As Integer
	
	''' <summary>
	''' Highest order currently assigned; checking appends at intTjunMax + 1, typed numbers are
	''' clamped to it, and FormClosing caps it at 50.
	''' </summary>
	Dim intTjunMax As Integer
	
	''' <summary>
	''' Arrays indexed by teacher number 1..gintTeach and created in Load; the shared handlers read
	''' the index from the sending control's Tag.
	''' </summary>
	Public chkSenPrn3() As CheckBox
	Public txtSenPrin() As TextBox
	
	''' <summary>
	''' Moves teacher iTD from its stored order to the number now in its box, shifting only checked
	''' teachers in between by one so orders stay contiguous. Example: A1 B2 C3 D4 with 2 typed for
	''' D gives MinVal 2 and MaxVal 4, B and C become 3 and 4, and D becomes 2. Moving a teacher
	''' later shifts the teachers in between down instead; an unchanged value does nothing.
	''' </summary>
	Private Sub gintSenTeachR(ByVal iTD As Integer) ' リコピー
		Dim i, MinVal, MaxVal As Integer
		
		If gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			MinVal = Val(txtSenPrin(iTD).Text)
			MaxVal = gintSenTeach(iTD).iJUN
			For i = 1 To gintTeach
				If gintSenTeach(i).FLG = 1 Then
					' The range stops short of the old position, so the moved teacher is skipped
					' here and set after the loop.
					If gintSenTeach(i).iJUN >= MinVal And gintSenTeach(i).iJUN < MaxVal Then
						gintSenTeach(i).iJUN = gintSenTeach(i).iJUN + 1
						txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
					End If
				End If
			Next 
			gintSenTeach(iTD).iJUN = MinVal
			
		ElseIf gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			MinVal = gintSenTeach(iTD).iJUN
			MaxVal = Val(txtSenPrin(iTD).Text)
			
			For i = 1 To gintTeach
				If gintSenTeach(i).FLG = 1 Then
					If gintSenTeach(i).iJUN > MinVal And gintSenTeach(i).iJUN <= MaxVal Then
						gintSenTeach(i).iJUN = gintSenTeach(i).iJUN - 1
						txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
					End If
				End If
			Next 
			gintSenTeach(iTD).iJUN = MaxVal
		End If
		
	End Sub
	
	''' <summary>
	''' Takes teacher iTD out of the order: clears its flag, order and box, decrements every order
	''' at or above the removed one, and recomputes intTjunMax from what remains. Example: orders 1,
	''' 2, 3 with 2 removed leave 1, 2 and intTjunMax 2.
	''' </summary>
	Private Sub gintSenTeachD(ByVal iTD As Integer) ' 削除
		Dim i, DelJUN, JunMax As Integer
		
		DelJUN = gintSenTeach(iTD).iJUN
		
		gintSenTeach(iTD).iJUN = 0 ' 順を０に
		gintSenTeach(iTD).FLG = 0 ' フラグをオフに
		
		txtSenPrin(iTD).Text = ""
		JunMax = 0
		For i = 1 To gintTeach
			If DelJUN <= gintSenTeach(i).iJUN Then
				gintSenTeach(i).iJUN = gintSenTeach(i).iJUN - 1
				txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
			End If
			If gintSenTeach(i).iJUN > JunMax Then
				JunMax = gintSenTeach(i).iJUN
			End If
		Next 
		intTjunMax = JunMax
		
	End Sub
	
	''' <summary>
	''' Fires for every change to a teacher checkbox, including changes made by code, so the combo,
	''' search, check-all and clear-all actions all assign or remove orders through here.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim itd As Integer
		' The late-bound Tag read relies on Option Strict Off; index 0 is ignored.
		itd = eventSender.Tag
		If itd = 0 Then Exit Sub
		If chkSenPrn3(itd).CheckState = CheckState.Checked Then
			gintSenTeach(itd).FLG = 1
			' A teacher that still holds an order keeps it; otherwise it is appended after the
			' current highest.
			If gintSenTeach(itd).iJUN > 0 Then
				' ただチェックをオンにした(既に元から順番はついていた)
				txtSenPrin(itd).Text = Trim(Str(gintSenTeach(itd).iJUN))
			Else
				' 追加
				intTjunMax = intTjunMax + 1
				gintSenTeach(itd).iJUN = intTjunMax
				txtSenPrin(itd).Text = Trim(Str(gintSenTeach(itd).iJUN))
			End If
		Else
			gintSenTeachD(itd)
		End If
	End Sub
	
	
	''' <summary>
	''' Load disables each combo while filling it and selecting the prompt at index 1, so this guard
	''' keeps that setup from acting; indices 0 and 1 never add teachers.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		If Combo1.Enabled = False Then Exit Sub
		If Combo1.SelectedIndex > 1 Then
			Select Case MsgBox(CMBGetItemString(Combo1, Combo1.SelectedIndex) + "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
				Case MsgBoxResult.Ok
					Dim i As Integer
					For i = 1 To gintTeach
						' Case-insensitive substring match of the chosen item against the
						' teacher's strZoku2 text; checking the box fires CheckStateChanged, which
						' assigns the order.
						If InStr(1, Teach(i).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
							chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
						End If
					Next 
				Case MsgBoxResult.Cancel
			End Select
		End If
	End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		If Combo2.Enabled = False Then Exit Sub
		Dim p, trval As Integer
		' trval stays 2 when nothing is asked or the user cancels, becomes 0 after OK and 1 on the
		' first match, so the not-found message shows only after OK with no match.
		trval = 2
		If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
			' 学年設定
			Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) + "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
				Case MsgBoxResult.Ok
					
					trval = 0
					' Combo2.ListIndex が先生の属性(２)として含まれている先生をチェックする
					For p = 1 To gintTeach
						' Same matching as Combo1, but against strZoku1.
						If InStr(1, Teach(p).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
							chkSenPrn3(p).CheckState = System.Windows.Forms.CheckState.Checked
							trval = 1
						End If
					Next 
				Case MsgBoxResult.Cancel
			End Select
		End If
		If trval = 0 Then
			MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
		End If
	End Sub
	
	Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        If Combo3.Enabled = False Then Exit Sub
        Dim p, trval As Integer
		trval = 2
		With Combo3
			If .SelectedIndex > 1 Then
				' その他設定
				Select Case MsgBox(CMBGetItemString(Combo3, Combo3.SelectedIndex) + "の先生を追加します", MsgBoxStyle.OkCancel, "校務ほかの指定")
					Case MsgBoxResult.Ok
						
						trval = 0
						' Combo3.ListIndex が先生のその他に含まれている先生をチェックする
						For p = 1 To gintTeach
							' Same matching against strZoku4; this combo shows no not-found
							' message.
							If InStr(1, Teach(p).strZoku4, Trim(CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
								chkSenPrn3(p).CheckState = System.Windows.Forms.CheckState.Checked
								trval = 1
							End If
						Next 
					Case MsgBoxResult.Cancel
						
				End Select
			End If
		End With
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		subHELPOpen("html/05051xwx.htm")
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		' The static flag survives between calls and drops a second click while a search is still
		' running, for example one arriving through DoEvents.
		Static isRunning As Boolean
		
		If isRunning = True Then Exit Sub
		isRunning = True
		
		Err.Clear()
		' Errors during the search are skipped, so the flag is still reset at the end.
		On Error Resume Next
		
		If gintTeach > 0 Then
			Dim StrInp As String
			Dim i, trval As Integer
			
			trval = 0
			StrInp = InputBox("検索する先生名称を入力してください" + vbCr + vbCr + "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索", "")
			
			' 途中まで入ってる先生を追加
			If StrInp <> "" Then
				For i = 1 To gintTeach
					' Every teacher whose trimmed name contains the trimmed input gets checked,
					' not just the first match.
					If InStr(Trim(Teach(i).strName), Trim(StrInp)) <> 0 Then
						trval = 1
						chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next 
				If trval = 0 Then
					MsgBox("[" & StrInp & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
				End If
			End If
			
		End If
		
		isRunning = False
		
		Err.Clear()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
		' The clicked button's Tag picks the action: 0 OK, 1 cancel, 2 check all, 3 clear all, 4
		' next page.
		Dim Index As Integer = eventSender.Tag
		Dim I, Cnt As Integer
		Select Case Index
			Case 0
				' OKボタン
				Cnt = 0
				For I = 1 To gintTeach
					If chkSenPrn3(I).CheckState = System.Windows.Forms.CheckState.Checked Then
						Cnt = Cnt + 1
					End If
				Next 
				If Cnt = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				End If
				' The limit of 50 matches the cap FormClosing puts on intTjunMax when it builds
				' the ordered list.
				If Cnt > 50 Then
					MsgBox("選択されている先生の数が多すぎます。一つの選択授業には５０人以下を目安にして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
					Exit Sub
				End If
				closetype = 1
				Me.Close()
				
			Case 1
				' キャンセルボタン
				Select Case MsgBox("選択授業の登録／変更をキャンセルしますか", MsgBoxStyle.YesNo, "選択授業の新規登録／変更")
					Case MsgBoxResult.Yes, MsgBoxResult.Ok
						closetype = 2
						GYOJIFLG = 2
						Me.Close()
					Case MsgBoxResult.No
						' The form stays open; while closetype is 3, FormClosing refuses the next
						' close once and then resets it to 2.
						closetype = 3
				End Select
				
			Case 2
				'選択されていないすべての先生にチェックをいれる
				Array.ForEach(chkSenPrn3, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Checked)
			Case 3
				'全ての先生のチェックをはずす
				Array.ForEach(chkSenPrn3, Sub(chb) chb.CheckState = System.Windows.Forms.CheckState.Unchecked)
			Case 4
				' Hides the current page's controls, advances PageNow (wrapping from PageMax back
				' to 1), then shows the new page. An index past gintTeach ends a loop early on a
				' partly filled last page. Example: with PagePer 60, page 2 covers teachers
				' 61..120.
				For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If I > gintTeach Then
						Exit For
					End If
					chkSenPrn3(I).Visible = False
					txtSenPrin(I).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then
					PageNow = 1
				End If
				For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If I > gintTeach Then
						Exit For
					End If
					chkSenPrn3(I).Visible = True
					txtSenPrin(I).Visible = True
				Next 
				System.Windows.Forms.Application.DoEvents()
		End Select
	End Sub
	
	Private Sub frmSTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer

		intTjunMax = 0
		
		Me.SuspendLayout()
		
		' The title follows gintSNameSFlg: 8 for meetings, 9 or 10 for events, anything else for
		' lessons.
		If gintSNameSFlg = 8 Then
			Me.Text = "会議の先生設定"
		Else
			If gintSNameSFlg = 9 Or gintSNameSFlg = 10 Then
				Me.Text = "行事に加わる先生の設定"
			Else
				Me.Text = "選択・合同・展開授業の先生設定"
			End If
		End If
		
		' Creates the two control arrays for the teacher count; the per-teacher handlers are
		' attached in the loop below.
		Call CntMake.CheckBoxARM(chkSenPrn3, gintTeach)
		Call CntMake.TextBoxARM(txtSenPrin, gintTeach)
		
		ReDim gintSenTeach(gintTeach + 1)
		
		_comSenPrn1_5.Visible = False
		
		' Filled while disabled so SelectedIndexChanged returns early; the prompt item inserted at
		' index 1 is left selected.
		With Combo2
			.Enabled = False
			Call sComb2Set(Combo2, "")
			.Items.Insert(1, "学年指定")
			.SelectedIndex = 1
			Combo2.Enabled = True
		End With
		
		With Combo1
			.Enabled = False
			Call sComb1Set(Combo1, "")
			.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
			.SelectedIndex = 1
			Combo1.Enabled = True
		End With
		
		With Combo3
			.Enabled = False
			Call sComb3Set(Combo3, "")
			.Items.Insert(1, "校務ほかの指定")
			.SelectedIndex = 1
			Combo3.Enabled = True
		End With
		
		' Font ratio 7, 10 or 13 is read from the stored user settings with default 10; any other
		' stored value selects the 10 button.
		gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)
		Select Case gintFontRatioT
			Case 7
				_Option4_7.Checked = True
			Case 13
				_Option4_13.Checked = True
			Case Else
				_Option4_10.Checked = True
		End Select
		
		' Smaller text fits more rows: 7 gives 26, 10 gives 20 and 13 gives 14.
		LowPer = 20 + 2 * (10 - gintFontRatioT)
		
		' プリンタ毎の設定
		Select Case gintPrnBANGO
			' Printer number 41 moves the help button and shows the sixth button; the other listed
			' numbers change nothing.
			Case 41
				Command1.Left = 360
				_comSenPrn1_5.Visible = True
			Case 4
				
			Case 7
				
			Case 1
				
		End Select
		
		' From here on, layout errors are skipped rather than stopping the load.
		On Error Resume Next
		
		' Pixel sizes are multiplied by 15 to work in twips and divided by 15 when set back; the
		' width is first limited to the main window, and that limit becomes WidthMax.
		Me.Width = 6667
		If 15 * Me.Width > 15 * mdi2019.Width Then
			Me.Width = (1 / 15) * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		
		If gintTeach > 16 Then
			' Width for Int(gintTeach / LowPer) + 1 columns of 1700 twips plus a 1668-twip margin,
			' divided by GSngSysFntHRatio.
			Me.Width = (1 / 15) * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 480.0 / GSngSysFntHRatio
		Else
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
			Me.Height = 373.3333333333333 / GSngSysFntHRatio
		End If
		
		' If the wanted width is under the limit, one page is enough; otherwise the width is cut
		' to the whole 1600-twip columns that fit, and the form moves to the top left.
		If 15 * Me.Width < WidthMax Then
			' 小さすぎる
			PageMax = 1
		Else
			Me.Width = (1 / 15) * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			
			PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		End If
		' Below 8300 twips the form falls back to the small fixed width.
		If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		
		' Columns per page from the usable width. Example: WidthMax 8300, GSngSysFntHRatio 1 and
		' ratio 10 give (8300 - 1668) / 1700 = 3.9, so 3 columns and PagePer 60.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
		PagePer = PageLow * LowPer
		
		' Ceiling division: 45 teachers with PagePer 40 give Int(44 / 40) + 1 = 2 pages.
		PageMax = Int((gintTeach - 1) / PagePer) + 1
		PageNow = 1
		
		' The next-page button appears only when there is more than one page, right-aligned 200
		' twips from the edge.
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = (1 / 15) * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		For i = 1 To gintTeach
			' ラベルにスピンボタンをかぶせる
			If gintTColorFlg = 0 Then
				chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
			End If
			
			' The row is the page-relative index modulo LowPer, and the column is that index
			' divided by LowPer. Example: ratio 10, i = 45, PagePer 60 give row 4 and column 2, so
			' Top = (4 * 280 + 750) / 15 ≈ 124.7 and Left = (2 * 1700 + 700) / 15 ≈ 273.3 before
			' dividing by GSngSysFntHRatio.
			chkSenPrn3(i).Top = (1 / 15) * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
			' In arithmetic a VB True counts as -1, so at ratio 7 the divisor becomes LowPer - 1,
			' which is 25.
			chkSenPrn3(i).Left = (1 / 15) * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn3(i).Text = Trim(Teach(i).strName)
			' Only teachers on PageNow are shown.
			chkSenPrn3(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
			
			chkSenPrn3(i).TabIndex = i
			
			chkSenPrn3(i).Height = 13
			
			txtSenPrin(i).Font = CFontSize(txtSenPrin(i).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
			txtSenPrin(i).Height = (1 / 15) * (15 * txtSenPrin(0).Height * gintFontRatioT / 10)
			txtSenPrin(i).Width = (1 / 15) * (330 * (10 + gintFontRatioT) / 20)
			
			chkSenPrn3(i).Font = CFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioT / 10)
			chkSenPrn3(i).Height = (1 / 15) * (225 * gintFontRatioT / 10)
			' Using True as -1 again, the width grows by 50 twips when the ratio is not 10 and by
			' a further 280 at ratio 13; sizes scale from the index 0 controls.
			chkSenPrn3(i).Width = (1 / 15) * (15 * chkSenPrn3(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280)
			
			' Names of six or more characters get a tooltip and a font 2 points smaller; nine or
			' more take a further 1.5 points off.
			If Len(Trim(Teach(i).strName)) >= 6 Then
				ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Teach(i).strName))
				chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
				
				If Len(Trim(Teach(i).strName)) >= 9 Then
					chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
				End If
			End If
			
			' Removing before adding keeps each handler attached only once even if this runs again
			' on the same controls; RemoveHandler does nothing when none is attached.
			RemoveHandler txtSenPrin(i).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(i).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(i).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(i).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(i).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(i).Leave, AddressOf txtSenPrin_Leave
			
			txtSenPrin(i).Top = (1 / 15) * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
			' The number box sits directly left of its checkbox.
			txtSenPrin(i).Left = chkSenPrn3(i).Left - txtSenPrin(i).Width
			txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
			txtSenPrin(i).TabIndex = i
			txtSenPrin(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio ' * 15 / 640
			
			' Orders outside 1..gintTeach are reset to 0 and shown blank.
			If gintSenTeach(i).iJUN > 0 And gintSenTeach(i).iJUN <= gintTeach Then
				txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
			Else
				gintSenTeach(i).iJUN = 0
				txtSenPrin(i).Text = ""
			End If
			' FLG 0 or 1 maps to Unchecked or Checked; the change handler is attached after this,
			' so the initial state assigns no orders.
			chkSenPrn3(i).CheckState = gintSenTeach(i).FLG
			RemoveHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			
		Next 
		
		' Teachers listed in Sentaku(gintSansyo).CRLT are checked in list order, which appends
		' them to the order in that sequence.
		If gintSansyo > 0 Then ' 展開授業が対象
			For i = 1 To Sentaku(gintSansyo).intCRLTMAX
                If chkSenPrn3(Sentaku(gintSansyo).CRLT(i).intT).CheckState = CheckState.Unchecked Then
                    chkSenPrn3(Sentaku(gintSansyo).CRLT(i).intT).CheckState = CheckState.Checked
                End If
			Next 
		End If
        '２００６年６月２２日
        Me.Controls.AddRange(txtSenPrin)
        Me.Controls.AddRange(chkSenPrn3)
        ' The number boxes are brought to the front so they draw over the checkboxes they touch.
        For i = 1 To gintTeach
            txtSenPrin(i).BringToFront()
        Next
        '２００６年６月２２日

		Me.Enabled = True
		Me.ResumeLayout(False)
	End Sub
	
	''' <summary>
	''' Repeats the load-time sizing and placement after the font ratio changes; it has no Handles
	''' clause and is called from Option4_CheckedChanged. The per-control pass is skipped while the
	''' form is hidden.
	''' </summary>
	Private Sub frmSTeachSEL_Paint(ByVal eventSender As Object)
		Dim i As Integer
		
		Me.SuspendLayout()
		
		On Error Resume Next ' 演習
		
		Me.Width = 6667
		If 15 * Me.Width > 15 * mdi2019.Width Then
			Me.Width = (1 / 15) * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		
		If gintTeach > 16 Then
			Me.Width = (1 / 15) * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 480.0 / GSngSysFntHRatio
		Else
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
			Me.Height = 373.3333333333333 / GSngSysFntHRatio
		End If
		
		If 15 * Me.Width < WidthMax Then
			' 小さすぎる
			PageMax = 1
		Else
			Me.Width = (1 / 15) * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			
			PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		End If
		If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
		PagePer = PageLow * LowPer
		
		PageMax = Int((gintTeach - 1) / PagePer) + 1
		' The current page is kept unless the new page count puts it out of range.
		If PageNow > PageMax Or PageNow <= 0 Then
			PageNow = 1
		End If
		
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = (1 / 15) * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		If Me.Visible = False Then
			Me.ResumeLayout(True)
			Exit Sub
		End If
		
		For i = 1 To gintTeach
			' ラベルにスピンボタンをかぶせる
			If gintTColorFlg = 0 Then
				chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
			End If
			
			chkSenPrn3(i).Top = (1 / 15) * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
			chkSenPrn3(i).Left = (1 / 15) * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn3(i).Text = Trim(Teach(i).strName)
			chkSenPrn3(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
			
			txtSenPrin(i).TabIndex = i
			chkSenPrn3(i).TabIndex = i
			
			chkSenPrn3(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio

			txtSenPrin(i).Font = CFontSize(txtSenPrin(i).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
			txtSenPrin(i).Height = (1 / 15) * (225 * gintFontRatioT / 10)
			txtSenPrin(i).Width = (1 / 15) * (330 * (10 + gintFontRatioT) / 20)
			
			chkSenPrn3(i).Font = CFontSize(chkSenPrn3(i).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioT / 10)
			chkSenPrn3(i).Height = (1 / 15) * (225 * gintFontRatioT / 10) / GSngSysFntHRatio
			chkSenPrn3(i).Width = (1 / 15) * (15 * chkSenPrn3(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280)
			
			If Len(Trim(Teach(i).strName)) >= 6 Then
				ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Teach(i).strName))
				chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
				
				If Len(Trim(Teach(i).strName)) >= 9 Then
					chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
				End If
			End If
			
			txtSenPrin(i).Top = (1 / 15) * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 750) / GSngSysFntHRatio
			txtSenPrin(i).Left = chkSenPrn3(i).Left - txtSenPrin(i).Width
			txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
			txtSenPrin(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio ' * 15 / 640
			If gintSenTeach(i).iJUN > 0 And gintSenTeach(i).iJUN <= gintTeach Then
				txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
			Else
				gintSenTeach(i).iJUN = 0
				txtSenPrin(i).Text = ""
			End If
			chkSenPrn3(i).CheckState = gintSenTeach(i).FLG
		Next 
		
		Me.ResumeLayout(True)
	End Sub
	
	''' <summary>
	''' First copies every checkbox state into FLG, then acts on closetype.
	''' </summary>
	Private Sub frmSTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i As Integer
		Dim e As Integer

		For i = 1 To gintTeach
			If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintSenTeach(i).FLG = 1
			Else
				gintSenTeach(i).FLG = 0
			End If
		Next

		If closetype = 2 Then
			' Cancel path: runs ItteModosi.sItteModosi, repaints frmSJyugyo, then enables the main
			' window again.
			ItteModosi.sItteModosi()
			frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
			mdi2019.Enabled = True
			
		ElseIf closetype = 3 Then 
			' Keeps the form open this once and resets closetype so the next close takes the
			' cancel path.
			eventArgs.Cancel = True
			closetype = 2
			
		Else 
			' Builds a list ordered by order number: slot i gets a copy of the teacher whose iJUN
			' is i, with iNum set to that teacher's index. Example: teacher 7 at order 1 and
			' teacher 3 at order 2 give slot 1 iNum 7 and slot 2 iNum 3; slots past the count get
			' FLG and iNum 0.
			ReDim WKintPrnOptTeach(gintTeach + 1)

			If intTjunMax > 50 Then intTjunMax = 50
			
			For i = 1 To gintTeach
				If i <= intTjunMax Then
					For e = 1 To gintTeach
						If gintSenTeach(e).iJUN = i Then
							WKintPrnOptTeach(i) = gintSenTeach(e).Clones
							WKintPrnOptTeach(i).iNum = e
							Exit For
						End If
					Next e
				Else
					WKintPrnOptTeach(i).FLG = 0
					WKintPrnOptTeach(i).iNum = 0
				End If
			Next 

			intTjunMaxMAX = intTjunMax

            ' Slot 0 carries the number of ordered teachers.
            WKintPrnOptTeach(0).iNum = intTjunMax ' 最大の順番を入れておく

            ' intCRLTMAX only grows here; when the count shrinks, the loop below zeroes the
            ' surplus CRLT entries instead.
            If Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then
                ' 順番が増えた
                Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
            ElseIf Sentaku(gintSNameSS).intCRLTMAX > intTjunMax Then
                ' 順番が減った
            End If

            For i = 1 To Sentaku(gintSNameSS).intCRLTMAX
                If i <= intTjunMax Then
                    Sentaku(gintSNameSS).CRLT(i).intT = WKintPrnOptTeach(i).iNum
                    ' Each filled entry copies the jFlg held in CRLT(0).
                    Sentaku(gintSNameSS).CRLT(i).jFlg = Sentaku(gintSNameSS).CRLT(0).jFlg
                Else
                    Sentaku(gintSNameSS).CRLT(i).intT = 0
                End If
            Next

			' The grid gets two rows more than the ordered-teacher count.
			frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
            
            ' Hidden before the next dialog opens: frmSClassSEL for flags 9 and 10, frmSLessonSEL
            ' otherwise. That dialog's OK or Cancel becomes this form's DialogResult.
            Me.Visible = False
			frmSJyugyo.grdSJyu_ALL()
			frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
			If gintSNameSFlg = 9 Or gintSNameSFlg = 10 Then
				If frmSClassSEL.ShowDialog(mdi2019) = System.Windows.Forms.DialogResult.OK Then
					Me.DialogResult = System.Windows.Forms.DialogResult.OK
				Else
					Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
					Exit Sub
				End If
			Else
				If frmSLessonSEL.ShowDialog(mdi2019) = System.Windows.Forms.DialogResult.OK Then
					Me.DialogResult = System.Windows.Forms.DialogResult.OK
				Else
					Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
					Exit Sub
				End If
				
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' The button's Tag holds the ratio 7, 10 or 13; only the newly checked button acts, saving the
	''' ratio and rebuilding the layout through frmSTeachSEL_Paint.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintFontRatioT = Index
			SaveSetting("nordaLixT", "SIZE", "FontRatioT", CStr(gintFontRatioT))
			
			LowPer = 20 + 2 * (10 - gintFontRatioT)
			PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			
			frmSTeachSEL_Paint(Me)
		End If
		
	End Sub
	
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		' The static flag drops re-entrant calls while the checkbox change below is handled.
		Static me2 As Boolean
		
		If me2 = True Then Exit Sub
		me2 = True
		
		' Clicking into an empty box checks the teacher, which appends an order and fills the box.
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked
		End If
		
		' Clearing these lets Enter and Esc reach KeyPress instead of triggering OK or cancel;
		' Leave restores them.
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing
		Text_Sel(txtSenPrin(Index))
		
		me2 = False
	End Sub
	
	''' <summary>
	''' Enter commits the typed number through Leave and moves focus to OK; Esc first restores the
	''' stored order and then does the same. Setting KeyChar to Chr(0) with Handled keeps the key
	''' out of the box.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = 13 Then ' RETURN CODE
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		ElseIf KeyAscii = 27 Then ' ESC CODE
			txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer = eventSender.Tag
		Static me2 As Boolean
		
		If me2 = True Then Exit Sub
		me2 = True
		
		' Wide characters are turned narrow so that full-width digits parse.
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
		' Empty text unchecks the teacher, which removes it through gintSenTeachD. A number above
		' intTjunMax is clamped to it, and anything below 1 (non-numeric text included, since Val
		' gives 0) restores the stored order. Example: intTjunMax 5 with 9 typed moves the teacher
		' to order 5.
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			If Val(txtSenPrin(Index).Text) > intTjunMax Then
				txtSenPrin(Index).Text = Trim(Str(intTjunMax))
			ElseIf Val(txtSenPrin(Index).Text) < 1 Then
				txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
			End If
			gintSenTeachR(Index)
			
		End If
		
		Me.AcceptButton = _comSenPrn1_0
		Me.CancelButton = _comSenPrn1_1
		me2 = False
		System.Windows.Forms.Application.DoEvents()
		
	End Sub

    Private Sub frmSTeachSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in both arrays, then forces a garbage collection.
        Array.ForEach(chkSenPrn3, Sub(cBX) cBX.Dispose())
        Array.ForEach(txtSenPrin, Sub(tBX) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
