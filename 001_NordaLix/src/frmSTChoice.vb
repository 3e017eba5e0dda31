' Lets the user pick which Sentaku entries to process, with one checkbox per entry laid out in a
' paged grid, and on a confirmed OK rewrites each picked entry's JYU slots to a new unit count.
' Load builds and places the checkboxes and fills the two filter combos. Checking a box prompts
' for its count into gintKTANI. The combos and the all/none buttons only set check states, but
' these fire the handler attached in Load and so bring up the same prompt. frmSTChoice_Paint
' repeats the layout when a font ratio radio button changes, and the next-page button flips pages
' using PageNow, PagePer and PageMax. On closing, check states are copied into gintPrnOptSen, with
' the number of checked entries kept in element 0.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSTChoice
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Sized to 13 in Load so that the stored font ratio (7, 10 or 13) indexes its radio button
	''' directly; the other slots stay Nothing.
	''' </summary>
	Public Option4() As System.Windows.Forms.RadioButton
	
	''' <summary>
	''' Index 0 holds the designer checkbox, which is used as the font and size template; indexes 1
	''' to gintSJyugyo hold one box per Sentaku entry, in the same order.
	''' </summary>
	Public chkSenPrn3() As System.Windows.Forms.CheckBox
	''' <summary>
	''' Only indexes 2 (check all) and 3 (uncheck all) are filled in Load.
	''' </summary>
	Public comSenPrn1() As System.Windows.Forms.Button
	''' <summary>
	''' Only indexes 0 (OK), 1 (cancel) and 4 (next page) are filled in Load.
	''' </summary>
	Public comSenPrn3() As System.Windows.Forms.Button
	
	''' <summary>
	''' 1 after OK, 2 otherwise; starting at 2 makes a close by any other path count as a cancel in
	''' FormClosing.
	''' </summary>
	Dim closetype As Integer = 2
	''' <summary>
	''' Width limit in units of 15 per pixel. It first comes from the parent window and later from
	''' the final form width.
	''' </summary>
	Dim WidthMax As Integer
	''' <summary>
	''' Boxes per page, that is PageLow columns times LowPer rows.
	''' </summary>
	Dim PagePer As Integer
	Dim PageMax As Integer
	Dim PageLow As Integer
	''' <summary>
	''' Current page, counted from 1.
	''' </summary>
	Dim PageNow As Integer
	''' <summary>
	''' Rows per column: 20 at ratio 10, 26 at ratio 7 and 14 at ratio 13, so smaller fonts pack
	''' more rows.
	''' </summary>
	Dim LowPer As Integer
	
	''' <summary>
	''' Acts only when a box becomes checked. It flags the entry, asks for a count from 0 to 32,
	''' then relabels and resizes the box; unchecking does nothing here.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		' Keeps the last accepted count across calls on this form, so an entry without a count
		' defaults to it, or to 3 the first time.
		Static mc As Integer
		'chkSenPrn3(Index).CheckState:値を格納する配列の変数名
		'Index:変数配列の要素番号
		Dim Index As Integer = eventSender.Tag
		Dim s As String
		Dim sint As Integer
		If chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintPrnOptSen(Index).FLG = 1
			If gintKTANI(Index) = 0 Then
				If mc = 0 Then
					gintKTANI(Index) = 3
					
					mc = 3
				Else
					gintKTANI(Index) = mc
				End If
			End If
			
			' Starting at -1 forces at least one prompt. The loop repeats until the value lies in
			' 0 to 32, so entering 40 asks again.
			sint = -1
			On Error Resume Next
			Do While 0 > sint Or sint > 32
				s = VB.InputBox("新しい単位数（時間数）を入力してください", "選択授業毎の時数指定", Str(gintKTANI(Index)))
				If s <> "" Then
					' Trimmed input is narrowed so that full-width digits read as numbers, and the
					' leading "0" makes text with no digits give 0; for example "１２" becomes
					' Val("012") = 12.
					sint = Val("0" & StrConv(Trim(s), VbStrConv.Narrow))
				Else
					' An empty answer, which is also what Cancel returns, sets 0 so the loop ends;
					' the branch below then unchecks the box.
					sint = 0
				End If
			Loop 
			
			If s <> "" Then
				gintKTANI(Index) = sint
				
				mc = sint
			Else
				' Unchecking re-enters this handler, which ignores unchecked states, so no second
				' prompt appears.
				chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
				Exit Sub
			End If
			chkSenPrn3(Index).Text = Trim(VB.Left(Sentaku(Index).strName, 12)) & "(" & Trim(Str(gintKTANI(Index))) & ")"
			' The font is scaled from the template box by gintFontRatioS/10, then shrunk by 2
			' points for labels over 6 characters and by 1.5 more past 9. With a 9-point template
			' at ratio 10, a 10-character label ends at 5.5 points.
			chkSenPrn3(Index).Font = NFontSize(chkSenPrn3(Index).Font, (chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10))
			If Len(Trim(chkSenPrn3(Index).Text)) > 6 Then
				chkSenPrn3(Index).Font = NFontSize(chkSenPrn3(Index).Font, chkSenPrn3(Index).Font.SizeInPoints - 2)
				If Len(Trim(chkSenPrn3(Index).Text)) > 9 Then
					chkSenPrn3(Index).Font = NFontSize(chkSenPrn3(Index).Font, chkSenPrn3(Index).Font.SizeInPoints - 1.5)
				End If
			End If
		End If
		
	End Sub
	''' <summary>
	''' After an OK/Cancel confirmation, checks every Sentaku entry whose CRLT list holds the chosen
	''' lesson.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.SelectedIndexChanged

		' Load disables the combo while filling it, and the Visible test skips changes made before
		' the form shows, so filling never prompts.
		If Combo1.Enabled = False Then Exit Sub
		If Visible Then
			' qmode stays 2 when the caption row is picked, so no message shows. It becomes 0
			' after OK and 1 once a match is found.
			Dim qmode As Integer = 2 'どこも該当しない時 2
			' Items are "" at 0, the caption at 1, then the lessons from 2, so SelectedIndex minus
			' 1 is the lesson number: index 3 means lesson 2.
			If Combo1.SelectedIndex > 1 Then
				Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の科目を含む選択・合同・展開・ＴＴ授業を追加します", MsgBoxStyle.OkCancel, "科目指定")
					Case MsgBoxResult.Ok
						qmode = 0
						Dim SJcount As Integer
						Dim SLcount As Integer
						For SJcount = 1 To gintSJyugyo
							For SLcount = 1 To Sentaku(SJcount).intCRLTMAX
								If Sentaku(SJcount).CRLT(SLcount).intL = Combo1.SelectedIndex - 1 Then
									' Each newly checked box fires the handler attached in Load,
									' so the user is asked for a count for each matched entry.
									chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Checked
									qmode = 1
									' Leaves only the CRLT loop; scanning goes on with the next
									' entry.
									Exit For
								End If
							Next
						Next
					Case MsgBoxResult.Cancel
						Exit Sub
				End Select
			End If
			If qmode = 0 Then
				MsgBox("指定された科目を含む選択・合同・展開・ＴＴ授業は見つかりませんでした。", MsgBoxStyle.Information, "科目指定")
			End If
		End If

	End Sub

	''' <summary>
	''' Works like Combo1, but matches entries whose CRLT list refers to any Class_Renamed record
	''' whose trimmed strZoku1 equals the chosen item text.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo2.SelectedIndexChanged

		' Tests Combo1.Enabled, not Combo2. Combo2 changes made during Load are still skipped by
		' the Visible test below.
		If Combo1.Enabled = False Then Exit Sub
		If Visible Then
			Dim qmode As Integer = 2 'ここもソート版では、Comboをスイッチにしています。
			If Combo2.SelectedIndex > 1 Then
				Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを含む選択・合同・展開・ＴＴ授業を追加します", MsgBoxStyle.OkCancel, "学年指定")
					Case MsgBoxResult.Ok
						qmode = 0
						Dim SJcount As Integer
						Dim SLcount As Integer
						For SJcount = 1 To gintSJyugyo
							For SLcount = 1 To Sentaku(SJcount).intCRLTMAX
								If Trim(Class_Renamed(Sentaku(SJcount).CRLT(SLcount).intC).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
									' There is no Exit For here, so several matches in one entry
									' set the same state again, which raises no further change
									' event.
									chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Checked
									qmode = 1
								End If
							Next
						Next
					Case MsgBoxResult.Cancel
						Exit Sub
				End Select
			End If
			If qmode = 0 Then
				MsgBox("指定された学年属性のクラスが選択授業の中に見つかりませんでした。", MsgBoxStyle.Information, "学年指定")
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Tag 2 checks every entry and tag 3 unchecks them. Checking prompts for each box's count
	''' through the handler.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn1_3.Click, _comSenPrn1_2.Click
		Dim Index As Integer = eventSender.Tag
		
		Dim SJcount As Integer
		Select Case Index
			Case 2
				For SJcount = 1 To gintSJyugyo
					chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Checked
				Next 
			Case 3
				For SJcount = 1 To gintSJyugyo
					chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next 
		End Select
	End Sub
	
	''' <summary>
	''' Tags 0 and 1 record OK or cancel in closetype before Close so that FormClosing can tell them
	''' apart; tag 4 shows the next page.
	''' </summary>
	Private Sub comSenPrn3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click, _comSenPrn3_4.Click
		Dim Index As Integer = eventSender.Tag
		Dim SJcount As Integer
		Select Case Index
			Case 0 'OK
				closetype = 1
				Close()
			Case 1 'cancel
				closetype = 2
				Close()
			Case 4
				' Hides the current page's range (with PagePer 40 and PageNow 2, boxes 41 to 80)
				' and advances, wrapping past PageMax back to 1. It then shows the new range,
				' stopping at gintSJyugyo.
				For SJcount = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If SJcount > gintSJyugyo Then Exit For
					chkSenPrn3(SJcount).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				For SJcount = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If SJcount > gintSJyugyo Then Exit For
					chkSenPrn3(SJcount).Visible = True
				Next 
		End Select
	End Sub
	
	Private Sub frmSTChoice_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		CntMake.CheckBoxARM(chkSenPrn3, gintSJyugyo)
		' Replaces slot 0 with the designer box so that later sizing can copy its font, width and
		' height.
		chkSenPrn3(0) = _chkSenPrn3_0
		
		' These arrays must be filled before Option4(...).Checked below, because that can raise
		' Option4_CheckedChanged, which calls frmSTChoice_Paint and touches comSenPrn3(4).
		ReDim Option4(13)
		Option4(7) = _Option4_7
		Option4(10) = _Option4_10
		Option4(13) = _Option4_13
		
		ReDim comSenPrn1(3)
		comSenPrn1(2) = _comSenPrn1_2
		comSenPrn1(3) = _comSenPrn1_3
		ReDim comSenPrn3(4)
		comSenPrn3(0) = _comSenPrn3_0
		comSenPrn3(1) = _comSenPrn3_1
		comSenPrn3(4) = _comSenPrn3_4
		
		On Error Resume Next
		
		' ReDim without Preserve clears both arrays, so each opening starts with no counts and no
		' flags.
		ReDim gintKTANI(gintSJyugyo + 1)
		
		ReDim gintPrnOptSen(gintSJyugyo + 1)
		
		Dim mcount As Integer
		
		Dim SLcount As Integer
		Dim SJcount As Integer
		Dim chkCOUNT As Integer
		
		Dim SHOKI_Renamed As Integer
		
		
		Combo2.Enabled = False
		sComb2Set(Combo2, "")
		Combo2.Items.Insert(1, "学年指定")
		Combo2.SelectedIndex = 1
		Combo2.Enabled = True
		
		Combo1.Enabled = False
		Combo1.Items.Clear()
		Combo1.Items.Insert(0, "")
		For SJcount = 1 To gintLesson
			Combo1.Items.Insert(SJcount, VB.Trim(Lesson(SJcount).strName))
		Next 
		' Inserting the caption at 1 shifts lesson k to index k+1, which matches the subtraction
		' in Combo1_SelectedIndexChanged.
		Combo1.Items.Insert(1, "科目指定")
		Combo1.SelectedIndex = 1
		Combo1.Enabled = True
		
		' The stored ratio defaults to 10. Only 7, 10 and 13 have radio buttons, hence the guard
		' before indexing Option4.
		gintFontRatioS = VB.GetSetting("nordaLixT", "SIZE", "FontRatioS", CStr(10))

		If gintFontRatioS = 13 Or gintFontRatioS = 10 Or gintFontRatioS = 7 Then
			Option4(gintFontRatioS).Checked = True
		End If

		LowPer = 20 + 2 * (10 - gintFontRatioS)
		' Sizes are computed in units of 15 per pixel and divided back; WidthMax starts as the
		' parent width less a margin.
		Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		
		' With more than 20 entries the width is sized for Int(n/LowPer)+1 columns of
		' 1700*20/LowPer units plus 1668 units of margin. For example, 50 entries at LowPer 20
		' need 3 columns, 5100+1668 units.
		If gintSJyugyo > 20 Then
			Me.Width = CInt(1 / 15 * ((VB.Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
			Me.Height = CInt(8000 / 15 / GSngSysFntHRatio)
		Else
			Me.Width = CInt(480.0 / GSngSysFntHRatio)
			Me.Height = CInt(480.0 / GSngSysFntHRatio)
		End If
		
		' A form wider than the limit is cut to whole columns and moved to the top-left corner.
		' Afterwards the width is raised to at least 8300/GSngSysFntHRatio units.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(1 / 15 * (VB.Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668))
			
			PageMax = VB.Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		
		' Columns per page come from the final width, scaled by 10/gintFontRatioS. PageMax is then
		' the ceiling of entries over PagePer: 50 entries at 40 per page give Int(49/40)+1 = 2
		' pages.
		PageLow = VB.Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioS)
		PagePer = PageLow * LowPer
		
		
		PageMax = (VB.Int((gintSJyugyo - 1) / PagePer) + 1)
		
		PageNow = 1
		
		' The next-page button appears only when there is more than one page, placed 200 units
		' inside the right edge.
		If PageMax > 1 Then
			comSenPrn3(4).Visible = True
			comSenPrn3(4).Enabled = True
			comSenPrn3(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn3(4).Width))
		Else
			comSenPrn3(4).Visible = False
			comSenPrn3(4).Enabled = False
		End If
		
		
		For SJcount = 1 To gintSJyugyo
			prnSColorSet(chkSenPrn3(SJcount), SJcount)
			' (SJcount-1) Mod PagePer Mod LowPer is the row and the quotient by LowPer is the
			' column. With LowPer 20 and PagePer 40, entry 25 lands in row 4, column 1, both
			' counted from 0.
			chkSenPrn3(SJcount).Top = CInt(1 / 15 * (((SJcount - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1400) / GSngSysFntHRatio)
			' (gintFontRatioS = 7) is -1 when true, so at ratio 7 the column pitch is divided by
			' 25 instead of 26.
			chkSenPrn3(SJcount).Left = CInt(1 / 15 * (VB.Int(((SJcount - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) / GSngSysFntHRatio)
			chkSenPrn3(SJcount).Text = VB.Trim(VB.Left(Sentaku(SJcount).strName, 12)) & "(" & VB.Trim(Str(Sentaku(SJcount).JYU.numMAX)) & ")"
			ToolTip1.SetToolTip(chkSenPrn3(SJcount), VB.Trim(Sentaku(SJcount).strName))
			chkSenPrn3(SJcount).Visible = (VB.Int((SJcount - 1) / PagePer) + 1 = PageNow)
			chkSenPrn3(SJcount).TabIndex = SJcount
			chkSenPrn3(SJcount).Height = CInt(15 * gintFontRatioS / 10)
			' Set before the handler is attached at the end of Load, so no prompt appears here.
			chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Unchecked
			chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, (chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10))
			chkSenPrn3(SJcount).Height = CInt(1 / 15 * (15 * chkSenPrn3(0).Height * gintFontRatioS / 10))
			' Each true comparison counts as -1 and is subtracted, so the width grows by 50 units
			' at ratios 7 and 13, and by 280 more at 13.
			chkSenPrn3(SJcount).Width = CInt(1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 - (gintFontRatioS <> 10) * 50 - (gintFontRatioS = 13) * 280))
			' Ends as 1 when a scanned CRLT entry passes every test and -1 when one fails, which
			' also disables the box. It is 0 when nothing qualifies or the slot checks reset it;
			' the value left after the scan decides the strike-through.
			SHOKI_Renamed = 0
			For SLcount = 1 To Sentaku(SJcount).intCRLTMAX
				If Sentaku(SJcount).CRLT(SLcount).intL <= gintLesson Then
					' An entry passes when intC and intL are positive, intR is positive unless
					' gSPFlg2 is 5, and intT is positive unless gSPFlg is 5; And evaluates every
					' operand.
					If Sentaku(SJcount).CRLT(SLcount).intC > 0 And (Sentaku(SJcount).CRLT(SLcount).intR > 0 Or gSPFlg2 = 5) And Sentaku(SJcount).CRLT(SLcount).intL > 0 And (Sentaku(SJcount).CRLT(SLcount).intT > 0 Or gSPFlg = 5) Then
						
						SHOKI_Renamed = 1
						chkCOUNT = 0
						chkSenPrn3(SJcount).Enabled = True
						For mcount = 1 To Sentaku(SJcount).JYU.numMAX
							' In mode 6, any slot with intDnum 0 that this entry marks "○" resets
							' the state to 0. In mode 5 such slots are counted, and if all numMAX
							' of them are, the state becomes 0 too.
							If giSChoiceFLG = 6 And Sentaku(SJcount).JYU.intDnum(mcount) = 0 And VB.Mid(Sentaku(SJcount).CRLT(SLcount).jFlg, mcount, 1) = "○" Then
								SHOKI_Renamed = 0
								'15/08/07
								Exit For
								'15/08/07
							ElseIf (giSChoiceFLG = 5 And Sentaku(SJcount).JYU.intDnum(mcount) = 0 And VB.Mid(Sentaku(SJcount).CRLT(SLcount).jFlg, mcount, 1) = "○") Then 
								chkCOUNT = chkCOUNT + 1
							End If
						Next mcount 
						If (giSChoiceFLG = 5 And chkCOUNT = Sentaku(SJcount).JYU.numMAX) Then SHOKI_Renamed = 0 'すべて決定済み状態です
					Else
						SHOKI_Renamed = -1
						chkSenPrn3(SJcount).Enabled = False
						Exit For
					End If
				End If
			Next SLcount
			'1995.10.4
			If SHOKI_Renamed = 1 Then
				'05/06/02 障害連絡表No.LME16000322
				If giSChoiceFLG = 6 Then
					' State 1 is struck through only when giSChoiceFLG is 6; states 0 and -1 only
					' when it is 5.
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, True)
				Else
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, False)
				End If
				'05/06/02 障害連絡表No.LME16000322
			Else
				If giSChoiceFLG = 5 Then
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, True)
				Else
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, False)
				End If
			End If
			'1995.10.4
			If Len(Trim(chkSenPrn3(SJcount).Text)) > 6 Then
				chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, chkSenPrn3(SJcount).Font.SizeInPoints - 2)
				If Len(Trim(chkSenPrn3(SJcount).Text)) > 9 Then
					chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, chkSenPrn3(SJcount).Font.SizeInPoints - 1.5)
				End If
			End If
		Next SJcount
		
		' Adds the whole array to the form, slot 0 included.
		Me.Controls.AddRange(chkSenPrn3)
		
		' The check handler is attached only now, after every check state has been set.
		ControlCheckStateChanged(chkSenPrn3, AddressOf chkSenPrn3_CheckStateChanged)
		
		
	End Sub
	
	''' <summary>
	''' Redoes Load's sizing and layout with the current gintFontRatioS and LowPer, keeping check
	''' states and labels. Option4_CheckedChanged calls it directly.
	''' </summary>
	Private Sub frmSTChoice_Paint(ByVal eventSender As Object)
		
		Dim mcount As Integer
		Dim SHOKI_Renamed As Integer
		Dim chkCOUNT As Integer
		Dim SLcount As Integer
		Dim SJcount As Integer
		
		
		Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		
		' Same width rules as Load, with a threshold of 16 entries.
		If gintSJyugyo > 16 Then
			Me.Width = CInt(1 / 15 * ((VB.Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
			Me.Height = CInt(8000 / 15 / GSngSysFntHRatio)
		Else
			Me.Width = CInt(480.0 / GSngSysFntHRatio)
			Me.Height = CInt(480.0 / GSngSysFntHRatio)
		End If
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(1 / 15 * (VB.Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
			
			PageMax = VB.Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		
		PageLow = VB.Int(((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioS))
		PagePer = PageLow * LowPer
		
		PageMax = (VB.Int((gintSJyugyo - 1) / PagePer) + 1)
		' Pulls PageNow back to 1 when a ratio change leaves it outside 1 to PageMax.
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		
		If PageMax > 1 Then
			comSenPrn3(4).Visible = True
			comSenPrn3(4).Enabled = True
			comSenPrn3(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn3(4).Width))
		Else
			comSenPrn3(4).Visible = False
			comSenPrn3(4).Enabled = False
		End If
		
		' Before the form is shown, only the page values and the button are updated, and Load
		' places the boxes.
		If Me.Visible = False Then Exit Sub
		For SJcount = 1 To gintSJyugyo
			prnSColorSet(chkSenPrn3(SJcount), Sentaku(SJcount).intNum)
			chkSenPrn3(SJcount).Top = CInt(1 / 15 * (((SJcount - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1400) / GSngSysFntHRatio)
			chkSenPrn3(SJcount).Left = CInt(1 / 15 * (VB.Int(((SJcount - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) / GSngSysFntHRatio)
			chkSenPrn3(SJcount).Visible = (VB.Int((SJcount - 1) / PagePer) + 1 = PageNow)
			chkSenPrn3(SJcount).TabIndex = SJcount
			chkSenPrn3(SJcount).Height = CInt(15 * gintFontRatioS / 10)
			chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, (chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10))
			chkSenPrn3(SJcount).Height = CInt(1 / 15 * (15 * chkSenPrn3(0).Height * gintFontRatioS / 10))
			chkSenPrn3(SJcount).Width = CInt(1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 - (gintFontRatioS <> 10) * 50 - (gintFontRatioS = 13) * 280))
			
			
			' The enable and strike-through rules are the same as in Load.
			SHOKI_Renamed = 0
			For SLcount = 1 To Sentaku(SJcount).intCRLTMAX
				If Sentaku(SJcount).CRLT(SLcount).intL <= gintLesson Then
					If Sentaku(SJcount).CRLT(SLcount).intC > 0 And (Sentaku(SJcount).CRLT(SLcount).intR > 0 Or gSPFlg2 = 5) And Sentaku(SJcount).CRLT(SLcount).intL > 0 And (Sentaku(SJcount).CRLT(SLcount).intT > 0 Or gSPFlg = 5) Then
						
						SHOKI_Renamed = 1
						chkCOUNT = 0
						chkSenPrn3(SJcount).Enabled = True
						For mcount = 1 To Sentaku(SJcount).JYU.numMAX
							If giSChoiceFLG = 6 And Sentaku(SJcount).JYU.intDnum(mcount) = 0 And VB.Mid(Sentaku(SJcount).CRLT(SLcount).jFlg, mcount, 1) = "○" Then
								SHOKI_Renamed = 0
								'15/08/07
								Exit For
								'15/08/07
							ElseIf (giSChoiceFLG = 5 And Sentaku(SJcount).JYU.intDnum(mcount) = 0 And VB.Mid(Sentaku(SJcount).CRLT(SLcount).jFlg, mcount, 1) = "○") Then 
								chkCOUNT = chkCOUNT + 1
							End If
						Next mcount 
						If (giSChoiceFLG = 5 And chkCOUNT = Sentaku(SJcount).JYU.numMAX) Then SHOKI_Renamed = 0 'すべて決定済み状態です
					Else
						SHOKI_Renamed = -1
						chkSenPrn3(SJcount).Enabled = False
						Exit For
					End If
				End If
			Next SLcount
			'1995.10.4
			'05/06/02 障害連絡表No.LME16000322
			If SHOKI_Renamed = 1 Then
				If giSChoiceFLG = 6 Then
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, True)
				Else
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, False)
				End If
				'05/06/02 障害連絡表No.LME16000322
			Else
				If giSChoiceFLG = 5 Then
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, True)
				Else
					chkSenPrn3(SJcount).Font = CFontStrike(chkSenPrn3(SJcount).Font, False)
				End If
			End If
			If Len(Trim(chkSenPrn3(SJcount).Text)) > 6 Then
				chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, chkSenPrn3(SJcount).Font.SizeInPoints - 2)
				If Len(Trim(chkSenPrn3(SJcount).Text)) > 9 Then
					chkSenPrn3(SJcount).Font = NFontSize(chkSenPrn3(SJcount).Font, chkSenPrn3(SJcount).Font.SizeInPoints - 1.5)
				End If
			End If
		Next SJcount
	End Sub
	
	''' <summary>
	''' Only a confirmed OK close applies gintKTANI to the checked Sentaku entries.
	''' </summary>
	Private Sub frmSTChoice_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		gintPrnOptSen(0).iNum = 0
		Dim SJcount As Integer
		Dim mcount As Integer
		Dim kcount As Integer
		Dim j As Integer
		
		For SJcount = 1 To gintSJyugyo
			If chkSenPrn3(SJcount).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintPrnOptSen(SJcount).FLG = 1
				gintPrnOptSen(0).iNum = gintPrnOptSen(0).iNum + 1
			Else
				gintPrnOptSen(SJcount).FLG = 0
			End If
		Next 
		' With nothing checked, Cancel on the prompt closes as a cancel and OK keeps the form
		' open. With some checked, Cancel on the confirmation turns the close into a cancel.
		If closetype <> 2 Then
			If gintPrnOptSen(0).iNum = 0 Then
				If MsgBoxResult.Cancel = MsgBox("選択合同展開ＴＴ授業が選択されていません。指定し直すときはＯＫをクリックしてください。", MsgBoxStyle.OkCancel, "確認") Then
					closetype = 2
				Else
					closetype = 2
					' closetype is still set to 2, so iNum is cleared below; the next OK click
					' sets it back to 1.
					eventArgs.Cancel = True
				End If
			ElseIf MsgBoxResult.Cancel = MsgBox("指定の選択合同展開ＴＴ授業を処理します", MsgBoxStyle.OkCancel, "確認") Then
				closetype = 2
			End If
		End If
		If closetype = 2 Then
			gintPrnOptSen(0).iNum = 0
		Else
			If gintPrnOptSen(0).iNum = 0 Then Exit Sub
			' The counters and gintUpdateFlg are raised, and sItteS(0) runs, before any Sentaku
			' entry is rewritten.
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1  'F=1でUPDATEを行う
			sItteS(0)
			' From here on, a runtime error skips its statement and the loop goes on.
			On Error Resume Next
			For j = 0 To gintSJyugyo
				If gintPrnOptSen(j).FLG = 1 Then
					' When the new count K is at least numMAX, slots 1 to K are reset. intDnum and
					' intHnum become 0, intHOPT 30, intJnum and intKnum the slot number, and every
					' CRLT row is marked "○" at that position.
					If Sentaku(j).JYU.numMAX <= gintKTANI(j) Then
						For mcount = 1 To gintKTANI(j)
							Sentaku(j).JYU.intDnum(mcount) = 0
							Sentaku(j).JYU.intHnum(mcount) = 0
							Sentaku(j).JYU.intHOPT(mcount) = 30
							Sentaku(j).JYU.intJnum(mcount) = mcount
							Sentaku(j).JYU.intKnum(mcount) = mcount
							For kcount = 1 To Sentaku(j).intCRLTMAX
								Mid(Sentaku(j).CRLT(kcount).jFlg, mcount, 1) = "○"
							Next kcount
						Next mcount
						'05.5.18
						'授業毎単位数を使って授業数を決定するようにしていたので
						'単位数の多い科の授業が減少するバグが起きていたことに
						'数年前に来た問い合わせで初めて気づいた
						'(科の丸めの都合上、時間数の小さい科ほど増えやすい→バグ)
					Else
						' When shrinking, for example numMAX 5 to K 3, slots 4 to 32 are cleared
						' and blanked with a full-width space in every jFlg. Slot 3's intHOPT is
						' then mapped: 31 and 41 to 30, 32 to 33, 42 to 43.
						For mcount = 1 + gintKTANI(j) To 32
							Sentaku(j).JYU.intDnum(mcount) = 0
							Sentaku(j).JYU.intHnum(mcount) = 0
							Sentaku(j).JYU.intHOPT(mcount) = 0
							Sentaku(j).JYU.intJnum(mcount) = 0
							Sentaku(j).JYU.intKnum(mcount) = 0
							For kcount = 1 To Sentaku(j).intCRLTMAX
								Mid(Sentaku(j).CRLT(kcount).jFlg, mcount, 1) = "　"
							Next kcount
						Next mcount
						Select Case Sentaku(j).JYU.intHOPT(gintKTANI(j))
							Case 31, 41
								Sentaku(j).JYU.intHOPT(gintKTANI(j)) = 30
							Case 32
								Sentaku(j).JYU.intHOPT(gintKTANI(j)) = 33
							Case 42
								Sentaku(j).JYU.intHOPT(gintKTANI(j)) = 43
						End Select
					End If
					' numMAX takes the new count in both cases.
					Sentaku(j).JYU.numMAX = gintKTANI(j)
					'1995.9.9
				End If
			Next j
		End If
	End Sub
	
	''' <summary>
	''' Tag is 7, 10 or 13. The ratio is saved to settings, LowPer is recomputed and the layout is
	''' redone; frmSTChoice_Paint recomputes PageMax again.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintFontRatioS = Index
			SaveSetting("nordaLixT", "SIZE", "FontRatioS", gintFontRatioS)
			LowPer = 20 + 2 * (10 - gintFontRatioS)
			PageMax = VB.Int(((VB.Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			frmSTChoice_Paint(Me)
		End If
	End Sub

	''' <summary>
	''' Disposes every box in the array, the template at index 0 included.
	''' </summary>
	Private Sub frmSTChoice_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		Array.ForEach(Me.chkSenPrn3, Sub(cbox) cbox.Dispose())
	End Sub
End Class
