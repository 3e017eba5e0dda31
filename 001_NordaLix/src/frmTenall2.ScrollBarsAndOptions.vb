' Sizes the form's scroll bars and picture areas and stores its per-preset view settings through
' SaveSetting/GetSetting. XYDiffReSize derives the cell sizes Xdiff and Ydiff from the form size
' and the row and column counts, places Pic1, Vbar, Hbar and Pic2 around them, and ends by writing
' everything through SaveREG. The preset buttons (Option2) set sAA, which picks the "SIZE" & sAA
' settings section that SaveREG and every other handler read and write, so sAA must be set before
' any of those calls. The Option1, Option3 and Option4 handlers change the display mode, count or
' font ratio, save it, and re-run frmTenall2_Resize. Each CheckedChanged handler does nothing
' until sFin is set. The KeyPress handlers share one rule: Esc while gintDAME is 1 sets
' gintCHUDAN.
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

#Region "宣言部"
#End Region

    Private Sub XYDiffReSize(ByRef Yoko As Integer, ByVal BSF As Boolean)
        ' Yoko is ByRef, so when BSF forces it from 0 to 1 the caller's variable also becomes 1.
        If BSF = True And Yoko = 0 Then Yoko = 1
        Pic1.Width = Me.Width - 43
        ' Clamps YMAX to the row limit of whichever Option1 mode is checked. A negative or
        ' too-large value is reset to the full limit, not to zero.
        If _Option1_0.Checked Then
            If YMAX > gintTeach Or YMAX < 0 Then YMAX = gintTeach
        ElseIf _Option1_1.Checked Then
            If YMAX > gintClass Or YMAX < 0 Then YMAX = gintClass
        Else
            If YMAX > vRoomNo(0, 0) Or YMAX < 0 Then YMAX = vRoomNo(0, 0)
        End If
        ' When Yoko is 1, the column count is taken from Narabi. When BSF is also set, YMAX is
        ' widened to the whole row limit instead of only being clamped.
        If Yoko = 1 Then
            XMAX = Narabi
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
            If BSF = True Then
                If _Option1_0.Checked Then
                    YMAX = gintTeach
                ElseIf _Option1_1.Checked Then
                    YMAX = gintClass
                Else
                    YMAX = vRoomNo(0, 0)
                End If
            End If
            ' LargeChange equals the number of visible rows, so one page step moves by a full
            ' screen of rows.
            Vbar.LargeChange = YMAX
            If _Option1_0.Checked Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If
        Else
            Vbar.LargeChange = YMAX
            If _Option1_0.Checked Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If
            ' The cell width splits the client width into XMAX + 1 slots. For example, 600 px with
            ' XMAX 11 gives Xdiff 50.
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        End If
        ' Keeps Maximum at 1 or more, so the scroll bar still has a range when the current mode
        ' has no rows.
        If Vbar.Maximum <= 0 Then Vbar.Maximum = 1
        ' The rows below Pic1 are reserved in advance: 2 spare row heights, or 5 when ChkDisp2 is
        ' checked. For example, a 500 px free height with YMAX 8 gives Ydiff 500 / 10 = 50
        ' unchecked, or 500 / 13 ≈ 38 checked.
        If ChkDisp2.Checked = True Then
            Ydiff = (Me.ClientSize.Height - Me.Hbar.Height - 10 - TableLayoutPanel2.Bottom) / (YMAX + 5)
        Else
            Ydiff = (Me.ClientSize.Height - Me.Hbar.Height - 10 - TableLayoutPanel2.Bottom) / (YMAX + 2)
        End If
        ' Pic1 holds YMAX + 1 rows, so with Ydiff 50 and YMAX 8 it is 450 px tall, and both scroll
        ' bars are then placed against its edges.
        Pic1.Height = Ydiff * (YMAX + 1)
        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height
        If YMAX - gintDisp2 * 3 > 0 Then
            NewLargeChange = YMAX - gintDisp2 * 3
        Else
            NewLargeChange = 1
        End If
        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        Hbar.Height = 17
        NewLargeChange = XMAX
        Hbar.Maximum = Hbar.Maximum + NewLargeChange - Hbar.LargeChange
        Hbar.LargeChange = NewLargeChange
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1
        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        Pic2.Height = (Ydiff + Ydiff * 3 * gintDisp2 + 4)
        Pic2.Width = Pic1.Width
        Pic2.Visible = True
        ' In Visual Basic, (iLcnt = 1) is -1 when true, so the divisor is 2 for iLcnt 1 and 1.3 ×
        ' iLcnt otherwise. With Ydiff 40, iLcnt 1 and gintFontRatio 10, P1FS is 40 / 2 × 10 /
        ' 13.33 ≈ 15.
        P1FS = Ydiff / ((0.3 * iLcnt - (iLcnt = 1) * 0.7) + iLcnt) * gintFontRatio / 13.33F
        ' Pulls Vbar.Value back so a full page still fits below Maximum. For example, Maximum 20,
        ' LargeChange 8 and Value 15 gives 13. Ystart then takes this clamped value.
        If Vbar.LargeChange + Vbar.Value > Vbar.Maximum Then
            Vbar.Value = Vbar.Maximum - Vbar.LargeChange + 1
        End If
        Ystart = Vbar.Value
        SaveREG()
    End Sub

    Private Sub frmTenall2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any failure in the steps below is ignored, so closing continues.
        On Error Resume Next
        ' Restores the window before saving, so SaveREG stores the normal size and position rather
        ' than the minimized ones.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
        SaveREG()
        mdi2019.menuITIRAN.Checked = False
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
        TENAOSI.TeDDS.sTC = 0
    End Sub

    ''' <summary>
    ''' Writes the layout under the current preset's section "SIZE" &amp; sAA, where
    ''' Option2_CheckedChanged reads it back. Only the window position goes to the shared "SIZE"
    ''' section. Size and position are stored multiplied by 15, and the reader multiplies by 1/15 to
    ''' restore them.
    ''' </summary>
    Private Sub SaveREG()
        SaveSetting("nordaLixT", "SIZE" & sAA, "YMAX", CStr(YMAX))
        SaveSetting("nordaLixT", "SIZE" & sAA, "XMAX", CStr(XMAX))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Hiritu", CStr(Hiritu))
        SaveSetting("nordaLixT", "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Ydiff", CStr(Ydiff))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Xdiff", CStr(Xdiff))
        SaveSetting("nordaLixT", "SIZE" & sAA, "DISP2", CStr(gintDisp2))
        SaveSetting("nordaLixT", "SIZE", "ATOP", CStr(15 * Me.Top))
        SaveSetting("nordaLixT", "SIZE", "ALEFT", CStr(15 * Me.Left))
    End Sub

    ''' <summary>
    ''' Dropping onto this control clears the TENAOSI.TeDDS fields sCC and sTT, which FormClosing
    ''' also clears.
    ''' </summary>
    Private Sub Frame1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        ' Scrolling horizontally redraws through subXDisp and then subSDisp(0).
        subXDisp()
        subSDisp(0)
    End Sub


    Private Sub Hbar_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Hbar_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Esc only sets gintCHUDAN while gintDAME is 1. The key is written back unchanged and is
        ' marked handled only when its code is 0.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Hbar_Scroll_Renamed(ByVal newScrollValue As Integer)
        '水平スクロールバーの無関数
    End Sub

    Private Sub Hbar2_Change(ByVal newScrollValue As Integer)
        ' The second horizontal bar passes its new position straight to Disp0.
        Disp0(newScrollValue)
    End Sub

    Private Sub Hbar2_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Hbar2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged
        'Optionｸﾘｯｸ()ｸﾗｽ表示法変
        If Not sFin Then Exit Sub
        If Not eventSender.Checked Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        If _Option1_0.Checked = True Then
            ' Every mode change scrolls back to the top row and relabels _Check1_0 and _Check1_3
            ' to the two item kinds not shown as rows.
            Vbar.Value = Vbar.Minimum
            _Check1_0.Text = "クラス名"
            _Check1_3.Text = "教室名"
        End If
        If _Option1_1.Checked = True Then
            Vbar.Value = Vbar.Minimum
            _Check1_0.Text = "先生名"
            _Check1_3.Text = "教室名"
        End If
        If _Option1_2.Checked = True Then
            Vbar.Value = Vbar.Minimum
            _Check1_0.Text = "先生名"
            _Check1_3.Text = "クラス名"
        End If
        SaveSetting("nordaLixT", "SIZE" & sAA, "AOption", CStr(Index))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Chk10", CStr(_Check1_0.CheckState))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Chk11", CStr(_Check1_1.CheckState))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Chk12", CStr(_Check1_2.CheckState))
        SaveSetting("nordaLixT", "SIZE" & sAA, "Chk13", CStr(_Check1_3.CheckState))
        ' Re-layout happens only while the form is enabled. The settings above are saved either
        ' way.
        If Me.Enabled = True Then
            frmTenall2_Resize(Me, New System.EventArgs())
        End If
    End Sub

    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option1_2.KeyPress, _Option1_1.KeyPress, _Option1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged
        'Optionｸﾘｯｸ()縦ｸﾗｽ幅変
        If Not sFin Then Exit Sub
        If Not eventSender.Checked Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        ' Errors in the loading below are ignored, so a bad stored value leaves that setting as it
        ' was.
        On Error Resume Next
        ' iSizeSEL still holds the previously selected preset here. If that preset's button is
        ' disabled, nothing changes.
        If Me.Option2(iSizeSEL).Enabled = False Then
            Exit Sub
        End If
        Hbar.Value = Hbar.Minimum
        Vbar.Value = Vbar.Minimum
        ' sAA must change before any reads, because every GetSetting and SaveSetting below uses
        ' the new preset's section.
        sAA = Trim(Index)
        ' A preset with no name whose caption contains デザイン asks for a name when first chosen
        ' while the form is visible.
        If gstrItiranSettei(Index) = "" Then
            If (Option2(Index).Text.Contains("デザイン")) And Me.Visible = True Then
                Dim pkill As String = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index))
                If Trim(pkill) <> "" Then
                    Option2(Index).Text = Trim(pkill)
                    ' The length terms are multiplied by zero, so the size passed is always 8
                    ' whatever the name length.
                    Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + ((Len(Trim(pkill)) > 4) + (Len(Trim(pkill)) > 6) + (Len(Trim(pkill)) > 7)) * 0)
                    gstrItiranSettei(Index) = Option2(Index).Text
                End If
                SaveSetting("nordaLixT", "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))
            End If
        End If
        If Option2(Index).Enabled Then
            ' Each missing key falls back to the current value. A zero or negative count falls
            ' back to fixed defaults (8 rows, 12 columns, ratio 8).
            YMAX = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "YMAX", CStr(YMAX)))
            If YMAX <= 0 Then YMAX = 8
            XMAX = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "XMAX", CStr(XMAX)))
            If XMAX <= 0 Then XMAX = 12
            Hiritu = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Hiritu", CStr(Hiritu)))
            If Hiritu <= 0 Then Hiritu = 8
            Ydiff = CInt(GetSetting("nordaLixT", "SIZE" & sAA, "Ydiff", CStr((15 * Me.Height - 2320) / (YMAX + 1.0F))))
            ' The default Xdiff is Ydiff × Hiritu / 5. For example, Ydiff 40 and Hiritu 8 gives
            ' 64.
            Xdiff = CInt(GetSetting("nordaLixT", "SIZE" & sAA, "Xdiff", CStr(Ydiff * Hiritu / 5)))
            iYOKOFLG = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG)))
            iNokoriDisp = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "iNokoriDisp", CStr(10)))
            BSFLG = GetSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(True))
            gintFontRatio = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "FontRatio", CStr(gintFontRatio)))
            ' Only ratios 7, 10 and 12 have Option4 buttons, so any other stored ratio leaves
            ' those buttons unchanged.
            If gintFontRatio = 7 Or gintFontRatio = 10 Or gintFontRatio = 12 Then Option4(gintFontRatio).Checked = True
        End If
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            ' Divides the stored ×15 values back to pixels. Abs makes a negative stored value
            ' positive.
            Me.Height = 0.06666666666666667 * System.Math.Abs(CDbl(GetSetting("nordaLixT", "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))))
            Me.Width = 0.06666666666666667 * System.Math.Abs(CDbl(GetSetting("nordaLixT", "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))))
        End If
        ' DISP2 is loaded only when gintUsers is 5. Otherwise it is forced to 0.
        If gintUsers = 5 Then
            gintDisp2 = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "DISP2", CStr(0)))
        Else
            gintDisp2 = 0
        End If
        ChkDisp2.Enabled = False
        ChkDisp2.CheckState = gintDisp2
        ChkDisp2.Enabled = True
        _Check1_0.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk10", CStr(1)))
        _Check1_1.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk11", CStr(1)))
        _Check1_2.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk12", CStr(0)))
        _Check1_3.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk13", CStr(0)))
        ' AOption is stored as text and used directly as the Option1 index, defaulting to 1.
        ' Checking it runs Option1_CheckedChanged, which saves the check boxes back to this
        ' section.
        Option1(GetSetting("nordaLixT", "SIZE" & sAA, "AOption", CStr(1))).Checked = True
        If Option2(Index).Enabled = True Then
            ' The preset is recorded as selected in the shared section only when its button is
            ' enabled, and only then does the form re-layout.
            iSizeSEL = Index
            SaveSetting("nordaLixT", "SIZE", "iSizeSEL", CStr(iSizeSEL))
            Call frmTenall2_Resize(Me, New System.EventArgs())
        End If
    End Sub

    Private Sub Option2_DoubleClick(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick
        Dim Index As Integer = eventSender.tag
        'ﾀﾞﾌﾞﾙｸﾘｯｸ() 縦ｸﾗｽ幅変更名称
        Dim pkill As String
        ' sAA moves to the double-clicked preset even if it is not selected, so later saves such
        ' as SaveREG go to that preset's section.
        sAA = Index.ToString()
        pkill = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index))
        If Trim(pkill) <> "" Then
            Option2(Index).Text = Trim(pkill)
            Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + ((Len(Trim(pkill)) > 4) + (Len(Trim(pkill)) > 6) + (Len(Trim(pkill)) > 7)) * 0)
            gstrItiranSettei(Index) = Option2(Index).Text
        End If
        ' The name is saved even on blank input, which re-saves the existing name.
        SaveSetting("nordaLixT", "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))
    End Sub

    Private Sub Option2_DoubleClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Option2_4.DoubleClick, _Option2_3.DoubleClick, _Option2_2.DoubleClick, _Option2_1.DoubleClick
        Dim Index As Integer = sender.tag
        'ﾀﾞﾌﾞﾙｸﾘｯｸ() 縦ｸﾗｽ幅変更名称
        Dim pkill As String
        ' Same as Option2_DoubleClick, but attached to the plain DoubleClick event.
        sAA = Index.ToString()
        pkill = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index))
        If Trim(pkill) <> "" Then
            Option2(Index).Text = Trim(pkill)
            Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + ((Len(Trim(pkill)) > 4) + (Len(Trim(pkill)) > 6) + (Len(Trim(pkill)) > 7)) * 0)
            gstrItiranSettei(Index) = Option2(Index).Text
        End If
        SaveSetting("nordaLixT", "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))
    End Sub

    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option2_4.KeyPress, _Option2_3.KeyPress, _Option2_2.KeyPress, _Option2_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_3.CheckedChanged, _Option3_2.CheckedChanged, _Option3_1.CheckedChanged, _Option3_0.CheckedChanged
        'Optionｸﾘｯｸ()ｸﾗｽ幅変
        If Not sFin Then Exit Sub
        If Not eventSender.Checked Then Exit Sub
        Dim Index As Integer = eventSender.Tag

        If Me.Option3(Index).Enabled Then
            ' The Tag values 0 to 3 map to iNokoriDisp values 10, 20, 30 and 40.
            iNokoriDisp = 10 + Index * 10
            SaveSetting("nordaLixT", "SIZE" & sAA, "iNokoriDisp", CStr(iNokoriDisp))
            Call frmTenall2_Resize(Me, New System.EventArgs())
            ' The form re-layouts first, then the display is redrawn from position 0.
            Call Disp0(0)
        End If
    End Sub

    Private Sub Option3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option3_3.KeyPress, _Option3_2.KeyPress, _Option3_1.KeyPress, _Option3_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_12.CheckedChanged
        If Not sFin Then Exit Sub
        If Not eventSender.Checked Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        gintFontRatio = Index
        SaveSetting("nordaLixT", "SIZE" & sAA, "FontRatio", CStr(gintFontRatio))
        Call frmTenall2_Resize(Me, New System.EventArgs())
    End Sub


End Class
