''' <summary>
''' Lets the user choose which of twelve months to print and a result font size, then prints when
''' the form closes. Load builds and lays out twelve month check boxes, restores their earlier
''' states from gintPrnOptTeach, and uses the width check from prnKeisaN to enable only the font
''' options that fit. The button handler either closes with a print or quit flag in closetype, or
''' checks or clears every box at once. FormClosing saves the choices to gintPrnOptTeach and
''' gintCOUNT, then either returns to PrintTargetSelectForm or shows the print dialog and prints,
''' and FormClosed disposes the boxes.
''' </summary>
Friend Class MonthPrintForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 means the close should print; 0, the default, returns to target selection, so closing with
    ''' the window's close button also goes there.
    ''' </summary>
    Dim closetype As Short
    ''' <summary>
    ''' Result of prnKeisaN from Load; 0 means the output is too wide for the page at the set font
    ''' size.
    ''' </summary>
    Dim calRes As Short
    Public MonthChecks() As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Visual Basic 6.0 Form と互換性を維持するため、この呼び出しが必要です。
        InitializeComponent()
        Me.MdiParent = fmdiNenkan
        fmdiNenkan.Show()
    End Sub

    Private Sub comSen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintButton.Click, QuitButton.Click, SelectAllButton.Click, ClearAllButton.Click
        ' The Tag picks the action: 0 print, 1 quit, 2 select all, 3 clear all; it is converted
        ' implicitly to Short.
        Dim Index As Short = eventSender.Tag
        Dim i As Short
        Dim ii As Short
        Select Case Index
            Case 0
                '印刷ボタン
                ii = 0
                ' ii becomes 1 if at least one month is checked.
                For i = 1 To 12
                    If MonthChecks(i).CheckState = System.Windows.Forms.CheckState.Checked Then ii = 1
                Next i
                If ii = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                    Exit Sub
                ElseIf gintPrnBANGO = 4 And calRes = 0 Then
                    Exit Sub
                ElseIf gintPrnBANGO = 7 And calRes = 0 Then
                    Exit Sub
                Else
                    ' closetype must be set before Close so that FormClosing takes the print path.
                    closetype = 1
                    Me.Close()
                End If
            Case 1
                closetype = 0
                Me.Close()
            Case 2
                '全選択
                For i = 1 To 12
                    MonthChecks(i).CheckState = System.Windows.Forms.CheckState.Checked
                    ' The shared array is kept in step with the boxes.
                    gintPrnOptTeach(i) = 1
                Next i
            Case 3
                '全解除
                For i = 1 To 12
                    MonthChecks(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    gintPrnOptTeach(i) = 0
                Next i
        End Select
    End Sub

    Private Sub MonthPrintForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        ' Preserve keeps the selections from an earlier opening; the bound 12 gives indexes 0 to
        ' 12, and only 1 to 12 are used.
        ReDim Preserve gintPrnOptTeach(12)
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        'チェックボックスを動的に生成
        Call CheckBoxARM(MonthChecks, 12)
        ' Index 0 holds the designer's template box, so indexes 1 to 12 match the months.
        MonthChecks(0) = TemplateCheckBox
        Me.Text = gstrPrnCapName
        Me.Width = CInt(431.2 / GSngSysFntHRatio)
        Me.Height = CInt(153.33333333333334 / GSngSysFntHRatio)
        For i = 1 To 12
            ' The boxes form 4 rows by 3 columns, filled down each column, and the factor is 1/15.
            ' For example, i=6 gives row (5 Mod 4)+1 = 2, top (2*250+500)/15 ≈ 66.7, and column
            ' Int(5/4)+1 = 2, left (2*1600-1200)/15 ≈ 133.3, both then divided by
            ' GSngSysFntHRatio.
            MonthChecks(i).Top = CInt(0.066666666666666666 * (((i - 1) Mod 4 + 1) * 250 + 500) / GSngSysFntHRatio)
            MonthChecks(i).Left = CInt(0.066666666666666666 * ((Int((i - 1) / 4) + 1) * 1600 - 1200) / GSngSysFntHRatio)
            MonthChecks(i).Text = Trim(gstrNENGETU(i))
            MonthChecks(i).Visible = True
            MonthChecks(i).TabIndex = i
            MonthChecks(i).Height = CInt(15 / GSngSysFntHRatio)
            ' Stored 0 and 1 map to Unchecked and Checked.
            MonthChecks(i).CheckState = gintPrnOptTeach(i)
        Next i
        Call SetMousePtr(gintMOUSE_DEFAULT)
        Me.Controls.AddRange(MonthChecks)
        ' Result 0 disables option 0 and warns. A result n from 1 to 5 enables options 1 to n-1
        ' and disables the rest. Any larger result enables all of them. Option 0 is changed only
        ' in case 0.
        calRes = prnKeisaN(gintRFontSize, (PrinterSetNT.PrnDoc.DefaultPageSettings.Bounds.Width - (gintRPriterYokoyo / 0.127)) * 15)
        Select Case calRes
            Case 0
                _optKekaFontPrn_0.Enabled = False
                MsgBox("指定のサイズでは横が切れてしまいます。「印刷設定」で小さいフォントサイズを指定するか、大きな用紙を指定してください。", MsgBoxStyle.OkOnly, "印刷設定をやり直してください")
            Case 1
                _optKekaFontPrn_1.Enabled = False
                _optKekaFontPrn_2.Enabled = False
                _optKekaFontPrn_3.Enabled = False
                _optKekaFontPrn_4.Enabled = False
                _optKekaFontPrn_5.Enabled = False
            Case 2
                _optKekaFontPrn_1.Enabled = True
                _optKekaFontPrn_2.Enabled = False
                _optKekaFontPrn_3.Enabled = False
                _optKekaFontPrn_4.Enabled = False
                _optKekaFontPrn_5.Enabled = False
            Case 3
                _optKekaFontPrn_1.Enabled = True
                _optKekaFontPrn_2.Enabled = True
                _optKekaFontPrn_3.Enabled = False
                _optKekaFontPrn_4.Enabled = False
                _optKekaFontPrn_5.Enabled = False
            Case 4
                _optKekaFontPrn_1.Enabled = True
                _optKekaFontPrn_2.Enabled = True
                _optKekaFontPrn_3.Enabled = True
                _optKekaFontPrn_4.Enabled = False
                _optKekaFontPrn_5.Enabled = False
            Case 5
                _optKekaFontPrn_1.Enabled = True
                _optKekaFontPrn_2.Enabled = True
                _optKekaFontPrn_3.Enabled = True
                _optKekaFontPrn_4.Enabled = True
                _optKekaFontPrn_5.Enabled = False
            Case Else
                _optKekaFontPrn_1.Enabled = True
                _optKekaFontPrn_2.Enabled = True
                _optKekaFontPrn_3.Enabled = True
                _optKekaFontPrn_4.Enabled = True
                _optKekaFontPrn_5.Enabled = True
        End Select
    End Sub

    Private Sub MonthPrintForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Short
        ' The count is recomputed on every close, quit included.
        gintCOUNT = 0
        For i = 1 To 12
            If MonthChecks(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptTeach(i) = 1
                gintCOUNT = gintCOUNT + 1
            Else
                gintPrnOptTeach(i) = 0
            End If
        Next i
        ' The selections are saved before this branch, so quitting keeps them too.
        If closetype = 0 Then
            PrintTargetSelectForm.Show()
        Else
            'ここから印刷処理に入る
            'まずは文字の大きさを定義
            If _optKekaFontPrn_0.Checked = True Then
                gintPrnMojiNum = 6
            End If
            If _optKekaFontPrn_1.Checked = True Then
                gintPrnMojiNum = 7
            End If
            If _optKekaFontPrn_2.Checked = True Then
                gintPrnMojiNum = 8
            End If
            If _optKekaFontPrn_3.Checked = True Then
                gintPrnMojiNum = 9
            End If
            If _optKekaFontPrn_4.Checked = True Then
                gintPrnMojiNum = 10
            End If
            If _optKekaFontPrn_5.Checked = True Then
                gintPrnMojiNum = 12
            End If

            fmdiNenkan.PrintDialog1.Document = PrinterSetNT.PrnDoc
            ' StandardPrintController prints without the status dialog that a PrintDocument shows
            ' by default.
            Dim std = New System.Drawing.Printing.StandardPrintController
            fmdiNenkan.PrintDialog1.Document.PrintController = std
            Dim res As DialogResult = fmdiNenkan.PrintDialog1.ShowDialog() ' 印刷ダイアログ
            ' Cancelling keeps the form open and resets closetype, so a later close without
            ' pressing Print returns to target selection.
            If res = Windows.Forms.DialogResult.Cancel Then
                closetype = 0
                eventArgs.Cancel = True
            Else
                PrinterSetNT.PrnDoc.Print()
            End If
        End If
    End Sub

    Private Sub MonthPrintForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        'フォームのMonthChecks配列に対して，Disposeメソッドを呼び出します．
        Array.ForEach(Me.MonthChecks, Sub(cbox As CheckBox) cbox.Dispose())
    End Sub
End Class
