' Event handlers for frmTenall2's check boxes, buttons and the Pic3 picture box. The check boxes
' choose display items, and the buttons change how much of the grid is shown: XMAX columns
' starting at Xstart, YMAX rows through Slider1, with cell size Xdiff/Ydiff and ratio Hiritu. Most
' handlers store iYokoFLG and BSFLG with SaveSetting under the section "SIZE" & sAA, then call
' frmTenall2_Resize directly to lay the form out again. The key handlers share one Esc rule.
' Pic3_MouseDown copies the clicked NOKORI entry into TeDDS, builds a cursor-sized bitmap and then
' calls GnumSort and a repaint.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        ' Until sFin is true, check changes are neither saved nor laid out again.
        If Not sFin Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim s = Trim(Index)
        ' CheckState counts as Unchecked 0, Checked 1 and Indeterminate 2, so the sum is zero only
        ' when all four boxes are unchecked.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            MsgBox("どれかひとつにチェックをつける必要があります", MsgBoxStyle.Information, "表示項目の選択")
            ' Setting the sender back to Checked raises this event again. That nested run finds
            ' one box checked, saves and resizes, and then this run saves the same Checked state.
            eventSender.CheckState() = System.Windows.Forms.CheckState.Checked
        End If
        ' The value name is "Chk1" followed by the sender's Tag, so the box with Tag 2 is stored
        ' as "Chk12".
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Chk1" & s, eventSender.CheckState)
        frmTenall2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub Check1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        ' Zeroing sCC and sTT leaves TeDDS without a source cell when the drag ends over a check
        ' box.
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents() 'FORM再描画
    End Sub

    Private Sub Check1_DragOver(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        ' While dragging over a check box, both drag indexes are reset to the value held in
        ' Pic1MSI.
        Pic1DGI = Pic1MSI
        Pic3DGI = Pic1MSI
    End Sub

    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        ' Esc sets gintCHUDAN only while gintDAME is 1. KeyAscii is never changed, so the key
        ' passes through as typed, and Handled is set only for a NUL character.
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click
        Dim Index As Integer = eventSender.Tag
        Me.Close()
    End Sub

    Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click
        Dim Index As Integer = eventSender.Tag
        ' Either button returns the view to the first row and switches iYokoFLG off before the
        ' slider moves.
        Ystart = 1
        iYOKOFLG = 0
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "BSFLG", BSFLG)
        Select Case Index
            Case 0
                ' Tag 0 moves Slider1 up one step but never past its Maximum.
                If Slider1.Value + 1 <= Slider1.Maximum Then Slider1.Value += 1
            Case 1
                ' Tag 1 moves the slider down but never below 1. Once it sits at Minimum, further
                ' presses widen the view by one column through XMAX and ReDesigner, up to
                ' AIgogo.Narabi.
                If Slider1.Value - 1 >= 1 Then Slider1.Value -= 1
                If Slider1.Value = Slider1.Minimum Then
                    If XMAX < AIgogo.Narabi Then
                        XMAX += 1
                        ReDesigner()
                    End If
                End If
                ' This keeps the column window inside the data. With Narabi 40, XMAX 10 and Xstart
                ' 35, the window would end at 44, so Xstart becomes 31 and columns 31 to 40 are
                ' shown.
                If Xstart + XMAX > AIgogo.Narabi Then
                    If Not XMAX > AIgogo.Narabi Then
                        frmTenall2_Resize(Me, New System.EventArgs())
                        Xstart = AIgogo.Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If
        End Select
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        ' The static flag drops clicks that arrive while an earlier click is still being handled.
        Static bMovBSY As Boolean
        Dim Index As Integer = eventSender.Tag
        Dim iJJ As Integer
        If bMovBSY Then Exit Sub
        bMovBSY = True
        Err.Clear()
        BSFLG = False
        iYOKOFLG = 0
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "BSFLG", BSFLG)
        iJJ = Ydiff
        iJJ = XMAX
        Select Case Index
            Case 1
                If Not _Command2_0.Enabled Then _Command2_0.Enabled = True
                ' Columns are removed only while a cell is at most 20 times wider than it is tall.
                ' Past that point the narrowing button is disabled.
                If Not ((Xdiff / Ydiff) > 20) Then
                    XMAX -= 1
                Else
                    _Command2_1.Enabled = False
                End If
            Case 0
                If Not _Command2_1.Enabled Then _Command2_1.Enabled = True
                ' The widening button stops at AIgogo.Narabi columns and disables itself there.
                ' Each button re-enables the other.
                If XMAX >= AIgogo.Narabi Then
                    XMAX = AIgogo.Narabi
                    _Command2_0.Enabled = False
                Else
                    XMAX += 1
                    If Xstart + XMAX > AIgogo.Narabi Then
                        If Not XMAX > AIgogo.Narabi Then
                            frmTenall2_Resize(Me, New System.EventArgs())
                            Xstart = AIgogo.Narabi - XMAX + 1
                            Hbar.Value = Xstart
                        End If
                    End If
                End If
        End Select
        ' This resize runs after every change, so the new XMAX takes effect even when no clamping
        ' was needed.
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMark.Show()
        frmMark.BringToFront()
    End Sub

    Private Sub Command5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command5.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Static bMovBSY As Boolean
        If bMovBSY Then Exit Sub
        bMovBSY = True
        Err.Clear()
        ' YMAX starts at the slider Maximum. It keeps that value if no Option1 button is checked.
        YMAX = Slider1.Maximum
        If BSFLG = True Then
            iYOKOFLG = 0
            ' CInt(True) is -1, so the factor is 0 for gintDay up to 1, 1 for 2 and 2 for 3 or
            ' more. For example, gintHour 6 with gintDay 5 gives XMAX 12.
            XMAX = 定義.gintHour * (-CInt(定義.gintDay > 0) * -CInt(定義.gintDay > 1) - CInt(定義.gintDay > 2))
            Hiritu = 8
            Command7.Text() = "全体表示"
            BSFLG = False
            ' YMAX still equals Slider1.Maximum here, so this sets the slider to its Minimum, the
            ' same as the other branch.
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            Xstart = 1
            Ystart = 1
            Vbar.Value = 1
            Hbar.Value = 1
            iYOKOFLG = 1
            ' The row count follows the chosen option: 定義.gintTeach, 定義.gintClass or vRoomNo(0,
            ' 0).
            If _Option1_0.Checked = True Then
                YMAX = 定義.gintTeach
            ElseIf _Option1_1.Checked = True Then
                YMAX = 定義.gintClass
            ElseIf _Option1_2.Checked = True Then
                YMAX = vRoomNo(0, 0)
            End If
            XMAX = AIgogo.Narabi
            ' Hiritu is taken from the current cell shape before the resize recomputes the layout.
            Hiritu = Xdiff / Ydiff * 5

            Command7.Text() = "部分表示"
            BSFLG = True
            Slider1.Value = Slider1.Minimum
        End If
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "BSFLG", BSFLG)
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    Private Sub Command7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command7.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static bMovBSY As Boolean
        If bMovBSY Then Exit Sub
        bMovBSY = True
        Err.Clear()
        Xstart = 1
        Hbar.Value = 1
        iYOKOFLG = 1
        Command7.Text = "全体表示"
        BSFLG = False
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        SaveSetting(定義.gconstRegName, "SIZE" & sAA, "BSFLG", BSFLG)
        XMAX = AIgogo.Narabi
        ' The width is split into XMAX + 1 equal shares, so every column fits across Pic1.
        Xdiff = Pic1.ClientSize.Width / (XMAX + 1.0F)
        Hiritu = 5
        ' Because Hiritu is 5, Ydiff equals Xdiff and the cells are square.
        Ydiff = Xdiff * 5 / Hiritu
        ' This counts the rows that fit below TableLayoutPanel2 and above Hbar. With Xdiff 20, a
        ' height of 600, Hbar 17 and Bottom 80, 493 / 20 gives 24, minus 1 leaves 23.
        YMAX = Int((Me.ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / Xdiff) - 1
        If YMAX < 1 Then YMAX = 1

        Slider1.Enabled = False
        ' The slider runs opposite to YMAX. With Minimum 1 and Maximum 30, YMAX 23 maps to 8. A
        ' result of zero or less leaves the slider unchanged.
        If Slider1.Maximum + Slider1.Minimum - YMAX > 0 Then Slider1.Value = Slider1.Maximum + Slider1.Minimum - YMAX
        Slider1.Enabled = True
        frmTenall2_Resize(Me, New System.EventArgs())
        bMovBSY = False
    End Sub

    Private Sub Command9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmTenall2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And 定義.gintDAME = 1 Then
            定義.gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Pic3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseDown
        ' The integer divisions turn MouseButtons and ModifierKeys into small codes: Left 1, Right
        ' 2, Middle 4, and Shift 1, Control 2, Alt 4.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Every normal path below clears this flag before returning. The double-click branch is
        ' therefore reached only when MouseDown arrives again before an earlier run has cleared
        ' it.
        Static bDblClick As Boolean = False
        If bDblClick = True Then 'ダブルクリックされた
            Call Pic3_DoubleClick(eventSender, eventArgs)
            bDblClick = False
            Exit Sub
        Else 'シングルクリック
            bDblClick = True
        End If

        ' A middle click, or a click while IsRestrictedWindow is set, only re-activates the form
        ' and selects nothing.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Middle OrElse IsRestrictedWindow Then
            Me.OnActivated(New System.EventArgs())
            bDblClick = False
            Exit Sub
        End If

        Call sTeTCRTClear(TeDDS)
        Call sTeTCRTClear(TeDDD)
        TeDDS.sSJ = 0
        ' Pic3 is split into iNokoriDisp equal slots. With a width of 600 and 10 slots, X 135
        ' falls in slot 2, counted from Nstart.
        curOptLesxN = Int(X / (Pic3.Width / iNokoriDisp))
        curNokMX = X
        curNokMY = Y
        If curOptLesxN < 0 Then curOptLesxN = 0
        TeDDS.sDD = 0
        TeDDS.sHH = 0
        TeDDS.Shift = Shift
        ' NOKORI(0).intNum is used as the last valid index. A click past it clears the source, so
        ' nothing is picked up.
        If Nstart + curOptLesxN > NOKORI(0).intNum Then
            TeDDS.sCC = 0
            TeDDS.sTT = 0
            TeDDS.sLL = 0
            TeDDS.sRR = 0
            TeDDS.sTC = 0
            bDblClick = False
            Exit Sub
        End If
        Dim s As Integer = Nstart + curOptLesxN
        TeDDS.sTC = 9
        TeDDS.sTT = NOKORI(s).intT
        TeDDS.sCC = NOKORI(s).intC
        TeDDS.sjj = NOKORI(s).intNum
        TeDDS.sjNUM = NOKORI(s).intJnum
        TeDDS.sKnum = NOKORI(s).intKnum
        TeDDS.sCC = NOKORI(s).intC
        TeDDS.sRR = NOKORI(s).intR
        TeDDS.sLL = NOKORI(s).intL
        TeDDS.sTT = NOKORI(s).intT
        ' sSJ is Ktype shifted up by one, so a picked item is never 0, which the early exits leave
        ' as empty.
        TeDDS.sSJ = NOKORI(s).Ktype + 1
        TeDDS.sLEN = NOKORI(s).intLEN
        ' For a multi-length item, the offset is the gap between sjNUM and sKnum, floored at 0.
        ' With sjNUM 5 and sKnum 3, sHH becomes 2; with 3 and 5 it stays 0. sKnum is then aligned
        ' to sjNUM.
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
            If TeDDS.sHH < 0 Then TeDDS.sHH = 0
            TeDDS.sKnum = TeDDS.sjNUM
        End If
        ' The Graphics and the bitmap from the previous press are disposed before new ones are
        ' made, so only one cursor-sized image is held at a time.
        If GRPICN IsNot Nothing Then GRPICN.Dispose()
        If DispIcn IsNot Nothing Then DispIcn.Dispose()
        DispIcn = New System.Drawing.Bitmap(Me.Cursor.Size.Width, Me.Cursor.Size.Height)
        GRPICN = Graphics.FromImage(DispIcn)
        GRPICN.TextRenderingHint() = Drawing.Text.TextRenderingHint.AntiAlias
        Dim colLes = Pic3.ForeColor
        Dim iIdx As Integer = curOptLesxN + Nstart
        Dim iDD As Integer = 0
        ' The GnumSort mode is 10 for Ktype 0 and 30 otherwise, plus 2 when intLEN exceeds 1,
        ' which gives 10, 12, 30 or 32. iSJ, iJJ and iSS are set to match that mode.
        If NOKORI(iIdx).Ktype = 0 Then
            iDD = 10
            iSJ = 1
            iJJ = NOKORI(iIdx).intNum
            iSS = 0
        Else
            iDD = 30
            iSJ = 2
            iJJ = 0
            iSS = NOKORI(iIdx).intNum
        End If
        If NOKORI(iIdx).intLEN > 1 Then iDD += 2

        Call GnumSort(iDD)

        bDblClick = False

        ' A right click keeps the selection and sort but skips the repaint.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Exit Sub
        Else
            Call frmTenall2_Paint(Me)
        End If

    End Sub

End Class
