' Lets the user mark teachers by showing one checkbox per teacher, arranged in columns and split
' into pages, with each box's state copied into Teach(K).optMASK. Load builds and places the boxes
' from gintTeach and the saved font ratio, then sets sFin so the event handlers start to act;
' state changes made during setup are ignored until then. The checkbox handler, the grade and
' subject combos and the bulk buttons all work by changing check states, and FormClosing writes
' every box back into optMASK. The font-ratio options save the new ratio and rerun the layout in
' frmMTeachSEL_Paint.
Option Strict Off
Option Explicit On

Friend Class frmMTeachSEL
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to 1 or 2 by the first two buttons before the form closes.
	''' </summary>
	Private closetype As Integer = 2
	'****************************************************************************
	'概要：先生セレクトフォーム
	'****************************************************************************
	
    Dim WidthMax, PagePer, PageMax, PageLow, PageNow As Integer
    Dim LowPer As Integer
    Dim teaRes As Integer
    Dim intTjunMax As Integer

	''' <summary>
	''' Index 0 is only a template whose font and width the others scale from. Indexes 1..gintTeach
	''' match Teach(1..gintTeach).
	''' </summary>
	Public chkSenPrn3() As CheckBox
	
    ''' <summary>
    ''' Stays False until the end of Load, so handlers fired while Load sets combo indexes and check
    ''' states return at once.
    ''' </summary>
    Dim sFin As Boolean = False
	
    ''' <summary>
    ''' True during bulk check or uncheck, so sfrmPaintALL runs once after the loop and not once per
    ''' box.
    ''' </summary>
    Dim BlockPALL As Boolean = False

    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then Exit Sub
        Dim index As Integer = eventSender.Tag
        ' The template box at index 0 has no teacher, so it is skipped.
        If index = 0 Then Exit Sub
        If chkSenPrn3(index).CheckState = System.Windows.Forms.CheckState.Checked Then
            Teach(index).optMASK = 1
        Else
            Teach(index).optMASK = 0
        End If
        If BlockPALL = False Then sfrmPaintALL()
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        If sFin = False Then Exit Sub
        If Combo1.Enabled = False Then Exit Sub
        Dim K As Integer
        Dim flg As Integer = 2
        ' Indexes 0 and 1 are skipped; item 1 is the prompt entry that Load inserts.
        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
                Case MsgBoxResult.Ok
                    flg = 0
                    For K = 1 To gintTeach
                        ' Case-insensitive substring match of the chosen item against strZoku2.
                        ' Each match is checked through its box, so the checkbox handler sets
                        ' optMASK and repaints for each one.
                        If InStr(1, Teach(K).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn3(K).CheckState = System.Windows.Forms.CheckState.Checked
                            flg = 1
                        End If
                    Next K
                Case MsgBoxResult.Cancel
            End Select
        End If

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If sFin = False Then Exit Sub
        If Combo2.Enabled = False Then Exit Sub
        Dim K As Integer
        Dim flg As Integer = 2
        ' The same steps as Combo1, but the match is against strZoku1.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    flg = 0
                    For K = 1 To gintTeach
                        If InStr(1, Teach(K).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn3(K).CheckState = System.Windows.Forms.CheckState.Checked
                            flg = 1
                        End If
                    Next K
                Case MsgBoxResult.Cancel
            End Select
        End If
        ' flg is 0 only when OK was pressed and nothing matched. Cancel, or a skipped index,
        ' leaves it at 2, so no message is shown.
        If flg = 0 Then
            MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05066bg1.htm")
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_0.Click
        ' The button's Tag chooses the action: 0 and 1 close, 2 checks all, 3 clears all, 4 moves
        ' to the next page.
        Dim Index As Integer = eventSender.Tag
        Dim j As Integer
        Select Case Index
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 2
                BlockPALL = True
                For j = 1 To gintTeach
                    chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Checked
                Next j
                BlockPALL = False
                sfrmPaintALL()
            Case 3
                BlockPALL = True
                For j = 1 To gintTeach
                    chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next j
                BlockPALL = False
                sfrmPaintALL()
            Case 4
                ' Hides the boxes on the current page, then shows the next page, going back to
                ' page 1 after PageMax. Both loops stop at gintTeach, so the last page can be
                ' partly filled.
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintTeach Then Exit For
                    chkSenPrn3(j).Visible = False
                Next j
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintTeach Then Exit For
                    chkSenPrn3(j).Visible = True
                Next j
                Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmMTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim K As Integer
        '----- 高さの設定
        Me.Width = 1 / 15 * (15 * mdi2019.Width - 300)
        intTjunMax = 0
        _comSenPrn1_5.Visible = False

        Call CheckBoxARM(chkSenPrn3, gintTeach)

        '   科目(ｺﾒﾝﾄ)コンボセット

        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        Call sComb1Set(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)

        Select Case gintFontRatioT
            Case 7
                _Option4_7.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 13
                _Option4_13.Checked = True
        End Select

        ' Rows per column shrink as the font grows. Ratio 7 gives 26, ratio 10 gives 20, and ratio
        ' 13 gives 14.
        LowPer = 20 + 2 * (10 - gintFontRatioT)
        ''1行最高20人まで表示可能/16人未満はすべてを表示、控え分を含めて先生が16人を超える場合は表示人数は20人（可変）

        Select Case gintPrnBANGO
            Case 41
                Command1.Left = 360 : _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        ' From here to the end of Load, any run-time error is passed over and execution goes on at
        ' the next line.
        On Error Resume Next
        WidthMax = 15 * mdi2019.Width - 300
        If gintTeach > 16 Then

            ' For more than 16 teachers the width holds Int(gintTeach/LowPer)+1 columns. For
            ' example, 50 teachers at ratio 10 gives 3 columns * 1700 + 700 = 5800. With ratio 7,
            ' True counts as -1, so the column pitch divisor becomes LowPer-1.
            Me.Width = 1 / 15 * ((Int(gintTeach / LowPer) + 1) * (1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700)) / GSngSysFntHRatio

            Me.Height = 440 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
            Me.Height = 1 / 15 * 5600 / GSngSysFntHRatio
        End If

        WidthMax = 15 * mdi2019.Width - 300
        ' Columns per page come from LowPer: 26→18, 20→15, 14→12. This gives PagePer values of
        ' 468, 300 and 168.
        PageLow = Int((LowPer - 10) / 2 + 10)
        PagePer = PageLow * LowPer  ''1行最高26人まで表示可能
        '------ 大幅にこえるときは、1段下げる
        If 15 * Me.Width >= WidthMax Or gintTeach > PagePer Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668)
            ' Ceiling of gintTeach/PagePer. For example, 350 teachers with PagePer 300 gives
            ' Int(349/300)+1 = 2 pages.
            PageMax = Int((gintTeach - 1) / PagePer) + 1

            Me.Top = 0
            Me.Left = 0

        Else
            PageMax = Int((gintTeach - 1) / PagePer) + 1
        End If
        ' Keeps the width at no less than 8300 units (scaled by GSngSysFntHRatio).
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        PageNow = 1

        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            ' Places the next-page button 200 units in from the right edge of the form.
            _comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        For K = 1 To gintTeach

            If gintTColorFlg = 0 Then
                chkSenPrn3(K).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(K).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(K).lngColor)
            End If

            ' Boxes fill each column from top to bottom. Top uses the row ((K-1) Mod PagePer) Mod
            ' LowPer, and Left uses the column Int(((K-1) Mod PagePer)/LowPer). For example, K=45
            ' with LowPer 20 and PagePer 300 is row 4 and column 2, so Top=1750 and Left=4100
            ' before scaling.
            chkSenPrn3(K).Top = 1 / 15 * ((((K - 1) Mod PagePer) Mod LowPer) * 250 / LowPer * 20 + 750) / GSngSysFntHRatio
            chkSenPrn3(K).Left = 1 / 15 * ((Int(((K - 1) Mod PagePer) / LowPer)) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio

            chkSenPrn3(K).Text = Trim(Teach(K).strName)
            ' Only the boxes on PageNow are shown.
            chkSenPrn3(K).Visible = Int((K - 1) / PagePer) = PageNow - 1
            chkSenPrn3(K).TabIndex = K
            chkSenPrn3(K).Font = NFontSize(chkSenPrn3(K).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn3(K).Height = 1 / 15 * (225 * gintFontRatioT / 10) / GSngSysFntHRatio
            ' Because True is -1, ratios other than 10 add 50 units to the width, and ratio 13
            ' adds a further 200.
            chkSenPrn3(K).Width = 1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 200)

            ' Names of 6 or more characters get a tooltip and a font 2 points smaller. Names of 9
            ' or more lose another 1.5 points.
            If Len(Trim(Teach(K).strName)) >= 6 Then
                ToolTip1.SetToolTip(Me.chkSenPrn3(K), Trim(Teach(K).strName))
                chkSenPrn3(K).Font = NFontSize(chkSenPrn3(K).Font, chkSenPrn3(K).Font.SizeInPoints - 2)
                If Len(Trim(Teach(K).strName)) >= 9 Then
                    chkSenPrn3(K).Font = NFontSize(chkSenPrn3(K).Font, chkSenPrn3(K).Font.SizeInPoints - 1.5)
                End If
            End If

            ' optMASK 0 or 1 maps to Unchecked or Checked. The handler is removed before it is
            ' added, so each box keeps a single subscription.
            chkSenPrn3(K).CheckState = Teach(K).optMASK
            RemoveHandler chkSenPrn3(K).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
            AddHandler chkSenPrn3(K).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
        Next K
        ''------ Fix If Textboxがロードされていれば以前の選択者をマスク済みに
        If gintSansyo > 0 Then
            For K = 1 To Sentaku(gintSansyo).intCRLTMAX
                If chkSenPrn3(Sentaku(gintSansyo).CRLT(K).intL).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    chkSenPrn3(Sentaku(gintSansyo).CRLT(K).intL).CheckState = System.Windows.Forms.CheckState.Checked
                End If

            Next K
        End If
        Me.Controls.AddRange(chkSenPrn3)
        ' From here on, the checkbox, combo and option handlers take effect.
        sFin = True
        Me.Enabled = True
        Me.ResumeLayout(False) '2001/01/05
    End Sub
    Private Sub frmMTeachSEL_Paint(ByVal eventSender As System.Object)
        On Error Resume Next

        If gintTeach > 16 Then

            ' Unlike Load, the column count here comes from (gintTeach-1)/LowPer and a fixed
            ' 1668-unit margin, and PageLow comes from the parent width and the font ratio.
            Me.Width = 1 / 15 * ((Int((gintTeach - 1) / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
            Me.Height = 1 / 15 * 5600 / GSngSysFntHRatio
        End If
        WidthMax = 15 * mdi2019.Width - 300
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer  ''1行最高26人まで表示可能
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668)
            PageMax = Int((gintTeach - 1) / PagePer) + 1

            Me.Top = 0
            Me.Left = 0

        Else
            PageMax = Int((gintTeach - 1) / PagePer) + 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio

        WidthMax = 15 * Me.Width
        ' Brings PageNow back to page 1 when a new layout has fewer pages than before.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1

        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If
        ' While the form is hidden, only the form size and the next-page button are updated; the
        ' boxes are left as they are.
        If Me.Visible = False Then Exit Sub

        Dim j As Integer
        For j = 1 To gintTeach

            If gintTColorFlg = 0 Then
                chkSenPrn3(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(j).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(j).lngColor)
            End If

            chkSenPrn3(j).Top = 1 / 15 * ((((j - 1) Mod PagePer) Mod LowPer) * 250 / LowPer * 20 + 750) / GSngSysFntHRatio
            chkSenPrn3(j).Left = 1 / 15 * ((Int(((j - 1) Mod PagePer) / LowPer)) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / GSngSysFntHRatio

            chkSenPrn3(j).Text = Trim(Teach(j).strName)
            chkSenPrn3(j).Visible = Int((j - 1) / PagePer) = PageNow - 1
            chkSenPrn3(j).TabIndex = j
            chkSenPrn3(j).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
            chkSenPrn3(j).Font = NFontSize(chkSenPrn3(j).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn3(j).Height = 1 / 15 * (225 * gintFontRatioT / 10) / GSngSysFntHRatio
            chkSenPrn3(j).Width = 1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 200)
            If Len(Trim(Teach(j).strName)) >= 6 Then
                ToolTip1.SetToolTip(Me.chkSenPrn3(j), Trim(Teach(j).strName))
                chkSenPrn3(j).Font = NFontSize(chkSenPrn3(j).Font, chkSenPrn3(j).Font.SizeInPoints - 2)
                If Len(Trim(Teach(j).strName)) >= 9 Then
                    chkSenPrn3(j).Font = NFontSize(chkSenPrn3(j).Font, chkSenPrn3(j).Font.SizeInPoints - 1.5)
                End If
            End If
        Next j

    End Sub

    Private Sub frmMTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim K As Integer
        Dim typFlg As Integer

        '------- チェック時nextの使えないやつに次（1）をセット

        typFlg = 0
        ' Every box, checked or not, overwrites its teacher's optMASK, whichever button closed the
        ' form.
        For K = 1 To gintTeach
            If chkSenPrn3(K).CheckState = System.Windows.Forms.CheckState.Checked Then
                Teach(K).optMASK = 1
                typFlg = typFlg + 1
            Else
                Teach(K).optMASK = 0
            End If
        Next K

    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_7.CheckedChanged, _Option4_10.CheckedChanged
        If sFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            ' The option's Tag holds the ratio itself (7, 10 or 13), the same values Load matches
            ' against.
            gintFontRatioT = Index
            SaveSetting("nordaLixT", "SIZE", "FontRatioT", gintFontRatioT)

            ' LowPer is recomputed before the layout routine runs, because that routine reads
            ' LowPer but does not set it.
            LowPer = 20 + 2 * (10 - gintFontRatioT)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmMTeachSEL_Paint(Me)
        End If
    End Sub

    Private Sub frmMTeachSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, including the index-0 template.
        Array.ForEach(chkSenPrn3, Sub(cBX) cBX.Dispose())
    End Sub
End Class
