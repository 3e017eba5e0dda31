Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Bulk editor for one of the six per-teacher options chosen in frmTeachOPTSel (gintTeaOptsel 0 to
''' 5), twin of frmLessonOPTSet: one check box per teacher, written back to Teach on 適用して終了.
''' </summary>
Friend Class frmTeachOPTSet
	Inherits System.Windows.Forms.Form
	
	
	Public Option4() As System.Windows.Forms.RadioButton
	
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	Public comSenPrn1() As System.Windows.Forms.Button
	''' <summary>
	''' Close state: 9 from load (title-bar close), 1 after apply, 2 after cancel, and -1 when the
	''' cancel prompt was answered No. FormClosing reads it to decide whether to ask or to refuse
	''' the close.
	''' </summary>
	Private closetype As Short
	Private WidthMax As Integer
	''' <summary>
	''' Set to 1 by any check-box change and reset to 0 by sSetValue and sSetOption, so it means
	''' ticks differ from Teach since the last load or apply.
	''' </summary>
	Private iCHGFLG As Short
	''' <summary>
	''' Boxes per page, PageLow columns times LowPer rows; 3 columns of 20 rows gives 60.
	''' </summary>
	Private PagePer As Short
	Private PageMax As Short
	Private PageLow As Short
	Private PageNow As Short
	''' <summary>
	''' Rows per column: 20 + 2 * (10 - gintFontRatioT), so 20 at size 10, 26 at size 7 and 14 at
	''' size 13.
	''' </summary>
	Private LowPer As Short
	Private teaRes As Short
	Private intTjunMax As Short
	''' <summary>
	''' Wired to every box at the end of load, after the first sSetValue, so only later tick changes
	''' mark the form as changed.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = eventSender.Tag
		iCHGFLG = 1
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' Pending ticks are written to the old option first, because sSetValue below reloads every
		' box from Teach for the new option and would drop them. The index wraps, so stepping back
		' from 0 gives 5.
		Call sSetOption()
        定義.gintTeaOptsel = 定義.gintTeaOptsel - 1
		If 定義.gintTeaOptsel < 0 Then
            定義.gintTeaOptsel = 5
		End If
		Call sSetCaption()
		Call sSetValue()
		Call frmTeachOPTSet_Paint(Me)
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Call sSetOption()
        定義.gintTeaOptsel = 定義.gintTeaOptsel + 1
		If 定義.gintTeaOptsel > 5 Then
            定義.gintTeaOptsel = 0
		End If
		Call sSetCaption()
		Call sSetValue()
		Call frmTeachOPTSet_Paint(Me)
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Name search ticks every enabled teacher whose trimmed name contains the trimmed search text.
	''' The Static flag blocks a second run while the input box is open, and every exit path clears
	''' it again.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static 多重呼出禁止 As Boolean
        Dim strKENSAKU As String
        Dim intCNT As Short
        Dim i As Short

        If 多重呼出禁止 Then Exit Sub
        多重呼出禁止 = True

        Err.Clear()
        On Error Resume Next

        If 定義.gintTeach <= 0 Then
            多重呼出禁止 = False
            Err.Clear()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        intCNT = 0
        strKENSAKU = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索")
        If strKENSAKU = "" Then
            多重呼出禁止 = False
            Err.Clear()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        For i = 1 To 定義.gintTeach
            ' InStr returns the 1-based position, or 0 when absent, so any match counts as true.
            ' Disabled boxes are skipped and do not count as found.
            If InStr(Trim(定義.Teach(i).strName), Trim(strKENSAKU)) Then
                If chkSenPrn1(i).Enabled = True Then
                    intCNT = 1
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            End If
        Next
        If intCNT = 0 Then
            MsgBox("[" & strKENSAKU & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
        End If
        多重呼出禁止 = False
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Tag picks the action: 0 apply and close, 1 cancel and close, 2 tick every enabled box, 3
	''' untick every box, 4 show the next page. Button 5 is hidden at load.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
		Dim i As Short
		
		Select Case CShort(eventSender.Tag)
			Case 0
				' Ticks go into Teach before Close, so FormClosing sees closetype 1 and does not
				' ask about discarding them.
				Call sSetOption()
				closetype = 1
				Call Me.Close()
			Case 1
				Select Case MsgBox("個別オプションの一括設定・変更をキャンセルしますか", MsgBoxStyle.YesNo, "設定・変更のキャンセル")
					Case MsgBoxResult.OK
						' Cancelling rolls back through sItteModosi, paired with the undo step
						' that load records by bumping tesuCNT and ItteCount and calling
						' sItteT(0).
						Call sItteModosi()
						closetype = 2
						Call Me.Close()
					Case MsgBoxResult.Yes
						Call sItteModosi()
						closetype = 2
						Call Me.Close()
					Case MsgBoxResult.Cancel
						closetype = -1
					Case MsgBoxResult.No
						closetype = -1
				End Select
			Case 2
                For i = 1 To 定義.gintTeach
                    If chkSenPrn1(i).Enabled = True Then chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next i
			Case 3
                ' Unlike check-all, this clears disabled boxes as well.
                For i = 1 To 定義.gintTeach
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
			Case 4
                ' Hides the current page, then shows the next one and wraps after PageMax. With
                ' PagePer 40 and 45 teachers, page 1 hides 1 to 40 and page 2 shows 41 to 45, with
                ' the loop stopped at gintTeach.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = True
                Next
                System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub frmTeachOPTSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Each button sits at the index equal to its Tag, 7, 10 or 13, which is also the font
		' ratio it selects.
		Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
		
		chkSenPrn1 = New System.Windows.Forms.CheckBox() {}
		comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
		
		' CheckBoxARM sizes the array for gintTeach teachers. Slot 0 holds the designer box, used
		' only as the font and size template for boxes 1 to gintTeach.
		Call CheckBoxARM(chkSenPrn1, 定義.gintTeach)
		chkSenPrn1(0) = _chkSenPrn1_0
		_comSenPrn1_5.Visible = False
		
		On Error Resume Next
		' An undo step is recorded before any edit, in the same order that frmTeachS uses for its
		' edits.
		tesuCNT = tesuCNT + 1
		ItteCount = ItteCount + 1
		Call sItteT(0)
		
		定義.gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", CStr(10)) ' 表示サイズの設定
		' The ratio is read from the registry, defaulting to 10, and selects the matching size
		' button.
		Select Case 定義.gintFontRatioT
			Case 13
				_Option4_13.Checked = True
			Case 10
				_Option4_10.Checked = True
			Case 7
				_Option4_7.Checked = True
		End Select
		LowPer = 20 + 2 * (10 - 定義.gintFontRatioT)
		' Sizes are worked out in a unit 15 times the pixel value and multiplied by 1/15 when
		' assigned. WidthMax is the widest the form may be, the MDI parent's width less a margin.
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		Call sSetCaption()
		If 定義.gintTeach > 16 Then
			' Width is the column count Int(n / LowPer) + 1 times 1700 per column, plus a 1668
			' margin. For 45 teachers at size 10 that is 3 * 1700 + 1668 = 6768, before division
			' by GSngSysFntHRatio.
			Me.Width = CInt(0.06666666666666667 * ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		Else
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		End If
		If 15 * Me.Width >= WidthMax Then
			' A layout wider than the parent is cut to the whole 1600-wide columns that fit in
			' WidthMax, and the form then pages.
			Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / (LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintTeach / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
		Else
			PageMax = 1
		End If
		' A minimum width keeps the form from becoming narrower than its buttons need.
		If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		' PageLow is the number of columns that fit in the final width at the current font ratio.
		' PageMax is then recomputed from it: 45 teachers at 40 per page gives Int(44 / 40) + 1 =
		' 2.
		PageLow = Int(((WidthMax - 1668) * 定義.GSngSysFntHRatio) / 1700 * 10 / 定義.gintFontRatioT)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintTeach - 1) / (PagePer)) + 1
		PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width))
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		Dim i As Short
		
		For i = 1 To 定義.gintTeach
			If 定義.gintTColorFlg = 0 Then
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
			Else
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(i).lngColor)
			End If
			' Row within the column times 280, plus 1200: at LowPer 20, teacher 3 is at 2 * 280 +
			' 1200 = 1760.
			chkSenPrn1(i).Top = CInt(0.06666666666666667 * (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 1200) / 定義.GSngSysFntHRatio)
			' Column index times 1700, plus 700. At size 7 the comparison is True, that is -1, so
			' the divisor drops from 26 to 25.
			chkSenPrn1(i).Left = CInt(0.06666666666666667 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 700) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Text = Trim(定義.Teach(i).strName)
			' Only boxes on the current page are visible: i = 41 with PagePer 40 gives Int(40 /
			' 40) + 1 = page 2.
			chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
			' Boxes start disabled, and sSetValue enables them. Until then, search and check-all
			' skip them.
			chkSenPrn1(i).Enabled = False
			chkSenPrn1(i).TabIndex = i
			' The font scales from the template by ratio / 10, so a 9 pt template becomes 11.7 pt
			' at size 13.
			chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
			chkSenPrn1(i).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioT / 10))
			' Comparisons give -1 when true, so subtracting them adds 50 at any ratio other than
			' 10, and a further 280 at 13.
			chkSenPrn1(i).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * 定義.gintFontRatioT / 10 - ((定義.gintFontRatioT <> 10) * 50) - ((定義.gintFontRatioT = 13) * 280)))
			' Names of 6 or more characters get a tooltip and lose 2 pt. Names of 9 or more lose
			' another 1.5 pt.
			If Len(Trim(定義.Teach(i).strName)) >= 6 Then
				Call ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Teach(i).strName))
				chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
				If Len(Trim(定義.Teach(i).strName)) >= 9 Then
					chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
				End If
			End If
		Next 
		
		Call sSetValue()
		
		' The guide text is shown only the first time, and MESfrmTeachOPTSet then stays at 1.
		If MESfrmTeachOPTSet = 0 Then
            定義.gstrGuideMES(1) = "先生個別のオプションを一括して設定・変更します。" & vbCr & vbCr & "変更するオプション項目は左上とタイトルバーに表示されています。" & vbCr & vbCr & "オプションを変更する先生をクリックして設定してください。" & vbCr & vbCr & "[キャンセル]で変更を中止します"
            定義.gintGuideFLG = 1
            frmAutoReport.Visible = True
			定義.gintGuideNum = 0
			MESfrmTeachOPTSet = 1
		End If
		
		' The boxes are added to the form and wired only after sSetValue has set their first
		' ticks.
		Me.Controls.AddRange(chkSenPrn1)
		Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
		
		closetype = 9
		
	End Sub
	
	''' <summary>
	''' Recomputes the same layout as load for the current size and parent width. It ends with
	''' sSetValue, which reloads every tick from Teach, so unapplied ticks are lost unless
	''' sSetOption ran first.
	''' </summary>
	Private Sub frmTeachOPTSet_Paint(ByVal eventSender As System.Object)
		
		Dim i As Short
		
		Me.SuspendLayout()
		
		On Error Resume Next
		
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		If 定義.gintTeach > 16 Then
			Me.Width = CInt(0.06666666666666667 * ((Int(定義.gintTeach / (LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		Else
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		End If
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / (LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintTeach / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		PageLow = Int(((WidthMax - 1668) * 定義.GSngSysFntHRatio) / 1700 * 10 / 定義.gintFontRatioT)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintTeach - 1) / (PagePer)) + 1
		' Keeps the page number inside 1 to PageMax after the page count shrinks.
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width))
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		' While the form is hidden, only the sizes and page counts are updated; the boxes are left
		' as they are.
		If Not Me.Visible Then Me.ResumeLayout(True) : Exit Sub
		
		For i = 1 To 定義.gintTeach
			If 定義.gintTColorFlg = 0 Then
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
			Else
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(i).lngColor)
			End If
			chkSenPrn1(i).Top = CInt(0.06666666666666667 * ((((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20) + 1200) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Left = CInt(0.06666666666666667 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 700) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
			chkSenPrn1(i).TabIndex = i
			chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
			chkSenPrn1(i).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioT / 10))
			chkSenPrn1(i).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * 定義.gintFontRatioT / 10 - ((定義.gintFontRatioT <> 10) * 50) - ((定義.gintFontRatioT = 13) * 280)))
			If Len(Trim(定義.Teach(i).strName)) >= 6 Then
				Call ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Teach(i).strName))
				chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
				If Len(Trim(定義.Teach(i).strName)) >= 9 Then
					chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
				End If
			End If
		Next 
		
		Me.ResumeLayout(True)
		
		Call sSetValue()
		
	End Sub
	
	Private Sub frmTeachOPTSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		
		
		' A -1 from a declined cancel refuses this close once and sets closetype to 2.
		If closetype = -1 Then
			eventArgs.Cancel = 1
			closetype = 2
			Exit Sub
		End If
		
		' A title-bar close with unapplied ticks asks first: Yes closes without writing Teach, and
		' No keeps the form open.
		If closetype = 9 And iCHGFLG <> 0 Then
			Select Case MsgBox("個別オプションの変更をキャンセルしますか", MsgBoxStyle.YesNo, "変更のキャンセル")
				Case MsgBoxResult.OK
					closetype = 2
				Case MsgBoxResult.Yes
					closetype = 2
				Case MsgBoxResult.Cancel
					eventArgs.Cancel = 1
					Exit Sub
				Case MsgBoxResult.No
					eventArgs.Cancel = 1
					Exit Sub
			End Select
		End If
		
		' The MDI parent is re-enabled on every close that goes ahead.
		mdi2019.Enabled = True
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		Dim WkIndex As Short
		If eventSender.Checked Then
			' Tag holds the ratio, 7, 10 or 13. It is saved to the registry and the form is relaid
			' out, which also reloads the ticks.
			WkIndex = eventSender.Tag
			定義.gintFontRatioT = WkIndex ' 表示サイズの記録
			Call SaveSetting("nordaLixT", "SIZE", "FontRatioT", CStr(定義.gintFontRatioT))
			
			LowPer = 20 + 2 * (10 - 定義.gintFontRatioT)
			PageMax = Int(((Int(定義.gintTeach / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
			Call frmTeachOPTSet_Paint(Me)
		End If
	End Sub
	
	
	Private Sub sSetOption()
		Dim i As Short
		
		' With nothing changed, Teach is left untouched and gintUpdateFlg is not raised.
		If iCHGFLG = 0 Then Exit Sub
		
        For i = 1 To 定義.gintTeach
            chkSenPrn1(i).Enabled = True
            Select Case 定義.gintTeaOptsel '現在、どの設定かを確認
                Case 0
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(i).strZoku5 = "非常勤"
                    Else
                        Teach(i).strZoku5 = ""
                    End If
                Case 1
                    ' CheckState is stored as a number, 1 for ticked and 0 for unticked.
                    Teach(i).optRENZOK = chkSenPrn1(i).CheckState
                Case 2
                    ' 休憩不要 and the free-period count exclude each other, as in frmTeachS; the
                    Teach(i).opt1JKN = chkSenPrn1(i).CheckState
                    If Teach(i).opt1JKN = 1 Then Teach(i).optNJKN = -Math.Abs(Teach(i).optNJKN)
                Case 3
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        ' optMAX keeps its count and stores on or off in its sign: ticking turns
                        ' -4 into 4, and unticking turns 4 into -4. A zero becomes |gintOPTMAX| so
                        ' that a ticked limit is never 0.
                        If Teach(i).optMAX = 0 Then Teach(i).optMAX = Math.Abs(gintOPTMAX)
                        Teach(i).optMAX = Math.Abs(Teach(i).optMAX)
                    Else
                        Teach(i).optMAX = -Math.Abs(Teach(i).optMAX)
                    End If
                Case 4
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        ' Ticking the free-period option clears 休憩不要. A count of 0 becomes 1, and
                        ' the sign again marks on or off.
                        Teach(i).opt1JKN = 0
                        If Teach(i).optNJKN = 0 Then Teach(i).optNJKN = 1
                        Teach(i).optNJKN = Math.Abs(Teach(i).optNJKN)
                    Else
                        Teach(i).optNJKN = -Math.Abs(Teach(i).optNJKN)
                    End If
                Case 5
                    Teach(i).optONAJ = chkSenPrn1(i).CheckState
            End Select
        Next i
		gintUpdateFlg = 1
		iCHGFLG = 0

		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Reads Teach back with the same encoding that sSetOption writes: 非常勤 by text, counts by sign,
	''' flags by value.
	''' </summary>
	Private Sub sSetValue()
        Dim i As Short
        For i = 1 To 定義.gintTeach
            chkSenPrn1(i).Enabled = True
            Select Case 定義.gintTeaOptsel '現在、どの設定かを確認
                Case 0
                    chkSenPrn1(i).Checked = (Trim(Teach(i).strZoku5) = "非常勤")
                Case 1
                    chkSenPrn1(i).Checked = (Teach(i).optRENZOK = 1)
                Case 2
                    chkSenPrn1(i).Checked = (Teach(i).opt1JKN = 1)
                Case 3
                    chkSenPrn1(i).Checked = (Teach(i).optMAX > 0)
                Case 4
                    chkSenPrn1(i).Checked = (Teach(i).optNJKN > 0)
                Case 5
                    chkSenPrn1(i).Checked = (Teach(i).optONAJ >= 1)
            End Select
        Next i
		
		' Setting Checked above fires the change handler once it is wired, so the flag is cleared
		' here after reloading.
		iCHGFLG = 0
		
	End Sub
	
	Private Sub sSetCaption()
		Dim strOPT() As String = {"非常勤", "連続可", "休憩不要", "一日の授業時間を制限する", "一日に最低N時間は空ける", "一日に同じクラスで２度授業しない"}
		Dim iPrev As Integer = 定義.gintTeaOptsel - 1
		Dim iNext As Integer = 定義.gintTeaOptsel + 1
		' The neighbouring options wrap around: from 0 the previous is 5, and from 5 the next is
		' 0.
		If iPrev < 0 Then iPrev = 5
		If iNext > 5 Then iNext = 0
		Me.Text = "先生個別オプション「" & strOPT(定義.gintTeaOptsel) & "」の一括変更"
		Label1.Text = "チェックありで" & strOPT(定義.gintTeaOptsel)
		Command2.Text = "「" & strOPT(iPrev) & "」へ"
		Command3.Text = "「" & strOPT(iNext) & "」へ"
	End Sub

    ''' <summary>
    ''' The boxes created at run time are disposed with the form.
    ''' </summary>
    Private Sub frmTeachOPTSet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
End Class
