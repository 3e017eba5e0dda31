' Lists every entry of Sentaku(1..gintSJyugyo) as a paged grid of checkboxes and, when the delete
' button closes the form and the user confirms, removes the ticked entries from Sentaku. Load
' sizes the form from the parent window and the saved font ratio, then lays out the boxes. The
' page button and the font-size radio buttons re-run the same layout through frmSDelete_Paint,
' which shares the paging fields with Load. FormClosing copies each tick into
' prin.gintPrnOptSen(i).FLG. Unless closetype is 2, it then compacts the unticked entries through
' PwkSENTAKU back into Sentaku and lowers gintSJyugyo.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSDelete
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by the delete button and to 2 by cancel. It starts at 2, so closing from the title
    ''' bar leaves the data unchanged.
    ''' </summary>
    Dim closetype As Integer = 2 '0:選択V →貼付クラボタン  1:ｷｬﾝｾﾙ  2:閉じると同じ

    ''' <summary>
    ''' LowPer is rows per column and PageLow is columns per page. PagePer is boxes per page,
    ''' PageNow is the 1-based page shown, and WidthMax is the form width times 15.
    ''' </summary>
    Private WidthMax, PagePer, PageMax, PageLow, PageNow, LowPer As Integer
    ''' <summary>
    ''' Element 0 is a template whose size and font drive the others. Elements 1..gintSJyugyo match
    ''' Sentaku(1..gintSJyugyo).
    ''' </summary>
    Private chkSenPrn3() As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Stays False until Load ends, so the CheckedChanged fired when Load ticks a radio button does
    ''' not re-run the layout early.
    ''' </summary>
    Private sFin As Boolean = False

    Private searchRunning As Boolean

    ''' <summary>
    ''' Ticks every box whose trimmed name contains the trimmed input, for example "数学" ticks both
    ''' "数学A" and "数学B". It never unticks a box, and an empty input does nothing.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim intX As Integer
        Dim intC As Integer
        Dim strS As String

        ' searchRunning blocks a second search from starting while one is still running; the error path
        ' clears it too.
        If searchRunning Then Exit Sub
        searchRunning = True

        ' The handler only resets searchRunning, so a failed search still lets later searches run.
        On Error GoTo ERR_RepC
        Err.Clear()

        If gintSJyugyo > 0 Then
            intC = 0
            strS = InputBox("検索する選択授業名を入力してください" & vbCr & vbCr & "選択授業名に検索文字列が含まれている選択合同展開TT授業を選択します", "選択授業名の検索", "")
            If strS <> "" Then '１文字以上入力されていればキー検索
                For intX = 1 To gintSJyugyo
                    ' InStr returns the match position, and any nonzero position counts as True.
                    If InStr(Trim(Sentaku(intX).strName), Trim(strS)) Then
                        intC = 1 : chkSenPrn3(intX).CheckState = CheckState.Checked
                    End If
                Next intX
                If intC = 0 Then
                    MsgBox("[" & strS & "]を含む選択合同展開TT授業が見つかりませんでした", 16, "選択授業名の検索")
                End If
            End If
        End If

        searchRunning = False

        On Error GoTo 0
        Err.Clear()

        System.Windows.Forms.Application.DoEvents()
        Exit Sub

ERR_RepC:

        searchRunning = False

    End Sub

    ''' <summary>
    ''' Dispatches on the button Tag: 0 deletes, 1 cancels, and 4 shows the next page.
    ''' </summary>
    Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click, _comSenPrn3_4.Click
        Select Case CInt(eventSender.Tag)
            Case 0 '選択授業の削除
                closetype = 1
                Me.Close()
            Case 1 'ｷｬﾝｾﾙ
                closetype = 2 '閉じるときに処理が異なります
                Me.Close()
            Case 4 '表示頁切替

                CntMake.PreCheckBox(Me, chkSenPrn3, gintSJyugyo)

                PageNow = PageNow + 1
                ' Wraps after the last page, so with PageMax 3 the pages go 3 → 4 → 1.
                If PageMax < PageNow Then PageNow = 1
                frmSDelete_Paint(Me)

        End Select
    End Sub

    Private Sub frmSDelete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim intX As Integer

        ' Both arrays grow to gintSJyugyo + 1 and keep their existing entries. The extra
        ' PwkSENTAKU slot gets a fresh tblGOUDO.
        ReDim Preserve prin.gintPrnOptSen(gintSJyugyo + 1)
        ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)
        PwkSENTAKU(gintSJyugyo + 1) = New tblGOUDO(True)

        '------------------------------------------------------------------------------
        Me.SuspendLayout()

        ' Stays in effect for the rest of Load, so a failing step is skipped instead of aborting
        ' the load.
        On Error Resume Next
        ' The default is 10. Only the values 7, 10 and 13 tick a radio button.
        gintFontRatioS = GetSetting("nordaLixT", "SIZE", "FontRatioS", 10)
        Select Case gintFontRatioS
            Case 7
                _Option4_7.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 13
                _Option4_13.Checked = True
        End Select
        ' Gives 26 rows per column at ratio 7, 20 at ratio 10 and 14 at ratio 13.
        LowPer = 20 + 2 * (10 - gintFontRatioS) '文字サイズ別の１列当たりの表示数
        Me.Width = (0.06666666666666667 * (15 * mdi2019.Width - 300)) '画面上、ぎりぎりの幅に

        WidthMax = 15 * Me.Width '選択フォーム全体の幅を捉える必要があるのです

        ' With more than 16 entries, the width grows by one column per LowPer entries. For
        ' example, 50 entries at LowPer 20 give 3 columns: 3 × 1700 + 1668 = 6768, then / 15 = 451
        ' at ratio 1.
        If gintSJyugyo > 16 Then 'なんとなく出来たので、採用するしかない！
            Me.Width = (0.06666666666666667 * (((Int(gintSJyugyo / LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = (533.3333333333334 / GSngSysFntHRatio)
        Else
            Me.Width = (480 / GSngSysFntHRatio)
            Me.Height = (480 / GSngSysFntHRatio) '280 * 15 / 2 / 3
        End If

        ' When the wanted width fits under the parent-derived limit, everything fits on one page.
        ' Otherwise the width is cut to whole 1600-unit steps and the form moves to the top left.
        If 15 * Me.Width < WidthMax Then GoTo Label_1S01

        Me.Width = (0.06666666666666667 * ((Int((WidthMax - 1668) / 1600)) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio) '調整
        PageMax = Int(((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

        Me.Top = 0 : Me.Left = 0
        GoTo Label_2S01
Label_1S01:
        PageMax = 1
Label_2S01:

        ' Keeps the form from getting narrower than a fixed minimum.
        If (15 * Me.Width) < (8300 / GSngSysFntHRatio) Then Me.Width = (553.3333333333334 / GSngSysFntHRatio) '8300未満にはならない

        WidthMax = 15 * Me.Width '選択フォーム全体の幅を捉える必要があるのです

        ' Counts the columns that fit after the 1668-unit margin. With WidthMax 6768, ratio 1 and
        ' font ratio 10, that is 5100 / 1700 = 3 columns, so PagePer = 60.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioS) '指定文字サイズでの１頁あたりの最小文字数
        PagePer = PageLow * LowPer  '指定文字サイズでの１頁あたりの文字数

        PageNow = 1
        ' With 130 entries and PagePer 60, Int(129 / 60) + 1 gives 3 pages. With zero entries the
        ' result is 0, and the page button is hidden.
        PageMax = (Int((gintSJyugyo - 1) / PagePer)) + 1
        If PageMax > 1 Then
            _comSenPrn3_4.Visible = True
            _comSenPrn3_4.Enabled = True
            ' Places the page button 200 units in from the right edge.
            _comSenPrn3_4.Left = 0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn3_4.Width)
        Else
            _comSenPrn3_4.Visible = False
            _comSenPrn3_4.Enabled = False
        End If
        Dim SelSentakuTmp As Integer
        ' The box whose index equals SelSentaku starts ticked, and every other box starts
        ' unticked.
        SelSentakuTmp = SelSentaku

        CntMake.CheckBoxARM(chkSenPrn3, gintSJyugyo)

        CntMake.PreCheckBox(Me, chkSenPrn3, gintSJyugyo)

        chkSenPrn3(0).Height = 15

        For intX = 1 To gintSJyugyo
            prnSColorSet(chkSenPrn3(intX), intX)
            ' Row = ((i - 1) Mod PagePer) Mod LowPer, at 280 / LowPer × 20 units per row below a
            ' 1400 offset. For i = 25 with LowPer 20, row 4 gives 2520, then / 15 = 168.
            chkSenPrn3(intX).Top = (0.06666666666666667 * ((((((intX - 1) Mod PagePer) Mod LowPer) * 280) / LowPer * 20 + 1400)) / GSngSysFntHRatio)
            ' Column = Int(((i - 1) Mod PagePer) / LowPer). A True comparison is -1 in VB, so at
            ' ratio 7 the divisor becomes LowPer - 1. For i = 25, column 1 gives 1700 + 700 =
            ' 2400.
            chkSenPrn3(intX).Left = (0.06666666666666667 * (Int(((intX - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) / GSngSysFntHRatio) '7で2列、10で4列、 13で6列
            chkSenPrn3(intX).Text = Trim(Strings.Left(Sentaku(intX).strName, 12))
            ToolTip1.SetToolTip(chkSenPrn3(intX), Trim(Sentaku(intX).strName))
            ' Only the boxes on the current page are shown.
            chkSenPrn3(intX).Visible = (Int((intX - 1) / PagePer)) + 1 = PageNow

            chkSenPrn3(intX).TabIndex = intX
            chkSenPrn3(intX).Height = (0.06666666666666667 * (280 * gintFontRatioS / 10) / GSngSysFntHRatio)
            chkSenPrn3(intX).Font = CFontSize(chkSenPrn3(intX).Font, chkSenPrn3(0).Font.SizeInPoints * gintFontRatioS / 10) '
            ' Subtracting a True (-1) condition adds its amount. Ratio 7 adds 50, and ratio 13
            ' adds 50 + 280.
            chkSenPrn3(intX).Width = (0.06666666666666667 * ((15 * chkSenPrn3(0).Width * gintFontRatioS / 10) - ((gintFontRatioS <> 10) * 50) - ((gintFontRatioS = 13) * 280)) / GSngSysFntHRatio)
            If intX = SelSentakuTmp Then
                chkSenPrn3(intX).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkSenPrn3(intX).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' Names longer than 6 characters lose 2 points of font size, and names longer than 9
            ' lose a further 1.5.
            If Len(Trim(Sentaku(intX).strName)) > 6 Then
                chkSenPrn3(intX).Font = New System.Drawing.Font(chkSenPrn3(intX).Font.FontFamily, chkSenPrn3(intX).Font.SizeInPoints - 2)
                If Len(Trim(Sentaku(intX).strName)) > 9 Then
                    chkSenPrn3(intX).Font = New System.Drawing.Font(chkSenPrn3(intX).Font.FontFamily, chkSenPrn3(intX).Font.SizeInPoints - 1.5)
                End If
            End If

            chkSenPrn3(intX).Enabled = True

            ' Every entry starts flagged. FormClosing overwrites each flag from its box.
            prin.gintPrnOptSen(intX).FLG = 1
        Next intX

        Me.Controls.AddRange(chkSenPrn3)
        Me.ResumeLayout(False)
        sFin = True
    End Sub
    ''' <summary>
    ''' Called by the page button and the font option, not by the Paint event. It repeats Load's
    ''' sizing but starts from the parent width minus Left. Unlike Load, it keeps PageNow within
    ''' range and leaves the ticks alone. It sizes the font from a fixed 9-point base and colours
    ''' each box by Sentaku(i).intNum.
    ''' </summary>
    Private Sub frmSDelete_Paint(ByVal eventSender As Object)
        Dim intY As Integer

        Me.Width = mdi2019.Width - (Me.Left) '大きくなりすぎないように

        If 15 * Me.Width > (15 * mdi2019.Width) Then Me.Width = (0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        '---

        WidthMax = 15 * Me.Width '選択フォーム全体の幅を捉える必要があるのです

        If gintSJyugyo > 16 Then 'なんとなく出来たので、採用するしかない！
            Me.Width = (0.06666666666666667 * (((Int(gintSJyugyo / LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = (533.3333333333334 / GSngSysFntHRatio)
        Else
            Me.Width = (480 / GSngSysFntHRatio)
            Me.Height = (480 / GSngSysFntHRatio) '280 * 15 / 2 / 3
        End If

        If 15 * Me.Width < WidthMax Then GoTo Label_S01C

        Me.Width = (0.06666666666666667 * ((Int((WidthMax - 1668) / 1600)) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio) '調整
        PageMax = Int(((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

        Me.Top = 0 : Me.Left = 0
        GoTo Label_S02C
Label_S01C:
        PageMax = 1
Label_S02C:

        If (15 * Me.Width) < (8300 / GSngSysFntHRatio) Then Me.Width = (553.3333333333334 / GSngSysFntHRatio) '8300未満にはならない

        WidthMax = 15 * Me.Width '選択フォーム全体の幅を捉える必要があるのです

        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioS) '指定文字サイズでの１頁あたりの最小文字数
        PagePer = PageLow * LowPer  '指定文字サイズでの１頁あたりの文字数

        PageMax = (Int((gintSJyugyo - 1) / PagePer)) + 1
        ' The page count can shrink after a font change, so an out-of-range page resets to 1.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            _comSenPrn3_4.Visible = True
            _comSenPrn3_4.Enabled = True
            _comSenPrn3_4.Left = 0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn3_4.Width)
        Else
            _comSenPrn3_4.Visible = False
            _comSenPrn3_4.Enabled = False
        End If

        ' While hidden, only the sizing and paging values are updated, and the boxes are not
        ' repositioned.
        If Not Me.Visible Then Exit Sub
        '------------------------------------------------------------------------------
        Me.SuspendLayout()

        CntMake.PreCheckBox(Me, chkSenPrn3, gintSJyugyo)

        For intY = 1 To gintSJyugyo
            prnSColorSet(chkSenPrn3(intY), Sentaku(intY).intNum)
            chkSenPrn3(intY).Top = (0.06666666666666667 * ((((((intY - 1) Mod PagePer) Mod LowPer) * 280) / LowPer * 20 + 1400)) / GSngSysFntHRatio)
            chkSenPrn3(intY).Left = (0.06666666666666667 * (Int(((intY - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioS = 7)) * 20 + 700) / GSngSysFntHRatio) '7で2列、10で4列、 13で6列
            chkSenPrn3(intY).Text = Trim(Strings.Left(Sentaku(intY).strName, 12))
            chkSenPrn3(intY).Visible = (Int((intY - 1) / PagePer)) + 1 = PageNow

            chkSenPrn3(intY).TabIndex = intY
            chkSenPrn3(intY).Height = (0.06666666666666667 * (280 * gintFontRatioS / 10) / GSngSysFntHRatio)
            chkSenPrn3(intY).Font = CFontSize(chkSenPrn3(intY).Font, 9 * gintFontRatioS / 10) '
            chkSenPrn3(intY).Width = (0.06666666666666667 * ((15 * chkSenPrn3(0).Width * gintFontRatioS / 10) - ((gintFontRatioS <> 10) * 50) - ((gintFontRatioS = 13) * 280)) / GSngSysFntHRatio)
            If Len(Trim(Sentaku(intY).strName)) > 6 Then
                chkSenPrn3(intY).Font = New System.Drawing.Font(chkSenPrn3(intY).Font.FontFamily, chkSenPrn3(intY).Font.SizeInPoints - 2)
                If Len(Trim(Sentaku(intY).strName)) > 9 Then chkSenPrn3(intY).Font = New System.Drawing.Font(chkSenPrn3(intY).Font.FontFamily, chkSenPrn3(intY).Font.SizeInPoints - 1.5)
            End If

            prin.gintPrnOptSen(intY).FLG = 1
        Next intY

        Me.Controls.AddRange(chkSenPrn3)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Counts the ticked boxes while copying every state into FLG (1 for ticked, 0 for not). The
    ''' deletion below reads these flags.
    ''' </summary>
    Private Sub frmSDelete_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intX As Integer '選択授業
        Dim AAA As Integer
        Dim intY As Integer
        Dim intC As Integer

        intC = 0 : AAA = 0
        For intY = 1 To gintSJyugyo
            If chkSenPrn3(intY).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintPrnOptSen(intY).FLG = 1
                intC = intC + 1
            Else
                prin.gintPrnOptSen(intY).FLG = 0
            End If
        Next intY
        If closetype <> 2 Then
            If intC = 0 Then
                ' Style 4 shows Yes/No buttons, and 6 means Yes. Yes keeps the form open, while
                ' either answer exits without deleting.
                If MsgBox("選択授業が指定されていません。削除を継続しますか？", 4, "削除確認") = 6 Then eventArgs.Cancel = 1
                Exit Sub
            Else
                ' Style 1 shows OK/Cancel buttons. Cancel switches to closetype 2, so the form
                ' closes without deleting.
                If MsgBoxResult.Cancel = MsgBox("指定の選択合同展開TT授業を削除します", 1, "削除確認") Then closetype = 2 '閉じるときに処理が異なります
            End If
        End If

        If closetype = 2 Then Exit Sub '閉じるときに処理が異なります

        ' These counters and the change flag are updated only on the path that really deletes.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1 '変更ありのフラッグ


        sItteS(0)

        ' Slot 0 is reset here and is copied to Sentaku(0) along with the kept entries.
        AAA = 0 : PwkSENTAKU(0).Initialize()

        ' Packs the unticked entries, in order, into PwkSENTAKU(1..AAA). With 5 entries and boxes
        ' 2 and 4 ticked, entries 1, 3 and 5 become 1, 2 and 3, and gintSJyugyo becomes 3. Sentaku
        ' slots above AAA keep their old contents.
        For intY = 1 To gintSJyugyo
            With prin.gintPrnOptSen(intY)
                If .FLG = 0 Then
                    '─────────────────────────
                    'チェックなしは年組の情報を溜める
                    AAA = AAA + 1
                    PwkSENTAKU(AAA) = tblGoudoClones(Sentaku(intY))
                    '
                    '─────────────────────────
                End If
            End With
        Next intY
        For intX = 0 To AAA
            Sentaku(intX) = tblGoudoClones(PwkSENTAKU(intX))
        Next
        gintSJyugyo = AAA

    End Sub


    '7,10,13ラジオボタンで選択したとき表示数を制御
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        If sFin = False Then Exit Sub
        Dim lngTmp As Integer
        ' CheckedChanged fires for both the button losing its check and the button gaining it.
        ' Only the newly checked one acts.
        If eventSender.Checked Then

            ' The Tag holds 7, 10 or 13. It is saved under the same key that Load reads.
            lngTmp = eventSender.Tag
            gintFontRatioS = lngTmp '7  10  13
            SaveSetting("nordaLixT", "SIZE", "FontRatioS", gintFontRatioS)

            LowPer = 20 + 2 * (10 - gintFontRatioS) '表示数
            PageMax = Int(((Int(gintSJyugyo / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

            frmSDelete_Paint(Me)
        End If
    End Sub

    Private Sub frmSDelete_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, including the template at element 0.
        Array.ForEach(chkSenPrn3, Sub(cbox As CheckBox)
                                      cbox.Dispose()
                                  End Sub)
    End Sub
End Class
