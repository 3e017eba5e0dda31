' Validates and commits the numeric option text boxes on this form, and routes double-clicks on
' the Option2 radio buttons. Each Leave handler converts full-width characters to half-width,
' checks that the text is numeric and within range, and stores it in a global. On bad input it
' shows a message box, calls Text_Sel on the box and leaves the global unchanged. After a valid
' value it repaints through sfrmPaintALLnMe, but only while the form is visible. The KeyPress
' handlers send Enter into the matching Leave handler. Escape puts back the last accepted value
' and moves focus to the related check box.
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while sFin is True. The limit is strict: with gintHour = 6, values 1 to 5 are
    ''' accepted and 6 is rejected.
    ''' </summary>
    Private Sub Text1JKN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1JKN.Leave
        If Not sFin Then Exit Sub
        ' Narrow conversion turns full-width digits into half-width ones so that IsNumeric and Val
        ' can read them.
        Text1JKN.Text = StrConv(Text1JKN.Text, VbStrConv.Narrow)
        If IsNumeric(Text1JKN.Text) Then
            If Val(Text1JKN.Text) > 0 And Val(Text1JKN.Text) < gintHour Then
                gintOPT1JKN = Val(Text1JKN.Text)
            Else
                MsgBox("時限数は１日の時限数より少ない範囲で指定してください", MsgBoxStyle.OkOnly, "入力エラー")
                ' Exiting here skips both the save and the repaint, so the global and the stored
                ' setting keep their previous value.
                Text_Sel(Text1JKN)
                Exit Sub
            End If
        Else
            MsgBox("半角数字で入力してください", MsgBoxStyle.OkOnly, "入力エラー")
            Text_Sel(Text1JKN)
            Exit Sub
        End If
        ' Persists the accepted value with SaveSetting under section "OPTION". It is the only
        ' handler here that writes a setting.
        SaveSetting("nordaLixT", "OPTION", "OPT1JKN", gintOPT1JKN)
        If Me.Visible() Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub TextDAY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextDAY.KeyPress
        ' Setting KeyAscii to 0 marks a key as consumed. The lines at the end write it back and
        ' set Handled so the character never reaches the box.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Enter runs the same validation as leaving the box, so a wrong value is reported
            ' without moving focus.
            TextDAY_Leave(TextDAY, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' Escape restores the last accepted value. Moving focus to the check box then raises
            ' Leave, which checks this restored text again.
            TextDAY.Text = Math.Abs(gintOPTMAX).ToString()
            KeyAscii = 0
            Me.CheckJIKAN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Has no sFin guard and saves no setting. Unlike Text1JKN, the upper bound is inclusive: with
    ''' gintHour = 6, a value of 6 is accepted.
    ''' </summary>
    Private Sub TextDAY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextDAY.Leave
        TextDAY.Text = StrConv(TextDAY.Text, VbStrConv.Narrow)
        If IsNumeric(TextDAY.Text) Then
            If Val(TextDAY.Text) > 0 And Val(TextDAY.Text) <= gintHour Then
                gintOPTMAX = Val(TextDAY.Text)
            Else
                MsgBox("時限数は１～一日の時限数までの範囲で指定してください", MsgBoxStyle.OkOnly, "入力エラー")
                Text_Sel(TextDAY)
                Exit Sub
            End If
        Else
            MsgBox("数字で入力してください", MsgBoxStyle.OkOnly, "入力エラー")
            Text_Sel(TextDAY)
            Exit Sub
        End If
        If Me.Visible() Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub TextObi_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextObi.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextObi_Leave(TextObi, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' Str puts a leading space before a positive number. StrConv, IsNumeric and Val in the
            ' Leave handler still accept that text.
            TextObi.Text = Str(Math.Abs(gintOBIFLG))
            KeyAscii = 0
            Me.CheckObi.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TextObi_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextObi.Leave
        If Not sFin Then Exit Sub
        TextObi.Text = StrConv(TextObi.Text, VbStrConv.Narrow)
        If IsNumeric(TextObi.Text) Then
            ' The bound depends on the timetable size: with gintHour = 6 and gintDay = 5, values 1
            ' to 29 are accepted.
            If Val(TextObi.Text) > 0 And Val(TextObi.Text) <= gintHour * gintDay - 1 Then
                gintOBIFLG = Val(TextObi.Text)
            Else
                MsgBox("あける時限数は１～３２までの範囲で指定してください", MsgBoxStyle.OkOnly, "入力エラー")
                Text_Sel(TextObi)
                Exit Sub
            End If
        Else
            MsgBox("数字で入力してください", MsgBoxStyle.OkOnly, "入力エラー")
            Text_Sel(TextObi)
            Exit Sub
        End If
        If Me.Visible() Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub TextRen_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRen.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextRen_Leave(TextRen, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            TextRen.Text = Math.Abs(gintOPTREN).ToString()
            KeyAscii = 0
            ' Focus moves to CheckREN, which makes this box lose focus and re-check the restored
            ' value.
            Me.CheckREN.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TextRen_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRen.Leave
        ' A disabled box is not validated, so its global keeps whatever value it already had.
        If Not TextRen.Enabled Then Exit Sub
        TextRen.Text = StrConv(TextRen.Text, VbStrConv.Narrow)
        If IsNumeric(TextRen.Text) Then
            If Val(TextRen.Text) > 0 And Val(TextRen.Text) <= gintHour Then
                gintOPTREN = Val(TextRen.Text)
            Else
                MsgBox("時限数は１～一日の時限数までの範囲で指定してください", MsgBoxStyle.OkOnly, "入力エラー")
                Text_Sel(TextRen)
                Exit Sub
            End If
        Else
            MsgBox("数字で入力してください", MsgBoxStyle.OkOnly, "入力エラー")
            Text_Sel(TextRen)
            Exit Sub
        End If
        If Me.Visible() Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub TextTRY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextTRY.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextTRY_Leave(TextTRY, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' The value restored here was accepted earlier in the 5 to 600 range, so re-checking
            ' it on the next Leave succeeds.
            TextTRY.Text = Str(Math.Abs(gintTryLIMIT))
            KeyAscii = 0
            Me.CheckTryLIMIT.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TextTRY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextTRY.Leave
        If Not TextTRY.Enabled Then Exit Sub
        TextTRY.Text = StrConv(TextTRY.Text, VbStrConv.Narrow)
        If IsNumeric(TextTRY.Text) Then
            ' The range 5 to 600 does not depend on the timetable size, unlike the other boxes.
            If Val(TextTRY.Text) >= 5 And Val(TextTRY.Text) <= 600 Then
                gintTryLIMIT = Val(TextTRY.Text)
            Else
                MsgBox("制限時間は、５～６００秒の範囲で指定してください", MsgBoxStyle.OkOnly, "入力エラー")
                Text_Sel(TextTRY)
                Exit Sub
            End If
        Else
            MsgBox("数字で入力してください", MsgBoxStyle.OkOnly, "入力エラー")
            Text_Sel(TextTRY)
            Exit Sub
        End If
        If Me.Visible() Then sfrmPaintALLnMe(Me)
    End Sub

    Private Sub grdABC_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdABC.CellMouseDoubleClick
        ' Only rows after row 0 are passed on, so double-clicking the first data row or the header
        ' (index -1) does nothing.
        If e.RowIndex > 0 Then
            grdABC_DblClick(e.RowIndex, e.ColumnIndex)
        End If
    End Sub

    Private Sub Picture2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture2.VisibleChanged
        If Picture2.Visible Then
            ' Docking to Fill while the panel is shown makes it take up the whole client area of
            ' its container. Setting None when hidden gives up that space.
            Picture2.Dock = DockStyle.Fill
        Else
            Picture2.Dock = DockStyle.None
        End If
    End Sub

    Private Sub Picture5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture5.VisibleChanged
        If Picture5.Visible Then
            Picture5.Dock = DockStyle.Fill
        Else
            Picture5.Dock = DockStyle.None
        End If
    End Sub

    Private Sub Option2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick
        ' A Static local keeps its value between calls, so one flag is shared by clicks on all
        ' three Option2 buttons.
        Static clicked As Boolean = False

        If clicked Or e.Clicks = 2 Then   'ダブルクリックの場合
            ' This is reached either when Windows reports Clicks = 2 or when a second click
            ' arrives during the DoEvents wait below.
            Option2_MouseDoubleClick(sender, e)
            clicked = False
        Else
            clicked = True
            ' DoEvents processes pending messages. A second click handled inside it re-enters this
            ' method while clicked is still True, and that nested call treats it as a
            ' double-click.
            My.Application.DoEvents()   '次のイベントを待つ
            clicked = False
        End If
    End Sub

    Private Sub Option2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown
        Static selected As Boolean = False

        ' Same re-entrancy pattern as the click handler, driven by MouseDown with its own Static
        ' flag.
        If selected Or e.Clicks = 2 Then   'ダブルクリックの場合
            Option2_MouseDoubleClick(sender, e)
            selected = False
        Else
            selected = True
            My.Application.DoEvents()   '次のイベントを待つ
            selected = False
        End If
    End Sub

    Private Sub Option2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp
        Static Released As Boolean = False

        ' Same pattern for MouseUp. Each of the three mouse handlers can route to
        ' Option2_MouseDoubleClick on its own.
        If Released Or e.Clicks = 2 Then   'ダブルクリックの場合
            Option2_MouseDoubleClick(sender, e)
            Released = False
        Else
            Released = True
            My.Application.DoEvents()   '次のイベントを待つ
            Released = False
        End If
    End Sub

    Private Sub Option2_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick
        ' The sender's Tag is read late-bound and identifies which of the three Option2 buttons
        ' was double-clicked.
        Option2_DblClick(sender.Tag)
    End Sub
End Class
