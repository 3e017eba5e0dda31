' Lets the user choose which lessons to print by ticking checkboxes, laid out in columns of 20 and
' paged when they do not fit. Load sizes the form from the parent window width and the font ratio,
' then restores each lesson's saved print order from Lesson(i).intPRTJun into gintPrnOptLesson,
' dropping orders that are out of range, duplicated or after a gap. The checkbox and button
' handlers keep the FLG/iJUN pairs in gintPrnOptLesson current while the form is open. On close,
' closetype selects the path: cancel reopens a settings form, while print or apply renumbers the
' ticked lessons and writes them back to Lesson and WKintPrnOptLesson.
Option Strict Off
Option Explicit On
Friend Class fmdcPrnFrm6
	Inherits System.Windows.Forms.Form
	Public chkSenPrn2 As CheckBox()
	Public comSenPrn2 As Button()
	''' <summary>
	''' Set before Me.Close so FormClosing can branch: 1 prints, 5 applies and returns, 2 cancels.
	''' Load resets it to 2, so closing from the window frame acts as cancel.
	''' </summary>
	Dim closetype As Integer = 2
	''' <summary>
	''' Widths here are the pixel width multiplied by 15, the unit all the layout arithmetic in Load
	''' uses.
	''' </summary>
	Dim WidthMax As Integer
	''' <summary>
	''' PageNow is 1-based; PageLow is columns per page, PagePer is checkboxes per page (PageLow ×
	''' 20) and PageMax is the page count.
	''' </summary>
	Dim PageNow As Integer
	Dim PageLow As Integer
	Dim PageMax As Integer
	Dim PagePer As Integer
	Dim LessonRes As Integer
	
	''' <summary>
	''' Tag holds the lesson index. Ticking keeps an existing positive order or uses the index as
	''' the order. Unticking only zeroes iJUN, and FormClosing rebuilds FLG from the box states
	''' anyway.
	''' </summary>
	Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		Dim Num As Integer
		
		Num = eventSender.Tag
		If chkSenPrn2(Num).CheckState = 1 Then
			gintPrnOptLesson(Num).FLG = 1
			If gintPrnOptLesson(Num).iJUN > 0 Then
			Else
				gintPrnOptLesson(Num).iJUN = Num
			End If
		Else
			gintPrnOptLesson(Num).iJUN = 0
		End If
		Exit Sub
	End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Load disables the combo while filling it and selecting index 1, so those programmatic
        ' changes are ignored here.
        If Combo2.Enabled = False Then
            Exit Sub
        End If
        ' Index 1 is the inserted prompt item, so only real grade entries act. Confirming ticks
        ' every lesson whose strZoku1 matches, adding to the current selection and unticking
        ' nothing.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の科目を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    Dim tCls As Integer
                    For tCls = 1 To gintLesson
                        If Trim(定義.Lesson(tCls).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn2(tCls).CheckState = CheckState.Checked
                            gintPrnOptLesson(tCls).FLG = 1
                        End If
                    Next
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/0508235g.htm")
    End Sub

    ''' <summary>
    ''' Tag picks the action: 0 print, 6 apply, 1 cancel, 2 select all, 3 clear all, 4 next page.
    ''' </summary>
    Private Sub comSenPrn2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comSenPrn2_0.Click, _comSenPrn2_1.Click, _comSenPrn2_2.Click, _comSenPrn2_3.Click, _comSenPrn2_4.Click, _comSenPrn2_5.Click, _comSenPrn2_6.Click
        Dim Num As Integer
        Num = eventSender.Tag
        Dim j As Integer
        Select Case Num
            ' Print and apply both require at least one ticked box; otherwise a message is shown
            ' and the form stays open.
            Case 0, 6 '印刷or適用して戻る
                Dim selFLG As Integer
                For j = 1 To gintLesson
                    If chkSenPrn2(j).CheckState = CheckState.Checked Then
                        selFLG = 1
                    End If
                Next
                If selFLG = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                Else
                    If Num = 0 Then
                        closetype = 1
                    Else
                        closetype = 5
                    End If
                    Me.Close()
                End If
            Case 1 'Cancel
                closetype = 2
                Me.Close()
            ' Select all gives each lesson its own index as print order; clear all zeroes flag and
            ' order.
            Case 2
                For j = 1 To gintLesson
                    chkSenPrn2(j).CheckState = CheckState.Checked
                    gintPrnOptLesson(j).FLG = 1
                    gintPrnOptLesson(j).iJUN = j
                Next
            Case 3
                For j = 1 To gintLesson
                    chkSenPrn2(j).CheckState = CheckState.Unchecked
                    gintPrnOptLesson(j).FLG = 0
                    gintPrnOptLesson(j).iJUN = 0
                Next
            ' Hides the current page's boxes, then advances and wraps to page 1 after PageMax.
            ' With PagePer 120, page 2 shows lessons 121 to 240, and Exit For stops at gintLesson.
            ' The form stays hidden until DoEvents has processed the changes.
            Case 4
                Me.Visible = False
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintLesson Then Exit For
                    chkSenPrn2(j).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintLesson Then Exit For
                    chkSenPrn2(j).Visible = True
                Next
                Application.DoEvents()
                Me.Visible = True
        End Select
    End Sub

    Private Sub fmdcPrnFrm6_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '初期化
        ReDim Preserve gintPrnOptLesson(gintLesson + 1)
        ' The array is emptied, filled by CntMake.CheckBoxARM, and slot 0 is then set to the
        ' designer checkbox, which serves as the width template; slots 1 to gintLesson match
        ' lessons.
        ReDim chkSenPrn2(-1)
        comSenPrn2 = New Button() {_comSenPrn2_0, _comSenPrn2_1, _comSenPrn2_2, _comSenPrn2_3, _comSenPrn2_4, _comSenPrn2_5, _comSenPrn2_6}
        Dim i As Integer, Y As Integer, js As Integer, F As Integer
        comSenPrn2(5).Visible = False
        Me.ChkSjyugyo.Visible = False
        '追加
        Call CntMake.CheckBoxARM(chkSenPrn2, gintLesson)
        chkSenPrn2(0) = _chkSenPrn2_0
        '学年コンボ作成
        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        closetype = 2
        ' Report 42 shows the extra button at index 5. Report 34 shows ChkSjyugyo, whose state
        ' FormClosing stores in gintPrnOptLesson(0).FLG.
        Select Case gintPrnBANGO
            Case 42
                Command1.Left = 360
                comSenPrn2(5).Visible = True
            Case 34
                Me.ChkSjyugyo.Visible = True
            Case 5
            Case 8
            Case 2
        End Select

        Me.Text = gstrPrnCapName
        comSenPrn2(0).Text = gstrComCapName

        ' From here to the end of Load, a failing statement is skipped and execution continues
        ' with the next one.
        On Error Resume Next

        Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / gSngSysFntHRatio)
        WidthMax = 15 * (Me.Width)
        If gintLesson > 20 Then
            Me.Width = 1 / 15 * ((Int(gintLesson / 20) + 1) * 1500 + 1800) / gSngSysFntHRatio
            Me.Height = 640000 / 1500 / gSngSysFntHRatio
        Else
            Me.Width = 880000 / 1500 / gSngSysFntHRatio
            Me.Height = 390000 / 1500 / gSngSysFntHRatio
        End If

        If (15 * Me.Width) < 8800 / gSngSysFntHRatio Then
            Me.Width = 880000 / 1500 / gSngSysFntHRatio
            WidthMax = 15 * (Me.Width)
        End If

        ' When the computed width reaches the parent limit, the width is cut to the whole
        ' 1500-unit columns that fit, and the form moves to the top-left corner.
        If (15 * Me.Width) >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 600) / 1500) * 1500 + 1800 + 800) / gSngSysFntHRatio
            PageMax = Int(((Int(gintLesson / 20) + 1) * 1500 + 600) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If (15 * Me.Width) < 8800 / gSngSysFntHRatio Then
            Me.Width = 880000 / 1500 / gSngSysFntHRatio
        End If
        WidthMax = 15 * (Me.Width)

        ' Example: width 8805 at ratio 1 gives Int(8205/1500)+1 = 6 columns, so PagePer is 120.
        PageLow = Int(((WidthMax - 600) * gSngSysFntHRatio) / 1500) + 1
        PagePer = PageLow * 20

        ' Replaces the PageMax set above. For example, 45 lessons give 1 page and 121 lessons give
        ' 2.
        PageMax = Int((gintLesson - 1) / (PagePer)) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn2(4).Visible = True
            comSenPrn2(4).Enabled = True
            comSenPrn2(4).Left = 1 / 15 * (WidthMax - 200 - (15 * comSenPrn2(4).Width))
        Else
            comSenPrn2(4).Visible = False
            comSenPrn2(4).Enabled = False
        End If

        '以前に選択されていたオプションを表示
        For i = 1 To gintLesson
            ' An order above gintLesson, or one equal to an earlier lesson's order, is cleared, so
            ' each nonzero order belongs to exactly one lesson.
            gintPrnOptLesson(i).iJUN = Lesson(i).intPRTJun
            If gintPrnOptLesson(i).iJUN > gintLesson Then
                gintPrnOptLesson(i).iJUN = 0
                gintPrnOptLesson(i).FLG = 0
            Else
                If i > 1 Then
                    For F = 1 To i - 1
                        If gintPrnOptLesson(i).iJUN = gintPrnOptLesson(F).iJUN Then
                            gintPrnOptLesson(i).iJUN = 0
                            gintPrnOptLesson(i).FLG = 0
                        End If
                    Next
                End If
            End If
            ' Maps order to lesson index; lessons with order 0 all write to slot 0.
            WKintPrnOptLesson(gintPrnOptLesson(i).iJUN).iNum = i
        Next
        ' Slot 0's iJUN marks that a missing order has been found.
        WKintPrnOptLesson(0).iJUN = 0
        ' Walks orders upward. Once an order has no lesson, every later lesson is unselected, so
        ' only a gapless run 1..n survives. Orders {1,2,4} keep the first two, set gintPrnTjunMax
        ' to 2 and clear the lesson with order 4.
        For Y = 1 To gintLesson
            If gintPrnBANGO <> 54 Then
                If WKintPrnOptLesson(Y).iNum = 0 Then WKintPrnOptLesson(0).iJUN = 1
                If WKintPrnOptLesson(0).iJUN = 1 Then
                    gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).iJUN = 0
                    gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).FLG = 0
                Else
                    gintPrnTjunMax = Y
                End If
            Else
                ' i is set to 1 just before the test, so report 54 follows the same gap check as
                ' the other branch.
                i = 1
                If i = 0 Then
                    WKintPrnOptLesson(Y).iNum = 0
                    gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).iJUN = 0
                    gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).FLG = 0
                Else
                    If WKintPrnOptLesson(Y).iNum = 0 Then WKintPrnOptLesson(0).iJUN = 1
                    If WKintPrnOptLesson(0).iJUN = 1 Then
                        gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).iJUN = 0
                        gintPrnOptLesson(WKintPrnOptLesson(Y).iNum).FLG = 0
                    Else
                        gintPrnTjunMax = Y
                    End If
                End If

            End If

        Next
        For js = 1 To gintLesson
            If gintRColorFlg = 0 Then
                chkSenPrn2(js).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012) 'vbButtonText 黒
            Else
                chkSenPrn2(js).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(js).lngColor)
            End If
            ' Position within a page: row = ((js-1) Mod PagePer) Mod 20 and column = Int(((js-1)
            ' Mod PagePer)/20). With PagePer 120 and ratio 1, js = 47 gives row 6 and column 2, so
            ' Top is 150 and Left is 220.
            chkSenPrn2(js).Top = 1 / 15 * ((((js - 1) Mod PagePer Mod 20) + 1) * 250 + 500) / gSngSysFntHRatio
            chkSenPrn2(js).Left = 1 / 15 * (((Int(((js - 1) Mod PagePer) / 20)) + 1) * 1500 - 1200) / gSngSysFntHRatio
            chkSenPrn2(js).Text = Trim(Lesson(js).strName)
            If Int((js - 1) / PagePer) + 1 = PageNow Then
                chkSenPrn2(js).Visible = True
            Else
                chkSenPrn2(js).Visible = False
            End If
            chkSenPrn2(js).TabIndex = js
            chkSenPrn2(js).Height = 150000 / 10000
            chkSenPrn2(js).Width = chkSenPrn2(0).Width
            ' FLG is rebuilt from the validated order, so a box is ticked exactly when the lesson
            ' has an order.
            If gintPrnOptLesson(js).iJUN > 0 And gintPrnOptLesson(js).iJUN <= gintLesson Then
                gintPrnOptLesson(js).FLG = 1
            Else
                gintPrnOptLesson(js).iJUN = 0
                gintPrnOptLesson(js).FLG = 0
            End If
            chkSenPrn2(js).CheckState = gintPrnOptLesson(js).FLG
            ' Names of 6 or more characters drop 2 points, and names of 9 or more drop a further
            ' 1.5.
            If Len(Trim(Lesson(js).strName)) >= 6 Then
                chkSenPrn2(js).Font = NFontSize(chkSenPrn2(js).Font, chkSenPrn2(js).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(js).strName)) >= 9 Then
                    chkSenPrn2(js).Font = NFontSize(chkSenPrn2(js).Font, chkSenPrn2(js).Font.SizeInPoints - 1.5)
                End If
            End If
        Next

        ' The guide text is shown only on the first open, tracked by MESfmdcPrnFrm6.
        If MESfmdcPrnFrm6 = 0 Then
            gstrGuideMES(1) = "チェックを付けて対象の科目を指定します。「全解除」や「全選択」などまとめての処理も可能です"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfmdcPrnFrm6 = 1
        End If

        Me.Controls.AddRange(chkSenPrn2)
        ' The handler is passed only after every initial CheckState is set, so loading does not
        ' run chkSenPrn2_CheckStateChanged.
        Handlers.ControlCheckStateChanged(chkSenPrn2, AddressOf chkSenPrn2_CheckStateChanged)
    End Sub

    Private Sub fmdcPrnFrm6_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer = 0
        Dim j As Integer
        ' Cancel saves nothing and reopens the settings form chosen by the button caption and
        ' gintFileflg.
        If closetype = 2 Then
            If comSenPrn2(0).Text <> "HTMLへ" Then
                If gintFileflg = 0 Then
                    fmdcPrnSettei.Show()
                Else
                    fmdcPrnSettei1.Show()
                End If
            Else
                fmdcPrnSettei2.Show()
            End If
        Else
            ' Ticked lessons are renumbered 1..n in index order, replacing any earlier order, and
            ' gintPrnTjunMax becomes n.
            For j = 1 To gintLesson
                If chkSenPrn2(j).CheckState = 1 Then
                    gintPrnOptLesson(j).FLG = 1
                    i = i + 1
                    gintPrnOptLesson(j).iJUN = i
                    gintPrnTjunMax = i
                Else
                    gintPrnOptLesson(j).FLG = 0
                End If
            Next
            gintPrnOptLesson(0).FLG = ChkSjyugyo.CheckState
            For i = 1 To gintLesson
                Lesson(i).intPRTJun = gintPrnOptLesson(i).iJUN
            Next
            ' Entry j receives a Clones copy of the lesson with order j plus that lesson's index,
            ' and slot 0's iNum holds the count. If boxes 2 and 5 are ticked, WK(1).iNum is 2,
            ' WK(2).iNum is 5 and WK(0).iNum is 2.
            ReDim WKintPrnOptLesson(gintLesson + 1)
            For j = 1 To gintLesson
                If j <= gintPrnTjunMax Then
                    For i = 1 To gintLesson
                        If gintPrnOptLesson(i).iJUN = j Then
                            WKintPrnOptLesson(j) = gintPrnOptLesson(i).Clones
                            WKintPrnOptLesson(j).iNum = i
                            Exit For
                        End If
                    Next
                Else
                    WKintPrnOptLesson(j).FLG = 0
                    WKintPrnOptLesson(j).iNum = 0
                End If
            Next
            WKintPrnOptLesson(0).iNum = gintPrnTjunMax

            Me.Visible = False
            ' Apply shows the settings form, lets DoEvents display it, then calls its paint or
            ' Activated routine directly to refresh it with the new selection.
            If closetype = 1 Then
                CDLinsatu()
            Else
                If comSenPrn2(0).Text <> "HTMLへ" Then
                    If gintFileflg = 0 Then
                        fmdcPrnSettei.Show()
                        Application.DoEvents()
                        fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei.PicPreview)
                    Else
                        fmdcPrnSettei1.Show()
                        Application.DoEvents()
                        fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())
                    End If
                Else
                    fmdcPrnSettei2.Show()
                End If
            End If
        End If
    End Sub

    Private Sub fmdcPrnFrm6_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, including the designer checkbox placed in slot 0.
        Array.ForEach(Me.chkSenPrn2, Sub(cbox) cbox.Dispose())
    End Sub
End Class
