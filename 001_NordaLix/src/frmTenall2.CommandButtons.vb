Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)
        ' Escape sets gintCHUDAN only while gintDAME is 1; otherwise it's ignored.
        If (KeyAscii = System.Windows.Forms.Keys.Escape) And (定義.gintDAME = 1) Then
            定義.gintCHUDAN = 1
        End If

    End Sub

    ' The buttons of the list run the menu commands of the main window: 赤駒自動振替 (automatic move
    ' of red pieces), オプション (placement and proposal options), 残り駒処理 (the pieces still to
    ' place), 一手戻し and 一手戻しUndo.
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        mdi2019.menuSMake4_Click(eventSender, eventArgs)
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        mdi2019.menuOption1_Click(eventSender, eventArgs)
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        mdi2019.menuNOKORIKOMA_Click(eventSender, eventArgs)
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        mdi2019.menuItteModosi_Click(eventSender, eventArgs)
    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        mdi2019.menuItteModosiUndo_Click(eventSender, eventArgs)
    End Sub

    ' マークヘルプ shows the list of marks.
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMark.Show()
        frmMark.BringToFront()
    End Sub

    ''' <summary>
    ''' |<< (Tag 0) shows one more column and >>| (Tag 1) one fewer, so the cells narrow or widen.
    ''' Each stops at its limit (all Narabi columns, or cells 20 times as wide as high) and is then
    ''' disabled until the other is clicked.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        Static bMovBSY As Boolean
        If bMovBSY Then Exit Sub
        bMovBSY = True
        BSFLG = False
        iYOKOFLG = 0
        SaveSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(BSFLG))
        Select Case CInt(eventSender.Tag)
            Case 1
                _Command2_0.Enabled = True
                If Xdiff / Ydiff > 20 Or XMAX <= 1 Then
                    _Command2_1.Enabled = False
                Else
                    XMAX -= 1
                End If
            Case 0
                _Command2_1.Enabled = True
                If XMAX >= Narabi Then
                    XMAX = Narabi
                    _Command2_0.Enabled = False
                Else
                    XMAX += 1
                    ' The last column stays at Narabi.
                    If Xstart + XMAX > Narabi Then
                        Xstart = Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If
        End Select
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    ''' <summary>
    ''' 全体表示 shows every row and column at once; 部分表示 goes back to a part of the grid
    ''' (the periods of two days, at most all rows the slider allows). BSFLG keeps the button's
    ''' caption in step.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Static bMovBSY As Boolean
        If bMovBSY Then Exit Sub
        bMovBSY = True
        YMAX = Slider1.Maximum
        If BSFLG = True Then
            iYOKOFLG = 0
            ' CInt(True) is -1: with 5 days of 6 periods, XMAX becomes 12.
            XMAX = gintHour * (-CInt(gintDay > 0) * -CInt(gintDay > 1) - CInt(gintDay > 2))
            Hiritu = 8
            BSFLG = False
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            Xstart = 1
            Ystart = 1
            Vbar.Value = Vbar.Minimum
            Hbar.Value = Hbar.Minimum
            iYOKOFLG = 1
            If _Option1_0.Checked = True Then
                YMAX = gintTeach
            ElseIf _Option1_1.Checked = True Then
                YMAX = gintClass
            Else
                YMAX = vRoomNo(0, 0)
            End If
            XMAX = Narabi
            Hiritu = Xdiff / Ydiff * 5
            BSFLG = True
            Slider1.Value = Slider1.Minimum
        End If
        SaveSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(BSFLG))
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    ''' <summary>
    ''' 横幅一杯 shows every column in the window's width, with square cells and as many rows as
    ''' then fit.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static bMovBSY As Boolean
        If bMovBSY Then Exit Sub
        bMovBSY = True
        Xstart = 1
        Hbar.Value = Hbar.Minimum
        iYOKOFLG = 1
        BSFLG = False
        SaveSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(BSFLG))
        XMAX = Narabi
        Xdiff = Pic1.ClientSize.Width / (XMAX + 1.0F)
        Hiritu = 5
        Ydiff = Xdiff
        YMAX = Int((Me.ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / Xdiff) - 1
        If YMAX < 1 Then YMAX = 1
        Slider1.Enabled = False
        If Slider1.Maximum + Slider1.Minimum - YMAX > 0 Then Slider1.Value = Slider1.Maximum + Slider1.Minimum - YMAX
        Slider1.Enabled = True
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    ''' <summary>
    ''' Esc on the form or a button stops a running job (gintCHUDAN) while gintDAME is 1.
    ''' </summary>
    Private Sub Command_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress, Command4.KeyPress, Command5.KeyPress, Command6.KeyPress, Command7.KeyPress, Command8.KeyPress, Command9.KeyPress, Me.KeyPress
        If Asc(eventArgs.KeyChar) = 27 And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    ''' <summary>
    ''' A double-click on a lesson opens its teacher's detail window (and, with linked display, the
    ''' class's and room's). Pic1_MouseDown has just put the clicked lesson in TeMigi.
    ''' </summary>
    Private Sub Pic1_MouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDoubleClick
        Static bFormShow As Boolean
        If eventArgs.Button <> MouseButtons.Left Or gintDAME > 0 Or bFormShow Then Exit Sub
        bFormShow = True
        sTenaDetailShow(TeMigi.sTT, TeMigi.sCC, TeMigi.sRR)
        bFormShow = False
    End Sub
End Class
