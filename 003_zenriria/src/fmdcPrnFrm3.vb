''' <summary>
''' Lets the user choose which teachers to print, showing one checkbox per teacher in columns of 20
''' and paging them when the columns don't fit across the fmdiNenkan window. Load builds and
''' positions the checkboxes from strTname and the saved flags in gintPrnOptTeach. VisibleChanged
''' redoes the sizing and returns to page one each time the form is shown, and the next-page button
''' cycles through the pages. The print button goes through FormClosing with CloseReason.None so
''' that closetype stays 1. Every FormClosing run copies the check states back to gintPrnOptTeach
''' and gintCOUNT before printing or returning to PrintTargetSelectForm.
''' </summary>
Friend Class fmdcPrnFrm3
	Inherits System.Windows.Forms.Form
	'
	'先生授業数実績
    'パラメータ読込のためアセンブリ変更したので印刷対象を先生にした
	Private closetype As Short
	''' <summary>
	''' Measured in twips. It starts as the parent window's width and is then replaced by this
	''' form's own width.
	''' </summary>
	Private WidthMax As Integer 'ユーザー画面横幅の最大値
	Private PageNow As Short '現在表示中のページ
	''' <summary>
	''' Number of 20-row checkbox columns on one page.
	''' </summary>
	Private PageLow As Short '1ページ当たりの先生欄の数
	Private PageMax As Short '最大ページ数
	''' <summary>
	''' Checkboxes per page, equal to PageLow * 20.
	''' </summary>
	Private PagePer As Short '1ページの先生欄の数
	Private teaRes As Short '先生印刷部分専用変数
	
	Public ChkSen() As System.Windows.Forms.CheckBox
	
	Private Sub comSen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSen_3.Click, _comSen_2.Click, _comSen_1.Click, _comSen_0.Click
		' This local starts at 0 on every click and is set to 1 once any box is found checked.
		Dim teaRes As Short
		
		Select Case CShort(eventSender.Tag)
			Case 0 '印刷クリック
                For i As Short = 1 To gintTMAX
                    If ChkSen(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        teaRes = 1
                    End If
                Next
                If teaRes = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", , "印刷対象を選択してください")
                Else
                    closetype = 1
                    ' OnFormClosing raises the FormClosing handler directly with CloseReason.None,
                    ' so that handler keeps closetype = 1 and takes a print branch.
                    Me.OnFormClosing(New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.None, False))
                End If
			Case 1 'キャンセルｸﾘｯｸ
				closetype = 0
				Me.Close()
			Case 2 '全選択
                For i As Short = 1 To gintTMAX
                    ChkSen(i).CheckState = System.Windows.Forms.CheckState.Checked
                    gintPrnOptTeach(i) = 1
                Next
			Case 3 '全解除
                For i As Short = 1 To gintTMAX
                    ChkSen(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    gintPrnOptTeach(i) = 0
                Next
		End Select
	End Sub
	
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click
        Dim payIndex As Short
        Dim StartIdx, EndIdx As Short

        StartIdx = (PageNow - 1) * PagePer + 1
        EndIdx = PageNow * PagePer
        For payIndex = StartIdx To EndIdx
            If payIndex > gintTMAX Then Exit For
            ChkSen(payIndex).Visible = False
        Next
        PageNow = PageNow + 1
        ' After the last page, paging wraps back to page 1.
        If PageMax < PageNow Then
            PageNow = 1
        End If
        StartIdx = (PageNow - 1) * PagePer + 1
        EndIdx = PageNow * PagePer
        For payIndex = StartIdx To EndIdx
            If payIndex > gintTMAX Then Exit For
            ChkSen(payIndex).Visible = True
        Next
    End Sub
	
	Private Sub fmdcPrnFrm3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' ReDim Preserve keeps flags that are already saved, so earlier selections reappear as
        ' checked.
        ReDim Preserve gintPrnOptTeach(TeacherCount + 1)
        SetMousePtr(gintMOUSE_HOURGLASS)
        ' From here on, any runtime error in Load is skipped and execution continues with the next
        ' line.
        On Error Resume Next
        CntMake.CheckBoxARM(ChkSen, gintTMAX)

        ChkSen(0) = _chkSen_0
        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR
        WidthMax = 15 * fmdiNenkan.Width '15 = 1440/ 96  twips /dot
        If gintTMAX > 16 Then
            'まずユーザー画面で表示可能なサイズを求める
            'それに合わせた横幅にする。
            Me.Width = CInt(1 / 15 * ((Int((gintTMAX - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio) 'fmdcPrnFrmとｶﾞﾝﾄ無関連な為
            Me.Height = CInt(70 * 20 / 3 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
        End If
        If 15 * Me.Width >= WidthMax Then
            '大きめにサイズ変更
            '横幅可変
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int((gintTMAX - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width) + 1)    '15 = 1440/ 96  twips /dot
            Me.Top = 0 '0スタート
            Me.Left = 0
        Else
            '現在の大きさを保持
            PageMax = 1
        End If
        WidthMax = 15 * Me.Width
        ' Columns per page are recovered from the final width. At 411 px and ratio 1,
        ' (6165-1668)/1500 = 2.99 gives Int 2, plus 1 makes 3 columns, so PagePer is 60.
        PageLow = CShort(Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1) '  740/Width
        PagePer = CShort(PageLow * 20)
        PageNow = 1
        ' PageMax is set again from PagePer. For 45 teachers and PagePer 60, Int(44/60)+1 = 1.
        PageMax = CShort(Int((gintTMAX - 1) / PagePer) + 1)

        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            ' The next-page button is right-aligned 280 twips inside the form's right edge.
            _comSenPrn1_4.Left = CInt(1 / 15 * (WidthMax - 280 - 15 * _comSenPrn1_4.Width))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        ' Enforces a minimum width of 6668 twips.
        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
        For i As Short = 1 To gintTMAX
            ' Row = ((i-1) Mod PagePer Mod 20)+1 and column = Int(((i-1) Mod PagePer)/20)+1. For i
            ' = 25 and PagePer 60, that is row 5 (top 1700 twips) and column 2 (left 2000 twips).
            ChkSen(i).Top = CInt(1 / 15 * (((i - 1) Mod PagePer Mod 20 + 1) * 280 + 300) / GSngSysFntHRatio)
            ChkSen(i).Left = CInt(1 / 15 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1500 - 100 * 10) / GSngSysFntHRatio)
            ChkSen(i).Text = Trim(strTname(i))
            ChkSen(i).Visible = (Int(((i - 1) / PagePer)) + 1 = PageNow)
            ChkSen(i).TabIndex = i
            ChkSen(i).Height = CInt(15.0F / GSngSysFntHRatio)
            ' The stored 0/1 flag maps directly onto Unchecked/Checked.
            ChkSen(i).CheckState = gintPrnOptTeach(i)
        Next
        SetMousePtr(gintMOUSE_DEFAULT)
        ' Checkboxes are added to the form only after all of them have been positioned.
        Me.Controls.AddRange(ChkSen)  'add20040611
    End Sub
	
	Private Sub fmdcPrnFrm3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim i As Short
        ' Any close other than the print button's, including Me.Close from Cancel, counts as a
        ' cancel.
        If eventArgs.CloseReason <> System.Windows.Forms.CloseReason.None Then
            closetype = 0
        End If

        gintCOUNT = 0
		For i = 1 To gintTMAX
			If ChkSen(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptTeach(i) = 1
				gintCOUNT = gintCOUNT + 1
			Else
                gintPrnOptTeach(i) = 0
			End If
		Next 
        If closetype = 0 Then
            ' On cancel the user is sent back to the target selection form.
            PrintTargetSelectForm.Show()
            '12:印刷
        ElseIf gintPrnBANGO = 12 Then
            fmdiNenkan.PrintDialog1.Document = PrinterSetNT.PrnDoc
            '印刷プロパティオブジェクト「PrintController」を生成
            fmdiNenkan.PrintDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController
            If fmdiNenkan.PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                ' Cancelling the dialog keeps the form open.
                eventArgs.Cancel = True
                Exit Sub
            End If

            '印刷実行
            PrinterSetNT.PrnDoc.Print()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' After a print starts, the form is hidden and its DialogResult is set to OK.
            Me.Visible = False
        Else
            If CDLinsatuN() = False Then
                ' If CDLinsatuN returns False, the form stays open.
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
	End Sub
	
	Private Sub fmdcPrnFrm3_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' All checkboxes are disposed, including the one at index 0.
		Array.ForEach(ChkSen, Sub(cbox As System.Windows.Forms.CheckBox) cbox.Dispose())
    End Sub
    Private Sub fmdcPrnFrm3_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Hiding the form does not trigger a layout pass. This code runs only when the form
        ' becomes visible.
        If Me.Visible = False Then Exit Sub

        Me.Text = gstrPrnCapName
        _comSen_0.Text = gstrPrnCapSTR
        WidthMax = 15 * fmdiNenkan.Width '15 = 1440/ 96  twips /dot

        If gintTMAX > 16 Then
            'まずユーザー画面で表示可能なサイズを求める
            'それに合わせた横幅にする。
            Me.Width = CInt(1 / 15 * ((Int((gintTMAX - 1) / 20) + 1) * 1500 + 1668) / GSngSysFntHRatio)  'fmdcPrnFrmとｶﾞﾝﾄ無関連な為
            Me.Height = CInt(70 * 20 / 3 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
        End If
        If 15 * Me.Width >= WidthMax Then
            '大きめにサイズ変更
            '横幅可変
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1500) * 1500 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int((gintTMAX - 1) / 20) + 1) * 1500 + 1668) / (15 * Me.Width) + 1)    '15 = 1440/ 96  twips /dot
            Me.Top = 0 '0スタート
            Me.Left = 0
        Else
            '現在の大きさを保持
            PageMax = 1
        End If
        WidthMax = 15 * Me.Width
        PageLow = CShort(Int((WidthMax - 1668) * GSngSysFntHRatio / 1500) + 1) '  740/Width
        PagePer = PageLow * 20
        PageNow = 1
        ' Each showing starts again at page 1. Only visibility is reset here, and the checkbox
        ' positions set in Load are left unchanged.
        PageMax = Int((gintTMAX - 1) / PagePer) + 1
        For i As Short = 1 To gintTMAX
            ChkSen(i).Visible = (Int(((i - 1) / PagePer)) + 1 = PageNow)
        Next
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = CInt(1 / 15 * (WidthMax - 280 - 15 * _comSenPrn1_4.Width))
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        If 15 * Me.Width < 6668 / GSngSysFntHRatio Then Me.Width = CInt(6668 / 15 / GSngSysFntHRatio)
    End Sub
End Class
