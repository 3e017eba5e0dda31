' Handles scrolling, the mouse wheel and mouse clicks for the grid drawn in Pic1, along with a few
' small list and code helpers. Scroll bar and wheel input pass through Vbar_Change or Hbar_Change
' to the display routines. Each such path then calls Pic1.Refresh and My.Application.DoEvents, so
' the new view is painted before the next event is handled. While gintDAME is 1, Escape in the
' slider or vertical bar sets gintCHUDAN to 1, and several handlers do nothing while gintDAME is
' above 0.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form

    '(¾³)²°¶ÝÊÂÇÌÏ¶ÒÀÞ

    ' ²°¶Ý¶ÝÀŞ²½­­­·
    Private Function NokoItte() As Integer
        ' Returns the index, from 1 to intNum, of the NOKORI entry with the largest intTesu, and
        ' leaves that maximum in NOKORI(0).intTesu. It returns 0 when intNum or ItteCount is zero,
        ' or when no intTesu is above 0. Because the test is a strict <, a tie keeps the first
        ' entry: with intTesu 3, 5, 5 the result is 2.
        NokoItte = 0
        If NOKORI(0).intNum Then
            If ItteCount Then
                NOKORI(0).intTesu = 0
                Dim i As Integer
                For i = 1 To NOKORI(0).intNum
                    If NOKORI(0).intTesu < NOKORI(i).intTesu Then
                        NOKORI(0).intTesu = NOKORI(i).intTesu
                        NokoItte = i
                    End If
                Next i
            End If
        End If
    End Function

    Public Sub siCRLTJSClear()
        iCC = 0
        iRR_Renamed = 0
        iLL = 0
        iTT = 0
        iJJ = 0
        iSS = 0
        iSJ = 0
    End Sub

    ''' <summary>
    ''' Moves j to the front of the list iCTN(1..8), using iCTN(0) as scratch space, and ignores a
    ''' zero j. If j is already at position s, entries 1 to s-1 shift down one place and the
    ''' duplicate is overwritten. If j is absent, all eight entries shift and iCTN(8) falls off.
    ''' Example: 4,7,9 with j=7 gives 7,4,9. When j is already first, s keeps its default of 0 and
    ''' nothing moves.
    ''' </summary>
    Private Sub subiCTNINC(ByRef j As Integer)
        Dim s As Integer
        If j = 0 Then Exit Sub
        iCTN(0) = j
        If iCTN(0) <> iCTN(1) Then
            s = 8
            For i = 8 To 1 Step -1
                If iCTN(0) = iCTN(i) Then
                    s = i
                    Exit For
                End If
            Next i
        End If
        For i = s To 1 Step -1
            iCTN(i) = iCTN(i - 1)
        Next i
    End Sub

    Private Sub Slider1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Slider1.ValueChanged
        If Not Me.Enabled Then Exit Sub
        ' Inverts the slider, so the slider's Minimum gives the largest YMAX. With Minimum 1,
        ' Maximum 20 and Value 5, YMAX is 16. YMAX is set before the Enabled check, so it is
        ' updated even when the slider is disabled.
        YMAX = Slider1.Maximum - Slider1.Value + Slider1.Minimum
        If Not Slider1.Enabled Then Exit Sub
        If BSFLG = False Then iYOKOFLG = False
        Call SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))

        ' When the visible columns run past Narabi but XMAX still fits, the form is resized and
        ' Xstart is pulled back so the last column sits at the right edge. With Narabi 30 and XMAX
        ' 10, Xstart becomes 21. The form is resized again afterwards in every case.
        If Xstart + XMAX > Narabi Then
            If Not XMAX > Narabi Then
                Call frmTenav2_Resize(Me, New System.EventArgs())
                Xstart = Narabi - XMAX + 1
                Hbar.Value = Xstart
            End If
        End If
        Call frmTenav2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub Slider1_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    Private Sub Slider1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Slider1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        '¸÷³¡³ÍÞ²«Ý¶ÞÀ¸ÝÄÞ²·
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        'ÎÞ±ÛÌ» ÒÀ¯¸Ù¶³ØÝÄÞ
        If gintDAME = 0 Then
            Timer1.Enabled = False
            Call frmTenav2_Paint(Me)
        Else
            Call frmTenav2_Paint(Me)
        End If
    End Sub

    Private Sub Vbar_Change(ByVal newScrollValue As Integer)
        Call subYDisp(newScrollValue)
    End Sub

    Private Sub Vbar_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    Private Sub Vbar_DragOver(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)

    End Sub

    Private Sub Vbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        '¸÷³¡³ÍÞ²«Ý¶ÞÀ¸ÝÄÞ²·
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        ' Writes the key back to the event, and marks a zero character as handled.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar.Scroll

        ' Passes eventArgs.NewValue rather than Hbar.Value, because the Scroll event carries the
        ' value being moved to.
        Call Hbar_Change(eventArgs.NewValue)
        Pic1.Refresh()
        'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
        My.Application.DoEvents()
    End Sub

    Private Sub Vbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Vbar.Scroll

        Call Vbar_Change(eventArgs.NewValue)
        Pic1.Refresh()
        'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
        My.Application.DoEvents()
    End Sub

    Private Sub GnumSort(ByRef gnum As Integer)
        '×ÀÞ³×ÏÄÞÂÚ°ÄÞ
        Select Case gnum
            ' Maps gnum in place, and leaves codes not listed unchanged. In each group of tens the
            ' x0 code and the x1 to x3 codes map to different values, so 20 becomes 6 and 22
            ' becomes 62.
            Case 0, 1, 2, 3
                gnum = 0
            Case 10
                gnum = 2 ' VBÌ§²Ù
            Case 11, 12, 13
                gnum = 58 ' VBÌ§²Ù
            Case 20
                gnum = 6 ' VBÌ§²Ù
            Case 21, 22, 23
                gnum = 62 ' VBÌ§²Ù
            Case 30
                gnum = 3 ' VBÌ§²Ù
            Case 31, 32, 33
                gnum = 59 ' VBÌ§²Ù
            Case 40
                gnum = 4 ' VBÌ§²Ù
            Case 41, 42, 43
                gnum = 60 ' VBÌ§²Ù
            Case 90, 91
                gnum = 41
            Case 99
                gnum = 49 ' VBÌ§²Ù
        End Select

    End Sub

    Private Sub Pic1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseWheel
        ' Sends wheel input over the picture to the form's handler, so both scroll the same way.
        Call frmTenav2_MouseWheel(sender, e)

    End Sub

    Private Sub frmTenav2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Dividing Delta by -120 gives one row per notch, and a downward notch (Delta -120) gives
        ' +1. The step is taken only if the value stays above 0 and Value + LargeChange + step
        ' stays within Maximum. Otherwise the bar moves by only 1 if there is room. When the bar
        ' does not move, the handler returns without redrawing.
        If Vbar.Value + e.Delta / -120 > 0 Then
            If Vbar.Value + Vbar.LargeChange + e.Delta / -120 <= Vbar.Maximum Then
                If Vbar.Value + e.Delta / -120 <= Vbar.Maximum Then
                    Vbar.Value += e.Delta / -120
                End If
            Else
                If Vbar.Value + Vbar.LargeChange <= Vbar.Maximum Then
                    If Vbar.Value + 1 <= Vbar.Maximum Then
                        Vbar.Value += 1
                    Else
                        Return
                    End If
                Else
                    Return
                End If
            End If
        Else
            Return
        End If
        Vbar_Change(Vbar.Value)
        Pic1.Refresh()
        'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
        My.Application.DoEvents()

    End Sub


    Private Sub Option2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick
        ' The Static flag is kept separately by each of the three handlers. It stays True while
        ' DoEvents runs, so a second click that arrives during that call is treated as a
        ' double-click, just as e.Clicks = 2 is.
        Static bflg As Boolean = False
        If bflg Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            bflg = False
        Else
            bflg = True
            'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
            My.Application.DoEvents()
            bflg = False
        End If

    End Sub

    Private Sub Option2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown
        Static bflg As Boolean = False
        If bflg Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            bflg = False
        Else
            bflg = True
            'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
            My.Application.DoEvents()
            bflg = False
        End If

    End Sub

    Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp
        Static bflg As Boolean = False
        If bflg Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            bflg = False
        Else
            bflg = True
            'sleep â­°¸ÑÖ°ÑÎßÝÀ¶³ØÝÄÞ
            My.Application.DoEvents()
            bflg = False
        End If

    End Sub

    Private Sub Option2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick
        ' Tag is read late-bound, as Option Strict Off allows, and converted to the option's
        ' index.
        Dim Index As Integer = sender.Tag

        Option2_DblClick(Index)
    End Sub

    Private lastDblClick As Date

    ''' <summary>
    ''' A double-click on a lesson opens its teacher's detail window (and, with linked display, the
    ''' class's and room's); _Pic1_0_MouseDown has just put the lesson in TeMigi. One double-click
    ''' raises both DoubleClick and MouseDoubleClick, so the second of the pair is passed over.
    ''' </summary>
    Private Sub Pic1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.DoubleClick, Pic1.MouseDoubleClick
        ' Double-clicks are ignored while gintDAME is above 0.
        If gintDAME > 0 Then Exit Sub
        If (Date.Now - lastDblClick).TotalMilliseconds < SystemInformation.DoubleClickTime Then Exit Sub
        lastDblClick = Date.Now
        sTenaDetailShow(TeMigi.sTT, TeMigi.sCC, TeMigi.sRR)
    End Sub

    Private Sub Pic1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseLeave
        Me.Pic1.Capture = False
    End Sub

    Private Sub Pic1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseEnter
        ' Pic1 holds mouse capture from MouseEnter until MouseLeave.
        Me.Pic1.Capture = True

    End Sub
End Class
