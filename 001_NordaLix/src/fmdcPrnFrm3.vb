Imports System.Math
Friend Class fmdcPrnFrm3
	Inherits System.Windows.Forms.Form
	'印刷対象選択
	Private closetype As Integer = CInt(2)
	''' <summary>
	''' Widest usable form width in twips (15 times the pixel width); it is recomputed during Load
	''' and then fixes how many 20-row columns fit on one page.
	''' </summary>
	Private WidthMax As Integer
	Private PageNow As Integer
	Private PageLow As Integer
	Private PageMax As Integer
	''' <summary>
	''' Checkbox count per page, always a multiple of 20 because each column holds 20 rows.
	''' </summary>
	Private PagePer As Integer
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		subHELPOpen("html/05082374.htm")
	End Sub
	
	''' <summary>
	''' The button's Tag picks the action, so every button shares this handler.
	''' </summary>
	Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click, _comSenPrn3_2.Click, _comSenPrn3_3.Click, _comSenPrn3_4.Click, _comSenPrn3_5.Click
		Dim i As Integer
		Dim ii As Integer
		
		With eventSender
			Select Case CInt(.Tag)
				Case 0 '印刷
					'１つも選択されていない場合終了
					For i = 1 To gintSJyugyo
                        If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
							ii = 1
						End If
					Next 
					If ii = 0 Then
						MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。",  , "印刷対象を選択してください")
						Exit Sub
					End If
					' closetype tells FormClosing what to do: 1 saves and prints, 2 discards, 5
					' saves without printing.
					closetype = CInt(1)
					Me.Close()
				Case 1 'キャンセル
					closetype = CInt(2)
					Me.Close()
				Case 2 '全選択
					For i = 1 To gintSJyugyo
						chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
					Next 
				Case 3 '全解除
					For i = 1 To gintSJyugyo
                        chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                    Next 
				Case 4 '頁切り替え
					' Hides the current page's range, then advances, wrapping from the last page
					' back to 1. Example: with PagePer 100 and 250 items, page 3 covers 201 to 300
					' but stops at 250.
					For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
						If i > gintSJyugyo Then
							Exit For
						End If
                        chkSenPrn3(i).Visible = False
                    Next 
					PageNow = PageNow + 1

					If PageMax < PageNow Then
						PageNow = 1
					End If

					For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
						If i > gintSJyugyo Then
							Exit For
						End If
                        chkSenPrn3(i).Visible = True
                    Next i
				Case 5 ' 適用してもどる
                    closetype = 5
                    Me.Close()
			End Select
		End With
	End Sub
	
	Private Sub fmdcPrnFrm3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim CurrentRow As Integer
		
		' Preserve keeps earlier selections while making indices 1 to gintSJyugyo valid.
		ReDim Preserve gintPrnOptSentaku(gintSJyugyo + 1)
		ReDim chkSenPrn3(-1)
		comSenPrn3 = New System.Windows.Forms.Button() {_comSenPrn3_0, _comSenPrn3_1, _comSenPrn3_2, _comSenPrn3_3, _comSenPrn3_4}
		' From here on, a runtime error in Load skips that statement and continues.
		On Error Resume Next
		
		
		closetype = CInt(2)
		Call CheckBoxARM(chkSenPrn3, gintSJyugyo)
		' Slot 0 is the designer checkbox; later rows copy its height and width.
		chkSenPrn3(0) = _chkSenPrn3_0
		' The factor 0.0666… divides by 15 to turn twips into pixels, and is used the same way
		' throughout the layout.
		Me.Width = 0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		WidthMax = 15 * Me.Width
		
        Me.Text = gstrPrnCapName
        comSenPrn3(0).Text = gstrComCapName
        
        If gintSJyugyo > 20 Then
            Me.Width = 0.06666666666666667 * ((Int(gintSJyugyo / 20) + 1) * 1400 + 1668) / GSngSysFntHRatio
            Me.Height = 426.6666666666667 / GSngSysFntHRatio
        Else
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
            Me.Height = 260.0# / GSngSysFntHRatio
        End If
        
		If 15 * Me.Width < 8000 / GSngSysFntHRatio Then
			Me.Width = 533.3333333333334 / GSngSysFntHRatio
			WidthMax = 15 * Me.Width
		End If

        If 15 * Me.Width >= WidthMax Then
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1400) * 1400 + 1668 + 800) / GSngSysFntHRatio
            PageMax = CInt(Int((Int(gintSJyugyo / 20) * 1400 + 1600) / (15 * Me.Width) + 1))
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = 553.3333333333334 / GSngSysFntHRatio
        End If

        WidthMax = 15 * Me.Width

		' Counts the 1400-twip columns that fit beside a 1600-twip margin. Example: WidthMax 8300
		' with ratio 1 gives Int(6700 / 1400) + 1 = 5 columns, so PagePer is 100.
		PageLow = CInt(Int(((WidthMax - 1600) * GSngSysFntHRatio) / 1400.0!) + 1)
		PagePer = PageLow * 20

		' Ceiling of items over PagePer. Example: 250 items at 100 per page gives Int(249 / 100) +
		' 1 = 3 pages.
		PageMax = CInt(Int((gintSJyugyo - 1) / PagePer) + 1)
		PageNow = 1

		' The page-switch button is shown only when there is more than one page.
		If PageMax > 1 Then
			comSenPrn3(4).Visible = True
			comSenPrn3(4).Enabled = True
			comSenPrn3(4).Left = 0.06666666666666667 * (WidthMax - 200 - 15 * comSenPrn3(4).Width)
		Else
			comSenPrn3(4).Visible = False
            comSenPrn3(4).Enabled = False
        End If

        For CurrentRow = 1 To gintSJyugyo
            If gintSColorFlg = 0 Then
                chkSenPrn3(CurrentRow).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(CurrentRow).ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(CurrentRow).lngColor)
            End If
            ' Row within the column is (index mod PagePer) mod 20. Example: item 23 has offset 22,
            ' so it goes in row 2 at (3 × 250 + 500) = 1250 twips, and in column 2 at 2 × 1400 −
            ' 1000 = 1800 twips.
            chkSenPrn3(CurrentRow).Top = 0.06666666666666667 * ((((CurrentRow - 1) Mod PagePer) Mod 20 + 1) * 250 + 500) / GSngSysFntHRatio
            chkSenPrn3(CurrentRow).Left = 0.06666666666666667 * ((Int(((CurrentRow - 1) Mod PagePer) / 20) + 1) * 1400 - 1000) / GSngSysFntHRatio
            chkSenPrn3(CurrentRow).Text = Trim(Sentaku(CurrentRow).strName)
            chkSenPrn3(CurrentRow).Visible = (Int((CurrentRow - 1) / PagePer) + 1 = PageNow)
            chkSenPrn3(CurrentRow).TabIndex = CurrentRow
            chkSenPrn3(CurrentRow).Height = chkSenPrn3(0).Height
            chkSenPrn3(CurrentRow).Width = chkSenPrn3(0).Width - 1
            ' Restores the saved choice: 0 is Unchecked and 1 is Checked.
            chkSenPrn3(CurrentRow).CheckState = gintPrnOptSentaku(CurrentRow)
            ' Long names get a smaller font: 6 or more characters drop 2 points, and 9 or more
            ' drop a further 1.5.
            If Len(Trim(Sentaku(CurrentRow).strName)) >= 6 Then
                chkSenPrn3(CurrentRow).Font = NFontSize(chkSenPrn3(CurrentRow).Font, chkSenPrn3(CurrentRow).Font.SizeInPoints - 2)
                If Len(Trim(Sentaku(CurrentRow).strName)) >= 9 Then
                    chkSenPrn3(CurrentRow).Font = NFontSize(chkSenPrn3(CurrentRow).Font, chkSenPrn3(CurrentRow).Font.SizeInPoints - 1.5)
                End If
            End If
        Next CurrentRow

        'guide
        If MESfmdcPrnFrm3 = 0 Then
            gstrGuideMES(1) = "チェックを付けて対象の選択授業を指定します。「全解除」や「全選択」などまとめての処理も可能です"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfmdcPrnFrm3 = 1
        End If

        ' The boxes are added only after they are fully configured, including the template in slot
        ' 0.
        Me.Controls.AddRange(chkSenPrn3)
    End Sub

    Private Sub fmdcPrnFrm3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim index As Integer

        ' Hidden first so that the settings form appears in its place.
        Me.Visible = False
        ' closetype 2 is the default, so closing from the title bar also discards changes.
        If closetype = 2 Then
            If gintFileflg = 0 Then
                fmdcPrnSettei.Show()
            Else
                fmdcPrnSettei1.Show()
                System.Windows.Forms.Application.DoEvents()
                ' Activated is called directly after DoEvents so that the settings form refreshes
                ' when it is shown again.
                fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs)
            End If
            Exit Sub
        End If

        ' Writes the check states back to the shared array read by the settings forms and the
        ' print routine.
        For index = 1 To gintSJyugyo
            If chkSenPrn3(index).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintPrnOptSentaku(index) = 1
            Else
                gintPrnOptSentaku(index) = 0
            End If
        Next index
        If closetype <> 5 Then
            CDLinsatu()
        End If
        If gintFileflg = 0 Then
            fmdcPrnSettei.Show()
        Else
            fmdcPrnSettei1.Show()
            System.Windows.Forms.Application.DoEvents()
            fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs)
        End If
    End Sub

    Private Sub fmdcPrnFrm3_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every checkbox in the array is disposed, including the designer one in slot 0.
        Array.ForEach(chkSenPrn3, Sub(cbox) cbox.Dispose())
    End Sub

End Class
