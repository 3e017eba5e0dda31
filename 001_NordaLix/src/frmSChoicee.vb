' Shows one checkbox per entry in 定義.Sentaku so the user can tick which selective, joint, split
' and TT lessons to process, laid out in columns of LowPer rows and paged PagePer boxes at a time.
' Load builds and sizes the boxes, and enables or strikes them out from each entry's CRLT records
' and 定義.giSChoiceFLG; frmSChoicee_Paint repeats that layout when the font ratio option changes.
' The two combos and the search button only ever add ticks. On closing, the ticks are copied into
' prin.gintPrnOptSen, with the count kept in element 0. That count is reset to zero whenever
' closetype ends at 2, and SFin keeps the combo and option handlers idle until Load has finished.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSChoicee
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 1 after the OK button (Tag 0), 2 after the cancel button (Tag 1) and by default, so closing
    ''' from the title bar is handled as a cancel in FormClosing.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Control arrays filled by hand in Load; Option4 uses only slots 7, 10 and 13, matching the
    ''' allowed font ratios.
    ''' </summary>
    Public Option4() As System.Windows.Forms.RadioButton
    Public chkSenPrn3() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    Public comSenPrn3() As System.Windows.Forms.Button
    ''' <summary>
    ''' LowPer is rows per column, PageLow columns per page, PagePer = PageLow * LowPer boxes per
    ''' page, PageNow the 1-based current page; WidthMax is the form width in twips (pixels * 15).
    ''' </summary>
    Dim WidthMax, PagePer, PageMax, PageLow, PageNow, LowPer As Integer
    ''' <summary>
    ''' Becomes True in Load before the checkbox loop, so control events raised while Load fills the
    ''' combos and sets the radio button are ignored.
    ''' </summary>
    Dim SFin As Boolean = False
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        If SFin = False Then Exit Sub
        If Combo1.Enabled = False Then Exit Sub
        If Me.Visible = False Then Exit Sub
        ' ki is 2 when no search ran (no message), 0 when the search found nothing, 1 when at
        ' least one entry was ticked.
        Dim ki, j, k As Integer
        ki = 2
        ' Index 0 is blank and index 1 is the placeholder, so lessons start at index 2 and lesson
        ' number = SelectedIndex - 1 (index 3 is lesson 2).
        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の科目を含む選択・合同・展開・ＴＴ授業を追加します", MsgBoxStyle.OkCancel, "科目指定")
                Case MsgBoxResult.Ok
                    ki = 0
                    For j = 1 To 定義.gintSJyugyo
                        For k = 1 To 定義.Sentaku(j).intCRLTMAX
                            ' Exit For leaves only the CRLT loop, so scanning goes on with the
                            ' next entry; boxes are only ticked, never cleared.
                            If 定義.Sentaku(j).CRLT(k).intL = Combo1.SelectedIndex - 1 Then
                                chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Checked
                                ki = 1
                                Exit For
                            End If
                        Next
                    Next

                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        If ki = 0 Then
            MsgBox("指定された科目を含む選択・合同・展開・ＴＴ授業は見つかりませんでした。", MsgBoxStyle.Information, "科目指定")
        End If
    End Sub
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If SFin = False Then Exit Sub
        If Combo2.Enabled = False Then Exit Sub
        If Me.Visible = False Then Exit Sub
        Dim ki, j, k As Integer
        ki = 2
        ' Indices 0 and 1 hold the items placed before the grade list by Load, so only real grade
        ' attributes start a search.
        If Combo2.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを含む選択・合同・展開・ＴＴ授業を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    ki = 0
                    For j = 1 To 定義.gintSJyugyo
                        For k = 1 To 定義.Sentaku(j).intCRLTMAX
                            ' Matches when the strZoku1 of the class referenced by any CRLT record
                            ' equals the chosen item text, both trimmed.
                            If Trim(定義.Class_Renamed(定義.Sentaku(j).CRLT(k).intC).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                                chkSenPrn3(j).CheckState = System.Windows.Forms.CheckState.Checked : ki = 1
                            End If
                        Next
                    Next
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        If ki = 0 Then MsgBox("指定された学年属性のクラスが選択授業の中に見つかりませんでした。", MsgBoxStyle.Information, "学年指定")
    End Sub
    ''' <summary>
    ''' Ticks every non-struck entry whose name contains the typed text.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' 選択授業名を検索し検索文字列が含まれている選択合同展開TT授業を選択します
        Static suji As Boolean
        Const tabN As String = "選択授業名の検索"
        ' The static flag drops a second click made while the InputBox is open or DoEvents is
        ' running.
        If suji = False Then
            suji = True
            Err.Clear()
            ' Errors are skipped for the rest of the handler; suji and Err are still reset at the
            ' end.
            On Error Resume Next
            If 定義.gintSJyugyo > 0 Then
                Dim Stikein As String
                Dim flg As Integer = 0
                Stikein = InputBox("検索する選択授業名を入力してください" & Chr(13) & Chr(13) & _
                "選択授業名に検索文字列が含まれている選択合同展開TT授業を選択します", tabN)
                ' A cancelled InputBox returns an empty string and does nothing; input of only
                ' spaces passes this test but trims to an empty search string, which InStr reports
                ' as found, so every non-struck entry is ticked.
                If Stikein <> "" Then
                    For i As Integer = 1 To 定義.gintSJyugyo
                        If InStr(Trim(定義.Sentaku(i).strName), Trim(Stikein)) <> 0 Then
                            ' Struck-out boxes are the ones Load disabled, so they are neither
                            ' ticked nor counted in flg.
                            If chkSenPrn3(i).Font.Strikeout = False Then
                                'チェックをつけます
                                flg = 1
                                chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked

                            End If
                        End If
                    Next i
                    If flg = 0 Then
                        MsgBox("処理対象の中に[" & Stikein & "]を含む選択合同展開TT授業が見つかりませんでした", MsgBoxStyle.Critical, tabN)
                    End If
                End If
            End If
            suji = False
            Err.Clear()
            Application.DoEvents()
        End If
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_3.Click, _comSenPrn1_2.Click
        ' Tag 2 ticks only enabled boxes; Tag 3 clears every box, disabled ones included.
        Select Case CInt(eventSender.Tag)
            Case 2   '全てを選択
                For i As Integer = 1 To 定義.gintSJyugyo
                    If chkSenPrn3(i).Enabled = True Then
                        chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next i
            Case 3 '全解除
                For i As Integer = 1 To 定義.gintSJyugyo
                    chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
        End Select
    End Sub
    Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_4.Click, _comSenPrn3_1.Click, _comSenPrn3_0.Click
        Dim ii_Renamed As Integer
        Dim st_Renamed, ed As Integer
        ' Tag 0 closes as OK and Tag 1 as cancel, with FormClosing doing the rest; Tag 4 moves to
        ' the next page.
        Select Case CInt(eventSender.Tag)
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
            Case 4
                ' With PagePer 40 and PageNow 2, boxes 41 to 80 are hidden and boxes 81 to 120 are
                ' shown, clipped at gintSJyugyo; past PageMax the page wraps to 1.
                st_Renamed = (PageNow - 1) * PagePer + 1
                ed = PageNow * PagePer
                For ii_Renamed = st_Renamed To ed
                    If ii_Renamed > 定義.gintSJyugyo Then Exit For
                    chkSenPrn3(ii_Renamed).Visible = False
                Next ii_Renamed
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1

                st_Renamed = (PageNow - 1) * PagePer + 1
                ed = PageNow * PagePer
                For ii_Renamed = st_Renamed To ed
                    If ii_Renamed > 定義.gintSJyugyo Then Exit For
                    chkSenPrn3(ii_Renamed).Visible = True
                Next ii_Renamed
        End Select
    End Sub
    Private Sub frmSChoicee_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ReDim Option4(13)
        ' The array is emptied and handed to CntMake.CheckBoxARM with the entry count; the code
        ' below uses slots 1 to gintSJyugyo, and slot 0 is then set to the designer checkbox whose
        ' font, height and width act as the template.
        ReDim chkSenPrn3(-1)
        ReDim comSenPrn1(3)
        ReDim comSenPrn3(4)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(13) = _Option4_13
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn3(0) = _comSenPrn3_0
        comSenPrn3(1) = _comSenPrn3_1
        comSenPrn3(4) = _comSenPrn3_4
        Call CntMake.CheckBoxARM(chkSenPrn3, 定義.gintSJyugyo)
        chkSenPrn3(0) = _chkSenPrn3_0
        On Error Resume Next

        ' Each combo is disabled while filled so its SelectedIndexChanged handler exits early.
        Combo2.Enabled = False
        Call MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Combo1.Enabled = False
        Combo1.Items.Clear()
        Combo1.Items.Insert(0, "")
        For i As Integer = 1 To 定義.gintLesson
            Combo1.Items.Insert(i, Trim(定義.Lesson(i).strName))
        Next
        ' Inserting the placeholder at 1 shifts the lessons from 1..n to 2..n+1, which
        ' Combo1_SelectedIndexChanged relies on.
        Combo1.Items.Insert(1, "科目指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        ' Stored font ratio, default 10; only 7, 10 and 13 have radio buttons, and ticking one
        ' here does not save again because SFin is still False.
        gintFontRatioS = GetSetting("nordaLixT", "SIZE", "FontRatioS", 10)
        If gintFontRatioS = 13 Or gintFontRatioS = 10 Or gintFontRatioS = 7 Then
            Option4(gintFontRatioS).Checked = True
        End If
        ' Rows per column: ratio 10 gives 20, 13 gives 14, 7 gives 26.
        LowPer = 20 + 2 * (10 - gintFontRatioS)

        ' Sizes are worked out in twips and divided by 15 to get pixels, starting from the width
        ' of mdi2019 less 300 twips scaled by GSngSysFntHRatio.
        Me.Width = ((15 * mdi2019.Width) - (300 / 定義.GSngSysFntHRatio)) / 15
        WidthMax = 15 * Me.Width
        If 定義.gintSJyugyo > 20 Then
            Me.Width = ((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 8000 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 480 / GSngSysFntHRatio
            Me.Height = 480 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / (1600)) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio '用紙1枚当たり（1600twip +左右100twip）
            PageMax = Int(((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' The form is never narrower than 8300 twips, scaled.
        If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then Me.Width = 8300 / 15 / GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        ' Columns per page: width less the 1668-twip margin, over 1700 twips per column; with
        ' WidthMax 10168, ratio 1 and font 10 that is 5 columns, so PagePer = 100.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioS)
        PagePer = PageLow * LowPer
        ' Ceiling of entries / PagePer: 230 entries at 100 per page give 3 pages, and no entries
        ' give 0, which hides the next-page button.
        PageMax = Int((gintSJyugyo - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn3(4).Visible = True
            comSenPrn3(4).Enabled = True
            ' Puts the next-page button 200 twips in from the right edge.
            comSenPrn3(4).Left = (WidthMax - 200 - (15 * comSenPrn3(4).Width)) / 15
        Else
            comSenPrn3(4).Visible = False
            comSenPrn3(4).Enabled = False
        End If
        SFin = True
        Dim ii_Renamed, st_Renamed, KaAtive, AtiveCNT, iii As Integer
        For ii_Renamed = 1 To 定義.gintSJyugyo
            prin.prnSColorSet(chkSenPrn3(ii_Renamed), ii_Renamed)
            ' Row = ((i-1) Mod PagePer) Mod LowPer, spaced 280*20/LowPer twips so a column has the
            ' same height at any font; with LowPer 20 and PagePer 100, entry 23 sits at 1960
            ' twips.
            chkSenPrn3(ii_Renamed).Top = ((((ii_Renamed - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1400) / 15 / GSngSysFntHRatio
            ' VB True is -1, so at ratio 7 the divisor is LowPer - 1 and the columns come out
            ' slightly wider.
            chkSenPrn3(ii_Renamed).Left = (Int(((ii_Renamed - 1) Mod PagePer) / LowPer) * 1700 / ((LowPer) + (gintFontRatioS = 7)) * 20 + 700) / 15 / GSngSysFntHRatio
            ' The label holds at most 12 characters; the tooltip carries the full name.
            chkSenPrn3(ii_Renamed).Text = Trim(VB.Left(定義.Sentaku(ii_Renamed).strName, 12))
            ToolTip1.SetToolTip(chkSenPrn3(ii_Renamed), Trim(定義.Sentaku(ii_Renamed).strName))
            chkSenPrn3(ii_Renamed).Visible = (Int((ii_Renamed - 1) / PagePer) + 1 = PageNow)
            chkSenPrn3(ii_Renamed).TabIndex = ii_Renamed
            chkSenPrn3(ii_Renamed).Height = 15 * gintFontRatioS / 10
            chkSenPrn3(ii_Renamed).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkSenPrn3(ii_Renamed).Font = FandS.NFontSize(chkSenPrn3(ii_Renamed).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10)
            chkSenPrn3(ii_Renamed).Height = (15 * chkSenPrn3(0).Height * gintFontRatioS / 10) / 15
            ' Template width scaled by the ratio; since True is -1, 50 twips are added when the
            ' ratio is not 10 and 280 more when it is 13.
            chkSenPrn3(ii_Renamed).Width = (15 * chkSenPrn3(0).Width * gintFontRatioS / 10 - (gintFontRatioS <> 10) * 50 - (gintFontRatioS = 13) * 28 * 10) / 15
            ' KaAtive ends at 1 (usable), 0 (ruled out by the mode-5 or mode-6 slot test) or -1 (a
            ' record is incomplete).
            KaAtive = 0
            For st_Renamed = 1 To 定義.Sentaku(ii_Renamed).intCRLTMAX
                ' Records whose intL exceeds the lesson count are skipped; a record lacking class,
                ' lesson, room or teacher (unless the matching gSPFlg is 5) sets -1 and stops the
                ' scan.
                If 定義.Sentaku(ii_Renamed).CRLT(st_Renamed).intL <= 定義.gintLesson Then
                    If 定義.Sentaku(ii_Renamed).CRLT(st_Renamed).intC > 0 And (定義.Sentaku(ii_Renamed).CRLT(st_Renamed).intR > 0 Or 定義.gSPFlg2 = 5) And 定義.Sentaku(ii_Renamed).CRLT(st_Renamed).intL > 0 And (定義.Sentaku(ii_Renamed).CRLT(st_Renamed).intT > 0 Or 定義.gSPFlg = 5) Then
                        KaAtive = 1 : AtiveCNT = 0
                        chkSenPrn3(ii_Renamed).Enabled = True
                        For iii = 1 To 定義.Sentaku(ii_Renamed).JYU.numMAX
                            ' jFlg is turned into a string and slot iii counts when it holds "○"
                            ' and JYU.intDnum(iii) is 0; mode 6 clears KaAtive on the first such
                            ' slot, mode 5 clears it only when every slot counts (False converts
                            ' to 0).
                            If 定義.giSChoiceFLG = 6 And 定義.Sentaku(ii_Renamed).JYU.intDnum(iii) = 0 And Mid(New String(定義.Sentaku(ii_Renamed).CRLT(st_Renamed).jFlg), iii, 1) = "○" Then
                                KaAtive = 0 : Exit For
                            ElseIf 定義.giSChoiceFLG = 5 And 定義.Sentaku(ii_Renamed).JYU.intDnum(iii) = 0 And Mid(New String(定義.Sentaku(ii_Renamed).CRLT(st_Renamed).jFlg), iii, 1) = "○" Then
                                AtiveCNT = AtiveCNT + 1
                            End If
                        Next
                        If 定義.giSChoiceFLG = 5 And AtiveCNT = 定義.Sentaku(ii_Renamed).JYU.numMAX Then
                            KaAtive = False
                        End If
                    Else
                        KaAtive = -1
                        chkSenPrn3(ii_Renamed).Enabled = False
                        Exit For
                    End If
                End If
            Next
            ' Mode 6 strikes and disables usable entries, mode 5 strikes and disables the others,
            ' and in every other mode an entry ends enabled with a plain font, even one set to -1
            ' above.
            If KaAtive = 1 Then
                If 定義.giSChoiceFLG = 6 Then
                    chkSenPrn3(ii_Renamed).Font = FandS.CFontStrike(chkSenPrn3(ii_Renamed).Font, True)
                    chkSenPrn3(ii_Renamed).Enabled = False
                Else
                    chkSenPrn3(ii_Renamed).Font = FandS.CFontStrike(chkSenPrn3(ii_Renamed).Font, False)
                    chkSenPrn3(ii_Renamed).Enabled = True
                End If
            Else
                '表示変更   2016.10.09
                If 定義.giSChoiceFLG = 5 Then
                    chkSenPrn3(ii_Renamed).Font = FandS.CFontStrike(chkSenPrn3(ii_Renamed).Font, True)
                    chkSenPrn3(ii_Renamed).Enabled = False
                Else
                    chkSenPrn3(ii_Renamed).Font = FandS.CFontStrike(chkSenPrn3(ii_Renamed).Font, False)
                    chkSenPrn3(ii_Renamed).Enabled = True
                End If
            End If
            ' Names longer than 6 characters lose 2 points, longer than 9 another 1.5.
            If Len(Trim(chkSenPrn3(ii_Renamed).Text)) > 6 Then
                chkSenPrn3(ii_Renamed).Font = FandS.NFontSize(chkSenPrn3(ii_Renamed).Font, chkSenPrn3(ii_Renamed).Font.SizeInPoints - 2)
                If Len(Trim(chkSenPrn3(ii_Renamed).Text)) > 9 Then
                    chkSenPrn3(ii_Renamed).Font = FandS.NFontSize(chkSenPrn3(ii_Renamed).Font, chkSenPrn3(ii_Renamed).Font.SizeInPoints - 1.5)
                End If
            End If
        Next
        ' Adds the whole array, slot 0 included, to the form.
        Me.Controls.AddRange(chkSenPrn3)
    End Sub
    ''' <summary>
    ''' Repeats Load's layout after LowPer has changed, keeping PageNow if it is still in range;
    ''' unlike Load it leaves ticks and tooltips alone, so ticks survive a font change.
    ''' </summary>
    Private Sub frmSChoicee_Paint(ByVal eventSender As System.Object)
        Me.SuspendLayout()
        Me.Width = ((15 * mdi2019.Width) - (300 / 定義.GSngSysFntHRatio)) / 15
        WidthMax = 15 * Me.Width
        If 定義.gintSJyugyo > 16 Then
            Me.Width = ((Int(定義.gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / 定義.GSngSysFntHRatio
            Me.Height = 8000 / 15 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 480 / 定義.GSngSysFntHRatio
            Me.Height = 480 / 定義.GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / (1600)) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < (8300 / 定義.GSngSysFntHRatio) Then Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700 * 10 / 定義.gintFontRatioS)
        PagePer = PageLow * LowPer
        PageMax = Int((定義.gintSJyugyo - 1) / PagePer) + 1
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            comSenPrn3(4).Visible = True
            comSenPrn3(4).Enabled = True
            comSenPrn3(4).Left = (WidthMax - 200 - (15 * comSenPrn3(4).Width)) / 15
        Else
            comSenPrn3(4).Visible = False
            comSenPrn3(4).Enabled = False
        End If
        ' While the form is hidden only the form size and paging are updated.
        If Me.Visible = False Then Me.ResumeLayout(True) : Exit Sub
        Dim ii, st_Renamed, jj, KaAtive, iii As Integer
        For ii = 1 To 定義.gintSJyugyo
            Call prin.prnSColorSet(chkSenPrn3(ii), 定義.Sentaku(ii).intNum)
            chkSenPrn3(ii).Top = ((((ii - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1400) / 15 / 定義.GSngSysFntHRatio
            chkSenPrn3(ii).Left = (Int(((ii - 1) Mod PagePer) / LowPer) * 1700 / ((LowPer) + (定義.gintFontRatioS = 7)) * 20 + 700) / 15 / 定義.GSngSysFntHRatio
            chkSenPrn3(ii).Text = Trim(VB.Left(定義.Sentaku(ii).strName, 12))
            chkSenPrn3(ii).Visible = (Int((ii - 1) / PagePer) + 1 = PageNow)
            chkSenPrn3(ii).TabIndex = ii
            chkSenPrn3(ii).Height = 15 * 定義.gintFontRatioS / 10
            chkSenPrn3(ii).Font = FandS.NFontSize(chkSenPrn3(ii).Font, chkSenPrn3(0).Font.SizeInPoints * 定義.gintFontRatioS / 10)
            chkSenPrn3(ii).Height = (15 * chkSenPrn3(0).Height * 定義.gintFontRatioS / 10) / 15
            chkSenPrn3(ii).Width = (15 * chkSenPrn3(0).Width * 定義.gintFontRatioS / 10 - (定義.gintFontRatioS <> 10) * 50 - (定義.gintFontRatioS = 13) * 28 * 10) / 15
            KaAtive = 0
            For st_Renamed = 1 To 定義.Sentaku(ii).intCRLTMAX
                If 定義.Sentaku(ii).CRLT(st_Renamed).intL <= 定義.gintLesson Then
                    If 定義.Sentaku(ii).CRLT(st_Renamed).intC > 0 And (定義.Sentaku(ii).CRLT(st_Renamed).intR > 0 Or 定義.gSPFlg2 = 5) And 定義.Sentaku(ii).CRLT(st_Renamed).intL > 0 And (定義.Sentaku(ii).CRLT(st_Renamed).intT > 0 Or 定義.gSPFlg = 5) Then
                        KaAtive = 1 : jj = 0
                        chkSenPrn3(ii).Enabled = True
                        For iii = 1 To 定義.Sentaku(ii).JYU.numMAX
                            If 定義.giSChoiceFLG = 6 And 定義.Sentaku(ii).JYU.intDnum(iii) = 0 And Mid(New String(定義.Sentaku(ii).CRLT(st_Renamed).jFlg), iii, 1) = "○" Then
                                KaAtive = 0 : Exit For
                            ElseIf 定義.giSChoiceFLG = 5 And 定義.Sentaku(ii).JYU.intDnum(iii) = 0 And Mid(New String(定義.Sentaku(ii).CRLT(st_Renamed).jFlg), iii, 1) = "○" Then
                                jj = jj + 1
                            End If
                        Next
                        If 定義.giSChoiceFLG = 5 And jj = 定義.Sentaku(ii).JYU.numMAX Then
                            KaAtive = 0
                        End If
                    Else
                        KaAtive = -1
                        chkSenPrn3(ii).Enabled = False
                        Exit For
                    End If
                End If
            Next
            If KaAtive = 1 Then
                If 定義.giSChoiceFLG = 6 Then
                    chkSenPrn3(ii).Font = FandS.CFontStrike(chkSenPrn3(ii).Font, True)
                    chkSenPrn3(ii).Enabled = False
                Else
                    chkSenPrn3(ii).Font = FandS.CFontStrike(chkSenPrn3(ii).Font, False)
                    chkSenPrn3(ii).Enabled = True
                End If
            Else
                If 定義.giSChoiceFLG = 5 Then
                    chkSenPrn3(ii).Font = FandS.CFontStrike(chkSenPrn3(ii).Font, True)
                    chkSenPrn3(ii).Enabled = False
                Else
                    chkSenPrn3(ii).Font = FandS.CFontStrike(chkSenPrn3(ii).Font, False)
                    chkSenPrn3(ii).Enabled = True
                End If
            End If
            If Len(Trim(chkSenPrn3(ii).Text)) > 6 Then
                chkSenPrn3(ii).Font = FandS.NFontSize(chkSenPrn3(ii).Font, chkSenPrn3(ii).Font.SizeInPoints - 2)
                If Len(Trim(chkSenPrn3(ii).Text)) > 9 Then chkSenPrn3(ii).Font = FandS.NFontSize(chkSenPrn3(ii).Font, chkSenPrn3(ii).Font.SizeInPoints - 1.5)
            End If
        Next
        Me.ResumeLayout(True)
    End Sub
    Private Sub frmSChoicee_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim mi As Integer
        ' Element 0 holds the count of ticked entries; elements 1..n hold a 1 or 0 flag for each
        ' entry.
        prin.gintPrnOptSen(0).iNum = 0
        For mi = 1 To 定義.gintSJyugyo
            If chkSenPrn3(mi).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintPrnOptSen(mi).FLG = 1
                prin.gintPrnOptSen(0).iNum = prin.gintPrnOptSen(0).iNum + 1
            Else
                prin.gintPrnOptSen(mi).FLG = 0
            End If
        Next mi
        ' Only an OK close asks for confirmation, and each branch below sets closetype to 2, so a
        ' later close without OK again counts as a cancel.
        If closetype <> 2 Then
            If prin.gintPrnOptSen(0).iNum = 0 Then
                If MsgBoxResult.Cancel = MsgBox("選択合同展開ＴＴ授業が選択されていません。指定し直すときはＯＫをクリックしてください。", MsgBoxStyle.OkCancel, "確認") Then
                    closetype = 2
                Else
                    ' With nothing ticked, OK keeps the form open for another choice, while Cancel
                    ' closes it as cancelled.
                    eventArgs.Cancel = True
                    closetype = 2
                End If
            ElseIf MsgBoxResult.Cancel = MsgBox("指定の選択合同展開ＴＴ授業を処理します", MsgBoxStyle.OkCancel, "確認") Then
                closetype = 2
            End If
        End If
        If closetype = 2 Then
            ' Callers see a zero count on cancel, though the per-entry FLG values stay as copied.
            prin.gintPrnOptSen(0).iNum = 0
        Else

        End If
    End Sub
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        If SFin = False Then Exit Sub
        ' CheckedChanged fires for both the button turned off and the one turned on; only the one
        ' turned on acts, and its Tag is the ratio 7, 10 or 13.
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            定義.gintFontRatioS = Index
            ' Saved under the same key Load reads, so the ratio carries over to the next opening.
            SaveSetting("nordaLixT", "SIZE", "FontRatioS", 定義.gintFontRatioS)
            LowPer = 20 + 2 * (10 - 定義.gintFontRatioS)
            PageMax = Int(((Int(定義.gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmSChoicee_Paint(Me)
        End If
    End Sub

    Private Sub frmSChoicee_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every box in the array, including the designer template in slot 0.
        Array.ForEach(Me.chkSenPrn3, Sub(cbox As CheckBox) cbox.Dispose())
    End Sub
End Class
