' Shows one checkbox per class (indices 1 to ClassCountMax) so the user can pick which classes to
' print. The checkboxes are laid out in columns of 20, and when the form would be wider than the
' main window they are split into pages. Load and VisibleChanged work out the width, the classes
' per page and the page count, and the page button steps through the blocks of checkboxes. The
' choices reach gintPrnOptClass and gintCOUNT in FormClosing. That handler then uses closetype and
' gintPrnBANGO to go back to the target-select form, print through the print dialog, call
' CDLinsatuN, or move on to subject selection.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports PrnO = System.Drawing.Printing

Partial Friend Class fmdcPrnFrm2

    ''' <summary>
    ''' Set to 1 when Print is pressed and 0 for cancel or any other close; FormClosing reads it to
    ''' choose between going back and printing.
    ''' </summary>
    Dim closetype As Short
    ''' <summary>
    ''' A width in twips (pixels times 15), first of the main window and then of this form, used to
    ''' fit columns that are 1500 twips wide.
    ''' </summary>
    Dim WidthMax As Integer 'FormWidthの最大数
    Dim PageNow As Short    'スクロールをする場合に、今何ページにいるのか表示するためのもの
    Dim PageLow As Short    ' 〃　必ず表示保証されるクラスの数

    Dim PageMax As Short    ' 〃　スクロールできる最大のページ数
    ''' <summary>
    ''' Always PageLow times 20, because each column holds 20 checkboxes.
    ''' </summary>
    Dim PagePer As Short    ' 〃　1ページに表示できる最大クラス数
    Dim teaRes As Short
    Public ChkSen() As CheckBox

    Private Sub comSen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSen_3.Click, _comSen_2.Click, _comSen_1.Click, _comSen_0.Click
        Dim cnt As Short, UserCmd As Short

        Select Case CShort(eventSender.Tag)
            Case 0  '印刷
                '印刷対象のクラスが一つでも選ばれているかの確認
                For UserCmd = 1 To ClassCountMax
                    If ChkSen(UserCmd).CheckState = System.Windows.Forms.CheckState.Checked Then cnt = 1
                Next
                If cnt = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                    Exit Sub
                End If
                closetype = 1

                ' Calls the closing handler directly with CloseReason.None so that closetype stays
                ' 1 and the print path runs without the form closing yet.
                Me.OnFormClosing(New System.Windows.Forms.FormClosingEventArgs(CloseReason.None, False))

            Case 1  'キャンセル
                closetype = 0
                Me.Close()

            Case 2 '全選択
                For UserCmd = 1 To ClassCountMax
                    ChkSen(UserCmd).CheckState = System.Windows.Forms.CheckState.Checked
                    ' Updates the shared array at once, although FormClosing rewrites it from the
                    ' checkboxes anyway.
                    gintPrnOptClass(UserCmd) = 1
                Next UserCmd

            Case 3 '選択解除
                For UserCmd = 1 To ClassCountMax
                    ChkSen(UserCmd).CheckState = System.Windows.Forms.CheckState.Unchecked
                    gintPrnOptClass(UserCmd) = 0
                Next UserCmd
        End Select
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click
        Dim index As Short = eventSender.Tag
        Dim cnt As Short
        Dim ST_ As Short
        Dim ED_ As Short


        ' The current page covers indices (PageNow-1)*PagePer+1 to PageNow*PagePer, so page 2 with
        ' PagePer 40 is 41 to 80, and the last page stops at ClassCountMax.
        ST_ = ((PageNow - 1) * PagePer) + 1
        ED_ = (PageNow * PagePer)
        For cnt = ST_ To ED_
            If cnt > ClassCountMax Then Exit For
            ChkSen(cnt).Visible = False
        Next cnt

        PageNow = PageNow + 1
        ' Goes back to the first page after the last one.
        If PageMax < PageNow Then PageNow = 1
        ST_ = ((PageNow - 1) * PagePer) + 1
        ED_ = (PageNow * PagePer)
        For cnt = ST_ To ED_
            If cnt > ClassCountMax Then Exit Sub
            ChkSen(cnt).Visible = True
        Next cnt
    End Sub

    Private Sub fmdcPrnFrm2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        ' Makes the array cover every class index while keeping earlier choices, which are loaded
        ' back into the checkboxes below.
        ReDim Preserve gintPrnOptClass(ClassCountMax + 1)

        Call SetMousePtr(gintMOUSE_HOURGLASS)

        ' From here to the end of Load, any error is skipped and the next statement runs.
        On Error Resume Next
        Call CheckBoxARM(ChkSen, ClassCountMax)

        ChkSen(0) = _chkSen_0 'In Form Designer

        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR

        WidthMax = 15 * fmdiNenkan.Width '(Greater than 16/Cl)

        If (ClassCountMax > 16) Then
            ' One 1500-twip column per 20 classes plus a 1668-twip margin, turned into pixels by
            ' 1/15 and the font ratio; for example, 45 classes at ratio 1 give 3 columns, 6168
            ' twips, 411.2 pixels.
            Me.Width = 0.06666666666666667 * ((Int((ClassCountMax - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio 'See Below for Pitch Condition
            Me.Height = 466.6666666666667 / GSngSysFntHRatio
        Else
            Me.Width = 444.5333333333333 / GSngSysFntHRatio
            Me.Height = 373.3333333333333 / GSngSysFntHRatio
        End If

        If Not (15 * Me.Width < WidthMax) Then
            ' If it is too wide, the form shrinks to the whole columns that fit and moves to the
            ' top left of the screen.
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int((ClassCountMax - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width) + 1) 'Max desired pages
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        WidthMax = 15 * Me.Width
        ' Columns per page from the usable width; for example, 6168 twips at ratio 1 give
        ' Int(4500/1500)+1 = 4 columns, so PagePer is 80.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1 'Multi page mode pitch
        PagePer = PageLow * 20
        ' Recomputed from PagePer, replacing the estimate above; for example, 90 classes with
        ' PagePer 40 give Int(89/40)+1 = 3 pages.
        PageMax = CShort(Int((ClassCountMax - 1) / PagePer) + 1)
        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            ' Places the page button so that its right edge is 280 twips inside the form's width.
            _comSenPrn1_4.Left = 0.06666666666666667 * (WidthMax - 280 - 15 * _comSenPrn1_4.Width) 'See comSenPrn1_4 Click
        Else
            _comSenPrn1_4.Visible = False
        End If

        ' Widens narrow forms to the 6668-twip minimum after the paging figures are already set.
        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = 444.5333333333333 / GSngSysFntHRatio

        For i = 1 To ClassCountMax
            ' Row within the column, with rows 280 twips apart below a 300-twip top; class 1 sits
            ' at 580 twips, about 38.7 pixels at ratio 1.
            ChkSen(i).Top = 0.06666666666666667 * ((((i - 1) Mod PagePer) Mod 20 + 1) * 280 + 300) / GSngSysFntHRatio
            ' Column within the page, with columns 1500 twips apart starting at 500; class 21
            ' starts the second column at 2000 twips.
            ChkSen(i).Left = 0.06666666666666667 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1500 - 1000) / GSngSysFntHRatio
            ChkSen(i).Text = Trim(strCname(i))

            ChkSen(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)

            ChkSen(i).TabIndex = i

            ChkSen(i).AutoSize = False '※Multilineとは干渉する設定
            ChkSen(i).Height = 15 / GSngSysFntHRatio

            ' A stored 0 or 1 becomes Unchecked or Checked.
            ChkSen(i).CheckState = CInt(gintPrnOptClass(i))

        Next i

        Call SetMousePtr(gintMOUSE_DEFAULT)
        Me.Controls.AddRange(ChkSen)
    End Sub

    Private Sub fmdcPrnFrm2_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim cnt As Short
        ' Only the direct call from Print passes CloseReason.None, so any other close counts as a
        ' cancel.
        If eventArgs.CloseReason <> CloseReason.None Then closetype = 0 'Form_Unload(cancel=1)
        gintCOUNT = 0

        ' Every checkbox is copied and the checked ones are counted before any branch runs, so all
        ' paths see the same selection.
        For cnt = 1 To ClassCountMax
            If ChkSen(cnt).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptClass(cnt) = 1
                gintCOUNT = gintCOUNT + 1
            Else
                gintPrnOptClass(cnt) = 0
            End If
        Next

        If closetype = 0 Then
            PrintTargetSelectForm.Show()

        ElseIf gintPrnBANGO < 3 Then

            fmdiNenkan.PrintDialog1.Document = PrinterSetNT.PrnDoc
            fmdiNenkan.PrintDialog1.Document.PrintController = New StandardPrintController
            ' Cancelling the print dialog keeps the form open so the user can change the
            ' selection.
            If fmdiNenkan.PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

                ' キャンセルボタン
                eventArgs.Cancel = True ' フォームを閉じない

            Else
                PrinterSetNT.PrnDoc.Print()
                ' Setting closetype to 0 makes the Close below run this handler again down the
                ' return branch instead of printing a second time.
                closetype = 0
                Me.Close()

            End If

        ElseIf gintPrnBANGO = 3 Then
            ' If CDLinsatuN returns False, the form stays open.
            Dim re As Boolean = CDLinsatuN()
            If re = False Then
                eventArgs.Cancel = True
                Exit Sub
            End If
            Exit Sub
        Else
            ' For other print numbers the form is hidden and subject selection is shown.
            Me.Visible = False
            SubjectSelectionForm.Show()
        End If

    End Sub

    Private Sub fmdcPrnFrm2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every checkbox in the array, ChkSen(0) included.
        Array.ForEach(ChkSen, Sub(cbox) cbox.Dispose())
    End Sub

    Private Sub fmdcPrnFrm2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        ' Runs only when the form becomes visible, and redoes size and paging from the current
        ' globals.
        If Not (Me.Visible) Then Exit Sub

        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR
        If (ClassCountMax > 16) Then
            Me.Width = 0.06666666666666667 * ((Int((ClassCountMax - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio 'See Below for Pitch Condition
            Me.Height = 466.6666666666667 / GSngSysFntHRatio
        Else
            Me.Width = 444.5333333333333 / GSngSysFntHRatio
            Me.Height = 373.3333333333333 / GSngSysFntHRatio
        End If
        WidthMax = 15 * fmdiNenkan.Width '(Greater than 16/Cl)
        If Not (15 * Me.Width < WidthMax) Then
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int((ClassCountMax - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width) + 1) 'Max desired pages
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' Here the minimum width is applied before WidthMax is taken, so the paging below uses the
        ' widened form.
        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = 444.5333333333333 / GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1 'Multi page mode pitch
        PagePer = PageLow * 20
        PageMax = CShort(Int((ClassCountMax - 1) / PagePer) + 1)
        PageNow = 1
        Dim i As Short
        For i = 1 To ClassCountMax
            ' The positions set in Load are kept, and only the visibility is reset to the first
            ' page.
            ChkSen(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
        Next i
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Left = 0.06666666666666667 * (WidthMax - 280 - 15 * _comSenPrn1_4.Width) 'See comSenPrn1_4 Click
        Else
            _comSenPrn1_4.Visible = False
        End If
        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = 444.5333333333333 / GSngSysFntHRatio
    End Sub

End Class
