' Lets the user set one of four per-lesson yes/no options for every lesson at once, through one
' checkbox per lesson laid out in paged columns. 定義.gintLesOptsel (0 to 3) selects the option
' being edited. sSetValue copies that field from each Lesson into the checkboxes, the
' CheckStateChanged handler raises iCHGFLG, and sSetOption writes the boxes back into Lesson only
' while that flag is set. Switching options therefore calls sSetOption before changing
' gintLesOptsel, then sSetCaption and sSetValue. Layout and paging are computed in Load and again
' in frmLessonOPTSet_Paint from the lesson count, the font ratio (7, 10 or 13) and the parent
' window width, and closetype tells FormClosing how the close was started.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmLessonOPTSet
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Indexed by font ratio: only slots 7, 10 and 13 hold radio buttons, so a ratio value indexes
	''' its button directly.
	''' </summary>
	Public Option4() As System.Windows.Forms.RadioButton
	
	''' <summary>
	''' Slot 0 is the designer checkbox whose font, height and width scale all others; slots 1 to
	''' gintLesson pair one to one with Lesson(i).
	''' </summary>
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	Public comSenPrn1() As System.Windows.Forms.Button
	''' <summary>
	''' 9 after Load (ordinary close, which prompts if anything changed), 1 after OK, 2 after a
	''' confirmed cancel, and -1 to refuse the next close once.
	''' </summary>
	Private closetype As Short
	Private WidthMax As Integer
	''' <summary>
	''' Nonzero once a lesson checkbox has changed since the last sSetValue or sSetOption;
	''' sSetOption writes nothing while it is zero.
	''' </summary>
	Private iCHGFLG As Short
	''' <summary>
	''' Boxes per page, PageLow columns times LowPer rows; PageNow runs from 1 to PageMax.
	''' </summary>
	Private PagePer As Short
	Private PageMax As Short
	Private PageLow As Short
	Private PageNow As Short
	''' <summary>
	''' Rows per column, 20 + 2 * (10 - ratio): 20 at ratio 10, 26 at ratio 7, 14 at ratio 13.
	''' </summary>
	Private LowPer As Short
	Private teaRes As Short
	Private intTjunMax As Short
	''' <summary>
	''' Any check change, whether by the user, select-all, clear-all or search, marks the form as
	''' changed.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = eventSender.Tag
		iCHGFLG = 1
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' Commits the current boxes into the old option before the index moves; otherwise the
		' edits would be lost when sSetValue reloads.
		Call sSetOption()
        定義.gintLesOptsel = 定義.gintLesOptsel - 1
		If 定義.gintLesOptsel < 0 Then
            定義.gintLesOptsel = 3
		End If
		Call sSetCaption()
		Call sSetValue()
		Call frmLessonOPTSet_Paint(Me)
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Call sSetOption()
        定義.gintLesOptsel = 定義.gintLesOptsel + 1
		If 定義.gintLesOptsel > 3 Then
            定義.gintLesOptsel = 0
		End If
		Call sSetCaption()
		Call sSetValue()
		Call frmLessonOPTSet_Paint(Me)
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' Static flag that ignores a second click while the input or message box of this one is
        ' still open; every exit path clears it.
        Static 多重呼出禁止 As Boolean
        Dim strKENSAKU As String
        Dim intCNT As Short
        Dim i As Short

        If 多重呼出禁止 Then Exit Sub
        多重呼出禁止 = True

        Err.Clear()
        On Error Resume Next

        ' With no lessons there is nothing to search.
        If 定義.gintLesson <= 0 Then
            多重呼出禁止 = False
            Err.Clear()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        intCNT = 0
        strKENSAKU = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索")
        If strKENSAKU = "" Then
            多重呼出禁止 = False
            Err.Clear()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        For i = 1 To 定義.gintLesson
            ' Substring match of the trimmed search text in the trimmed lesson name; for example
            ' "数" matches "数学" and "算数".
            If InStr(Trim(定義.Lesson(i).strName), Trim(strKENSAKU)) Then
                ' Only enabled boxes are checked; boxes are never unchecked here, so the search
                ' adds to the current selection.
                If chkSenPrn1(i).Enabled = True Then
                    intCNT = 1
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            End If
        Next
        If intCNT = 0 Then
            MsgBox("[" & strKENSAKU & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
        End If
        多重呼出禁止 = False
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
		Dim i As Short
		
		' Button Tag picks the action: 0 OK, 1 cancel, 2 check all, 3 clear all, 4 next page.
		Select Case CShort(eventSender.Tag)
			Case 0
				Call sSetOption()
				' Commits pending changes first, so FormClosing sees closetype 1 and does not
				' prompt.
				closetype = 1
				Call Me.Close()
			Case 1
				Select Case MsgBox("個別オプションの一括設定・変更をキャンセルしますか", MsgBoxStyle.YesNo, "設定・変更のキャンセル")
					Case MsgBoxResult.OK
						' sItteModosi runs before the close on a confirmed cancel.
						Call sItteModosi()
						closetype = 2
						Call Me.Close()
					Case MsgBoxResult.Yes
						Call sItteModosi()
						closetype = 2
						Call Me.Close()
					Case MsgBoxResult.Cancel
						' Declining the cancel leaves the form open; -1 makes FormClosing refuse
						' the next close request once and then set closetype 2.
						closetype = -1
					Case MsgBoxResult.No
						closetype = -1
				End Select
			Case 2
                For i = 1 To 定義.gintLesson
                    If chkSenPrn1(i).Enabled = True Then chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next i
			Case 3
                For i = 1 To 定義.gintLesson
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
			Case 4
                ' Hides the current page's boxes; for PagePer 40 and 45 lessons, page 2 covers i =
                ' 41 to 45, and the Exit For stops at the last lesson.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = False
                Next
                PageNow = PageNow + 1
                ' Past the last page the pager wraps back to page 1.
                If PageMax < PageNow Then PageNow = 1
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = True
                Next
                System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub frmLessonOPTSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
		
		' CheckBoxARM is given the empty array and the lesson count; from here on indices 0 to
		' gintLesson are used.
		chkSenPrn1 = New System.Windows.Forms.CheckBox() {}
		comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
		
		Call CheckBoxARM(chkSenPrn1, 定義.gintLesson)
		chkSenPrn1(0) = _chkSenPrn1_0
		_comSenPrn1_5.Visible = False
		
		On Error Resume Next
		tesuCNT = tesuCNT + 1
		ItteCount = ItteCount + 1
		Call sItteL(0)
		ReDim Preserve gintSenLesson(定義.gintLesson)
		
		定義.gintFontRatioL = GetSetting("nordaLixT", "SIZE", "FontRatioL", CStr(10)) ' 表示サイズの設定
		Select Case 定義.gintFontRatioL
			Case 13
				_Option4_13.Checked = True
			Case 10
				_Option4_10.Checked = True
			Case 7
				_Option4_7.Checked = True
		End Select
		LowPer = 20 + 2 * (10 - 定義.gintFontRatioL)
		' Sizes are worked in units of 15 per pixel (0.0667 is 1/15); WidthMax is the parent
		' window width less a margin, in those units.
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		Call sSetCaption()
		If 定義.gintLesson > 16 Then
			' Width for Int(n / LowPer) + 1 columns at 1700 / LowPer * 20 each plus 1668; for 50
			' lessons at LowPer 20 that is 3 * 1700 + 1668 = 6768 units, 451 pixels at ratio 1.
			Me.Width = CInt(0.06666666666666667 * ((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		Else
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		End If
		' Too wide for the parent: width drops to whole 1600-unit columns that fit, and the rest
		' goes onto further pages.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / (LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintLesson / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
		Else
			PageMax = 1
		End If
		' Never narrower than 8300 units, the same width the small case uses (553.33 = 8300 / 15).
		If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		' Columns per page from the final width, fewer at larger font ratios.
		PageLow = Int(((WidthMax - 1668) * 定義.GSngSysFntHRatio) / 1700 * 10 / 定義.gintFontRatioL)
		PagePer = PageLow * LowPer
		' Page count from the per-page capacity; for 45 lessons and PagePer 40, Int(44 / 40) + 1 =
		' 2.
		PageMax = Int((定義.gintLesson - 1) / (PagePer)) + 1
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
		
		For i = 1 To 定義.gintLesson
			If 定義.gintLColorFlg = 0 Then
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
			Else
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(i).lngColor)
			End If
			' Row within the column from the index on its page, spaced 280 / LowPer * 20 units
			' below a 1200 top offset.
			chkSenPrn1(i).Top = CInt(0.06666666666666667 * (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 1200) / 定義.GSngSysFntHRatio)
			' In VB True is -1, so at ratio 7 the column step divides by LowPer - 1 (25) instead
			' of 26.
			chkSenPrn1(i).Left = CInt(0.06666666666666667 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioL = 7)) * 20 + 700) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Text = Trim(定義.Lesson(i).strName)
			' Visible only on its own page: lesson 41 with PagePer 40 belongs to page 2.
			chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
			chkSenPrn1(i).Enabled = False
			chkSenPrn1(i).TabIndex = i
			' Font scales from the template by ratio / 10; names of 6 or more characters get a
			' tooltip and shrink by 2 points, and 9 or more by a further 1.5.
			chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioL / 10)
			chkSenPrn1(i).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioL / 10))
			' With True as -1, ratios 7 and 13 widen the box by 50 units, and ratio 13 by a
			' further 280.
			chkSenPrn1(i).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * 定義.gintFontRatioL / 10 - ((定義.gintFontRatioL <> 10) * 50) - ((定義.gintFontRatioL = 13) * 280)))
			If Len(Trim(定義.Lesson(i).strName)) >= 6 Then
				Call ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Lesson(i).strName))
				chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
				If Len(Trim(定義.Lesson(i).strName)) >= 9 Then
					chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
				End If
			End If
			chkSenPrn1(i).CheckState = gintSenLesson(i).FLG
		Next 
		
		' Re-enables every box and replaces the check states just set with the selected Lesson
		' field.
		Call sSetValue()
		
		If MESfrmLessonOPTSet = 0 Then
            定義.gstrGuideMES(1) = "科目個別のオプションを一括して設定・変更します。" & vbCr & vbCr & "変更するオプション項目は左上とタイトルバーに表示されています。" & vbCr & vbCr & "オプションを変更する科目をクリックして設定してください。" & vbCr & vbCr & "[キャンセル]で変更を中止します"
            定義.gintGuideFLG = 1
            frmAutoReport.Visible = True
			定義.gintGuideNum = 0
			MESfrmLessonOPTSet = 1
		End If
		
		' The array and the handler are wired up only after the initial fill, so that loading does
		' not by itself set iCHGFLG.
		Me.Controls.AddRange(chkSenPrn1)
		Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
		
		' From here on, any close not started by OK or cancel counts as ordinary.
		closetype = 9
		
	End Sub
	
	''' <summary>
	''' Called directly, not from a paint event, after the option or the size changes; it repeats
	''' Load's sizing and paging but leaves names, enabled state and the saved flags alone.
	''' </summary>
	Private Sub frmLessonOPTSet_Paint(ByVal eventSender As System.Object)
		
		Dim i As Short
		
		Me.SuspendLayout()
		
		On Error Resume Next
		ReDim Preserve prin.gintSenLesson(定義.gintLesson)
		
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
		WidthMax = 15 * Me.Width
		If 定義.gintLesson > 16 Then
			Me.Width = CInt(0.06666666666666667 * ((Int(定義.gintLesson / (LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		Else
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
			Me.Height = CInt(506.6666666666667 / 定義.GSngSysFntHRatio)
		End If
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1700 / (LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio)
			PageMax = Int(((Int(定義.gintLesson / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
			' A form as wide as the parent is moved to its top left corner.
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
			Me.Width = CInt(553.3333333333334 / 定義.GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width
		PageLow = Int(((WidthMax - 1668) * 定義.GSngSysFntHRatio) / 1700 * 10 / 定義.gintFontRatioL)
		PagePer = PageLow * LowPer
		PageMax = Int((定義.gintLesson - 1) / (PagePer)) + 1
		' Keeps PageNow in range after the page count shrinks, for example when a smaller font
		' ratio fits more boxes per page.
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width))
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		' While hidden, only the form size and paging are updated.
		If Not Me.Visible Then
			Me.ResumeLayout(False)
			Exit Sub
		End If
		
		For i = 1 To 定義.gintLesson
			If 定義.gintLColorFlg = 0 Then
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
			Else
				chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(i).lngColor)
			End If
			chkSenPrn1(i).Top = CInt(0.06666666666666667 * ((((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20) + 1200) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Left = CInt(0.06666666666666667 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioL = 7)) * 20 + 700) / 定義.GSngSysFntHRatio)
			chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
			chkSenPrn1(i).TabIndex = i
			chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioL / 10)
			chkSenPrn1(i).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioL / 10))
			chkSenPrn1(i).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * 定義.gintFontRatioL / 10 - ((定義.gintFontRatioL <> 10) * 50) - ((定義.gintFontRatioL = 13) * 280)))
			If Len(Trim(定義.Lesson(i).strName)) >= 6 Then
				Call ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Lesson(i).strName))
				chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
				If Len(Trim(定義.Lesson(i).strName)) >= 9 Then
					chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
				End If
			End If
		Next 
		
		Me.ResumeLayout(True)
		
		Call sSetValue()
		
	End Sub
	
	Private Sub frmLessonOPTSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		
		
		' Set by a declined cancel: this close is refused and the next one goes through without a
		' prompt.
		If closetype = -1 Then
			eventArgs.Cancel = 1
			closetype = 2
			Exit Sub
		End If
		
		' Ordinary close with uncommitted changes: Yes discards them, No keeps the form open.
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
		
		' Re-enables the main window; every completed close path reaches this.
		mdi2019.Enabled = True
		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		Dim WkIndex As Short
		' Acts only for the newly checked button, because unchecking the old one raises the event
		' too.
		If eventSender.Checked Then
			WkIndex = eventSender.Tag
			定義.gintFontRatioL = WkIndex ' 表示サイズの記録
			Call SaveSetting("nordaLixT", "SIZE", "FontRatioL", CStr(定義.gintFontRatioL))
			
			' Rows per column depend on the ratio, so the grid is relaid out at once.
			LowPer = 20 + 2 * (10 - 定義.gintFontRatioL)
			PageMax = Int(((Int(定義.gintLesson / (LowPer)) + 1) * 1700 / (LowPer) * 20 + 1668) / (15 * Me.Width) + 1)
			Call frmLessonOPTSet_Paint(Me)
		End If
	End Sub
	
	
	Private Sub sSetOption()
		Dim i As Short
		
		' Without a change since the last load or commit, Lesson is left as it is.
		If iCHGFLG = 0 Then Exit Sub
		
        For i = 1 To 定義.gintLesson
            chkSenPrn1(i).Enabled = True
            Select Case 定義.gintLesOptsel '現在、どの設定かを確認
                Case 0
                    ' Stores CheckState as a number, 0 unchecked and 1 checked, into the field
                    ' chosen by gintLesOptsel.
                    Lesson(i).intNOCount = chkSenPrn1(i).CheckState
                Case 1
                    Lesson(i).int2DayRun = chkSenPrn1(i).CheckState
                Case 2
                    Lesson(i).int2NoAFTN = chkSenPrn1(i).CheckState
                Case 3
                    Lesson(i).int2PerDay = chkSenPrn1(i).CheckState
            End Select

        Next i

		iCHGFLG = 0

		Call sfrmPaintALL()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub sSetValue()
        Dim i As Short
        For i = 1 To 定義.gintLesson
            chkSenPrn1(i).Enabled = True
            Select Case 定義.gintLesOptsel '現在、どの設定かを確認
                Case 0
                    chkSenPrn1(i).CheckState = Lesson(i).intNOCount
                Case 1
                    chkSenPrn1(i).CheckState = Lesson(i).int2DayRun
                Case 2
                    chkSenPrn1(i).CheckState = Lesson(i).int2NoAFTN
                Case 3
                    chkSenPrn1(i).CheckState = Lesson(i).int2PerDay
            End Select
        Next i
		
		' Setting CheckState above may raise the change handler, so the flag is cleared last to
		' make a freshly loaded view count as unchanged.
		iCHGFLG = 0
		
	End Sub
	
	''' <summary>
	''' Sets the title and label for the selected option, and names the previous and next options in
	''' the 0-1-2-3 cycle on Command2 and Command3.
	''' </summary>
	Private Sub sSetCaption()
		
        Select Case 定義.gintLesOptsel
			Case 0
				Me.Text = "科目個別オプション「授業としてカウントしない(ノーカウント)」の一括変更"
				Label1.Text = "チェックありで授業としてカウントしない"
				Command2.Text = "「1日に2度授業しない指定でも1日2時限まで配置」へ"
				Command3.Text = "「2単位の時に二日連続で配置しない」へ"
				
			Case 1
				Me.Text = "科目個別オプション「2単位の時に二日連続で配置しない（連続不可）」の一括変更"
				Label1.Text = "チェックありで2単位の時に二日連続で配置しない"
				Command2.Text = "「授業としてカウントしない」へ"
				Command3.Text = "「２単位の時どちらか一つは午前に配置」へ"
				
			Case 2
				Me.Text = "科目個別オプション「２単位の時どちらか一つは午前に配置」の一括変更"
				Label1.Text = "チェックありで２単位の時どちらか一つは午前に配置"
				Command2.Text = "「2単位の時に二日連続で配置しない」へ"
				Command3.Text = "「1日に2度授業しない指定でも1日2時限まで配置」へ"
				
			Case 3
				Me.Text = "科目個別オプション「1日に2度授業しない指定でも1日2時限まで配置（2時限可）」の一括変更"
				Label1.Text = "チェックありで1日2時限まで配置可"
				Command2.Text = "「２単位の時どちらか一つは午前に配置」へ"
				Command3.Text = "「授業としてカウントしない」へ"
				
		End Select
		
	End Sub

    Private Sub frmLessonOPTSet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every box in the array, including the template in slot 0.
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
End Class
