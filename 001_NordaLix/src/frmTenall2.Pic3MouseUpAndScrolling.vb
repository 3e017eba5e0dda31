' Handles the pointer, keyboard, scroll, slider and timer events of frmTenall2. Releasing a left
' click on Pic3 turns the pending entries in TeOSI into writes on JUGYO or Sentaku and then
' redraws the dependent views, while a right click opens mdi2019's popup menu. Slider and
' scrollbar handlers change XMAX, YMAX, Xstart and Vbar, then hand off to the resize and display
' routines; the slider, timer and several scrollbar handlers return at once until sFin is set.
' Escape while gintDAME is 1 sets gintCHUDAN, and Timer1_Tick keeps the form disabled until that
' state and the worker threads let it re-enable. Timer1sub moves the grid redraw onto the UI
' thread when called from another thread.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Threading
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form


    'ダブルクリック中

    'クリック時の場所記憶

    Private Sub Pic3_MouseUp(eventSender As Object, eventArgs As MouseEventArgs) Handles Pic3.MouseUp
        ' MouseButtons flags are multiples of &H100000, so the integer division maps Left to 1,
        ' Right to 2 and Middle to 4; only 2 is tested below.
        Dim Button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Cursor.Current = Cursors.Default
        ' Column under the pointer: Pic3 is split into iNokoriDisp equal cells, e.g. width 400 and
        ' 8 cells gives 50 pixels each, so X = 130 yields column 2.
        curOptLesxN = Int(X / (Pic3.Width / iNokoriDisp))
        If Button = 2 Then
            ' The menu opens only when this form is the active MDI child and the column, offset by
            ' Nstart, is within AIgogo.NOKORI(0).intNum; otherwise the click just activates the
            ' form.
            If Me Is mdi2019.ActiveMdiChild And curOptLesxN + Nstart <= AIgogo.NOKORI(0).intNum Then
                mdi2019.popITIRANN.Show(eventSender, X, Y)

            Else
                Me.Activate()
            End If
        Else
            ' While gintDAME is above zero the release only clears TeDDD and applies nothing.
            If gintDAME > 0 Then
                Call sTeTCRTClear(TeDDD) '先生クリア
                Exit Sub
            Else
                ' TeDDD becomes the target with day and hour zeroed, taking the other selection
                ' fields from TeDDS; TEACHTeNA is filled from TeDDS as the source block for
                ' sOsiMAKE.
                TeDDD.sDD = 0
                TeDDD.sHH = 0
                TeDDD.sJJ = 0
                TeDDD.sCC = TeDDS.sCC
                TeDDD.sRR = TeDDS.sRR
                TeDDD.sLL = 0
                TeDDD.sTT = TeDDS.sTT
                TeDDD.sSJ = 0
                TeDDD.sTC = TeDDS.sTC
                TeachTeNaMode = 2
                TEACHTeNA.intTEIAN = 0
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD  '県立用(ひとり○時間は○にしておく)
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0
                Dim NJ As Integer
                Dim J As Integer
                Dim NJN As Integer
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0
                ' sOsiMAKE receives 0 for day and hour, since TeDDD.sDD and sHH were just cleared;
                ' its results are read back from TeOSI(1 To TeOSIMAX).
                Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)
                Dim NOsi As Boolean = False
                ' If any entry reports IsLikeNokori, nothing is written and the form is only
                ' repainted.
                For NJ = TeOSIMAX To 1 Step -1
                    With TeOSI(NJ)
                        If .IsLikeNokori() Then
                            NOsi = True
                        End If
                    End With
                Next
                If NOsi Then
                    frmTenall2_Paint(Me)
                Else
                    ' Both ItteModosi counters rise once per applied batch, not once per entry.
                    ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                    ItteModosi.ItteCount = ItteModosi.ItteCount + 1

                    ' Entries are applied from TeOSIMAX down to 1; intSJ = 1 targets JUGYO with
                    ' the sJ routines, any other value targets Sentaku with the matching routines
                    ' ending in 2.
                    For NJ = TeOSIMAX To 1 Step -1
                        With TeOSI(NJ)
                            '入替
                            If .intSJ = 1 Then
                                ' Called before the slot changes, so ItteModosi sees the entry in
                                ' its old place.
                                ItteModosi.sItteJ(.intNum)
                                If .intSDD > 0 And .intSHH > 0 Then
                                    ' Removal from the old slot runs only when both old day and
                                    ' hour are set; NJN is the hour of piece intJnum, e.g. intSHH
                                    ' 3, intJnum 2, intKnum 1 gives 4.
                                    NJN = .intSHH + .intJnum - .intKnum
                                    Call sJOutTujyo(.intNum, .intJnum, .intLEN, .intSDD, NJN)
                                End If

                                ' Each of the intLEN consecutive pieces gets the new day and an
                                ' hour offset from intDHH by its distance to intKnum; intDHH 3,
                                ' intKnum 1 and pieces 1 to 2 store hours 3 and 4.
                                For J = .intJnum To .intJnum + .intLEN - 1
                                    JUGYO(.intNum).JYU.intDnum(J) = CShort(.intDDD)
                                    JUGYO(.intNum).JYU.intHnum(J) = CShort(.intDHH + J - .intKnum)
                                Next
                                ' The block is placed in the new slot only when both new day and
                                ' hour are nonzero; a zero leaves it written to the arrays but
                                ' unplaced.
                                If .intDDD > 0 And .intDHH > 0 Then
                                    NJN = .intDHH + .intJnum - .intKnum
                                    Call sJSetTujyo(.intNum, .intJnum, .intLEN, .intDDD, NJN, .intKnum)
                                End If

                            Else '入2
                                ' Same steps as the JUGYO branch, applied to Sentaku; sJSetTujyo2
                                ' takes no intKnum argument.
                                ItteModosi.sItteS(.intNum)
                                If .intSDD > 0 And .intSHH > 0 Then
                                    NJN = .intSHH + .intJnum - .intKnum
                                    Call sJOutTujyo2(.intNum, .intJnum, .intLEN, .intSDD, NJN)
                                End If

                                For J = .intJnum To .intJnum + .intLEN - 1
                                    Sentaku(.intNum).JYU.intDnum(J) = CShort(.intDDD)
                                    Sentaku(.intNum).JYU.intHnum(J) = CShort(.intDHH + J - .intKnum)
                                Next
                                If .intDDD > 0 And .intDHH > 0 Then
                                    NJN = .intDHH + .intJnum - .intKnum
                                    Call sJSetTujyo2(.intNum, .intJnum, .intLEN, .intDDD, NJN)
                                End If

                            End If

                        End With
                    Next
                    '選択用
                    If TeDDS.sDD = 0 OrElse TeDDS.sHH = 0 Then
                    Else
                        ' The full repaint runs only when the source selection had both a day and
                        ' an hour.
                        Call sfrmPaintALL()
                    End If

                    ' Selection fields in TeDDS and TeDDD are cleared after the writes and before
                    ' the views are refreshed.
                    TeDDS.sCC = 0
                    TeDDS.sTT = 0
                    TeDDS.sRR = 0
                    TeDDS.sLL = 0
                    TeDDS.sTC = 0
                    TeDDD.sCC = 0
                    TeDDD.sTT = 0
                    TeDDD.sRR = 0
                    TeDDD.sTC = 0

                    Call sJSSETALL(False) '選択 再表示

                    ' Command10's click handler is invoked directly, then frmTenav3 (when visible)
                    ' and this form are repainted.
                    Call Command10_Click(Command10, New System.EventArgs())
                    If frmTenav3.Visible Then
                        Call frmTenav3.frmTenav3_Paint(frmTenav3)
                    End If
                    frmTenall2_Paint(Me)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Escape (ASCII 27, equal to Keys.Escape) while gintDAME is 1 requests a stop by setting
    ''' gintCHUDAN; other keys change nothing.
    ''' </summary>
    Private Sub PictIcon_KeyPress(ByRef KeyAscii As Integer)

        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub

    Private Sub PictIcon2_KeyPress(ByRef KeyAscii As Integer)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub

    ''' <summary>
    ''' Moving the slider up narrows XMAX by 2; any other change widens it by 2 or 1 without passing
    ''' AIgogo.Narabi, and YMAX is the inverted slider value.
    ''' </summary>
    Private Sub Slider1_ValueChanged(sender As Object, e As EventArgs) Handles Slider1.ValueChanged

        If Not sFin Then Exit Sub
        ' OLDY keeps the previous slider value across calls, starting at 1, and is updated even
        ' while the slider is disabled.
        Static OLDY As Integer = 1
        If Slider1.Enabled = False Then
        Else
            If Slider1.Value > OLDY Then
                ' A value of 3 or less is left as is, so 4 is the smallest value that shrinks.
                If XMAX > 3 Then XMAX -= 2
            Else
                If XMAX + 2 <= AIgogo.Narabi Then
                    XMAX += 2
                ElseIf XMAX + 1 <= AIgogo.Narabi Then
                    XMAX += 1
                End If
            End If
            ' E.g. Minimum 1, Maximum 10, Value 3 gives YMAX 8, so a higher slider means fewer
            ' rows.
            YMAX = Slider1.Maximum - Slider1.Value + Slider1.Minimum
            If Not Slider1.Enabled Then Exit Sub 'webで1が迷惑なやつ
            ' Whenever the grid is narrower than AIgogo.Narabi both flags are reset; both are then
            ' saved with SaveSetting under section SIZE plus sAA of nordaLixT.
            If XMAX < AIgogo.Narabi Then BSFLG = False : iYOKOFLG = 0
            SaveSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
            SaveSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(BSFLG))

            '再表示
            If Xstart + XMAX > AIgogo.Narabi Then
                If XMAX > AIgogo.Narabi Then
                Else
                    Call frmTenall2_Resize(Me, New System.EventArgs())
                    ' Keeps the window from running past the last column: Narabi 20, XMAX 6,
                    ' Xstart 18 gives Xstart 15, and Hbar follows.
                    Xstart = AIgogo.Narabi - XMAX + 1
                    Hbar.Value = Xstart
                End If
            End If

            ' Resize runs for every enabled change, a second time when Xstart was pulled back.
            Call frmTenall2_Resize(Me, New System.EventArgs())
        End If
        OLDY = Slider1.Value
    End Sub

    'フォームの最後にタイマーを発生させてカーソル移動があれば一覧に
    'ダブルクリックしようとして移動すると一覧になる
    Private Sub Timer1_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer1.Tick
        If Not sFin Then Exit Sub
        If Not Visible Then Exit Sub
        ' Enabled here is the form's own property, not Timer1's: the form is disabled on each tick
        ' and re-enabled only when the condition below holds, otherwise it stays disabled until a
        ' later tick gets through.
        Enabled = False
        TimerP = True
        Ystart = Vbar.Value


        ' Proceeds when gintDAME is 0 or a stop was requested, and either there is no BGThread and
        ' no stop pending, or BGThread exists and is not Running (value 0).
        If (gintDAME = 0 OrElse gintCHUDAN = 1) AndAlso ((mdi2019.BGThread Is Nothing AndAlso gintCHUDAN = 0) OrElse (Not mdi2019.BGThread Is Nothing AndAlso mdi2019.BGThread.ThreadState <> 0)) Then
            ' Join blocks the UI thread until Timer1Thr, and then BGThread, has ended; Timer1 is
            ' switched off in between.
            If Me.Timer1Thr IsNot Nothing Then
                If Me.Timer1Thr.ThreadState <> Threading.ThreadState.Stopped Then
                    Me.Timer1Thr.Join()
                End If
            End If
            Timer1.Enabled = False
            If Not mdi2019.BGThread Is Nothing Then
                If mdi2019.BGThread.ThreadState <> Threading.ThreadState.Stopped Then
                    mdi2019.BGThread.Join()
                End If
            End If

            ' Controls whose name contains Pic are re-enabled; InStr returns a nonzero position,
            ' which converts to True.
            Dim ppp As Control
            For Each ppp In Me.Controls
                If InStr(ppp.Name, "Pic") Then ppp.Enabled = True
            Next ppp
            Me.Enabled = True
            TimerP = False
        End If
    End Sub
    '一覧表示

    Private Delegate Sub Settext()
    ''' <summary>
    ''' From a worker thread Timer1SubINV is queued with BeginInvoke and the call returns at once,
    ''' so VokFlg is True again before the redraw may have run; any exception is caught and dropped.
    ''' </summary>
    Public Sub Timer1sub()
        Try
            VokFlg = False
            If Me.InvokeRequired = True Then
                Me.BeginInvoke(New Settext(Sub() Timer1SubINV()))
            Else
                Timer1SubINV()
            End If
        Catch ex As Exception
            ex.Data.Clear()
        End Try
        VokFlg = True
    End Sub
    ''' <summary>
    ''' Draws every cell from (0,0) to (XMAX,YMAX) inclusive into Pic1's bitmap, e.g. XMAX 5 and
    ''' YMAX 7 mean 48 Disp1 calls, then refreshes and calls subSDisp and Disp0; Pic1.Image must
    ''' hold a bitmap, as Graphics.FromImage throws on Nothing.
    ''' </summary>
    Public Sub Timer1SubINV()
        Dim X As Integer
        Dim Y As Integer
        Dim g As Graphics = Graphics.FromImage(Pic1.Image)

        For X = 0 To XMAX
            For Y = 0 To YMAX
                Call Disp1(X, Y, 0, g)
            Next
        Next

        g.Dispose()

        Pic1.Refresh()
        Call subSDisp(0)

        Disp0(0)

        My.Application.DoEvents()
    End Sub


    Private Sub Vbar_Change(newScrollValue As Integer)
        Call subYDisp()

    End Sub
    ''' <summary>
    ''' Dropping onto Vbar clears the sCC and sTT parts of the selection.
    ''' </summary>
    Private Sub Vbar_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    ''' <summary>
    ''' Escape while gintDAME is 1 requests a stop; a NUL character is marked handled.
    ''' </summary>
    Private Sub Vbar_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Vbar.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then

            gintCHUDAN = 1

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    Private Sub Hbar_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles Hbar.Scroll

    End Sub
    ''' <summary>
    ''' Each horizontal change redraws Pic1 and processes pending messages with DoEvents.
    ''' </summary>
    Private Sub Hbar_ValueChanged(sender As Object, e As EventArgs) Handles Hbar.ValueChanged
        Dim newScrollValue As Integer
        If Not sFin Then Exit Sub
        newScrollValue = Hbar.Value
        Hbar_Change(newScrollValue)
        Pic1.Refresh()
        My.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' A scroll that changes the value also raises Hbar2_ValueChanged, which has no sFin check, so
    ''' Hbar2_Change can run from both handlers.
    ''' </summary>
    Private Sub Hbar2_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles Hbar2.Scroll
        Dim newScrollValue As Integer
        If Not sFin Then Exit Sub
        newScrollValue = eventArgs.NewValue
        Call Hbar2_Change(newScrollValue)

    End Sub
    Private Sub Vbar_ValueChanged(sender As Object, e As EventArgs) Handles Vbar.ValueChanged
        Dim newScrollValue As Integer
        If Not sFin Then Exit Sub
        newScrollValue = Vbar.Value
        Call Vbar_Change(newScrollValue)
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each wheel notch of 120 is one step, negated so rolling toward the user moves down: Delta
    ''' -240 gives +2. The step is taken only while the new value stays above 0 and a full
    ''' LargeChange page still fits under Maximum; else it falls back to +1 if the current page
    ''' fits, e.g. Maximum 100, LargeChange 10, Value 89 and +2 gives 90.
    ''' </summary>
    Private Sub frmTenall2_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' マウスホイールの回転量(±120の倍数)から
        '   1クリックあたり120に換算する
        If (Vbar.Value + (e.Delta / -120)) > 0 AndAlso (Vbar.Value + Vbar.LargeChange) + (e.Delta / -120) <= Vbar.Maximum AndAlso ((Vbar.Value + (e.Delta / -120)) <= Vbar.Maximum) Then
            ' Setting Vbar.Value also raises Vbar_ValueChanged, which calls Vbar_Change when sFin
            ' is set, so subYDisp can run twice for one notch.
            Vbar.Value = CInt(Vbar.Value + (e.Delta / -120))
        ElseIf (Vbar.Value + (e.Delta / -120)) > 0 AndAlso (Vbar.Value + Vbar.LargeChange) <= Vbar.Maximum AndAlso Not ((Vbar.Value + 1) > Vbar.Maximum) Then
            Vbar.Value = Vbar.Value + 1
        Else : Exit Sub
        End If

        Call Vbar_Change(Vbar.Value)
        Pic1.Refresh()
        My.Application.DoEvents()
    End Sub

    Private Sub frmTenall2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Call ReDesigner()
        Me.Refresh()
        ' Releasing capture raises Pic1_MouseCaptureChanged if Pic1 held it, which zeroes
        ' IntDRAGMOVE.
        Pic1.Capture = False

        Pic1.Enabled = True
        ' The guide on dragging, double-clicking and right-clicking lessons appears only while
        ' TenaAflg, gintDAME and gintGuideMSG are all 0; setting TenaAflg to 1 makes later Shown
        ' events skip it.
        If TenaAflg = 0 And gintDAME = 0 And gintGuideMSG = 0 Then
            MessageBox.Show(mdi2019, "一覧表示の授業をドラッグして、授業を押し出しながら調整できます。" + vbCr + vbCr + "授業をダブルクリックすると、先生別のＡＩ手直し画面が開きます。" + vbCr + vbCr + "授業を右クリックすると、ＡＩ手直しのショートカットメニューが開きます。" _
                , "ＡＩ手直し", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            TenaAflg = 1
        End If


        _Com1_0.Focus()
    End Sub
    ''' <summary>
    ''' MeDeactivation and MeActivation only set TimerP, the same flag Timer1_Tick sets while it
    ''' waits.
    ''' </summary>
    Public Sub MeDeactivation()
        '通常タイマー停止
        TimerP = True
    End Sub
    Public Sub MeActivation()
        '通常タイマー有効
        TimerP = False
    End Sub

    '入力
    Private Sub frmTenall2_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter

        ' Entering with the left button held while frmTenav3 or frmTenav2 is visible activates
        ' this form; with both visible Activate is called twice.
        If frmTenav3.Visible = True Then
            '先生別必要
            If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then
                Me.Activate()
            End If

        End If

        If frmTenav2.Visible = True Then
            '先生別必要
            If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then
                Me.Activate()
            End If
        End If


    End Sub

    Private Sub Hbar2_ValueChanged(sender As Object, e As EventArgs) Handles Hbar2.ValueChanged
        Dim newScrollValue As Integer
        newScrollValue = Hbar2.Value
        Hbar2_Change(newScrollValue)

    End Sub

    ''' <summary>
    ''' A second event reaching this handler while the first is still inside DoEvents finds sflg1
    ''' True and counts as a double click, as does any event with Clicks = 2; each of the three
    ''' Option2 handlers keeps its own sflg1.
    ''' </summary>
    Private Sub Option2_Mousedown(sender As Object, e As MouseEventArgs) Handles _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown
        '****************
        My.Application.DoEvents()
        Static sflg1 As Boolean = False
        If sflg1 Or e.Clicks = 2 Then
            Option2_DoubleClick(sender, e)
            'ダブルクリックの結果先生IDが決まっているため空白マウス座標のみ行う後にもう一度ダブルクリックが来るように変更2010.03.03
            sflg1 = False
            Exit Sub
        End If
        sflg1 = True
        My.Application.DoEvents()
        sflg1 = False
        '****************
    End Sub

    ''' <summary>
    ''' Same scheme as Option2_Mousedown, with its own static flag and no leading DoEvents.
    ''' </summary>
    Private Sub Option2_MouseUp(sender As Object, e As MouseEventArgs) Handles _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp
        ' ダブルクリックの処理
        '****************
        Static sflg1 As Boolean = False
        If sflg1 Or e.Clicks = 2 Then
            Option2_DoubleClick(sender, e)
            sflg1 = False
            Exit Sub
        End If
        sflg1 = True
        My.Application.DoEvents()
        sflg1 = False
    End Sub

    ''' <summary>
    ''' Same scheme again for MouseClick, with a separate static flag.
    ''' </summary>
    Private Sub Option2_MouseClick(sender As Object, e As MouseEventArgs) Handles _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick
        ' ダブルクリックの処理
        '****************
        Static sflg1 As Boolean = False
        If sflg1 Or e.Clicks = 2 Then
            Option2_DoubleClick(sender, e)
            sflg1 = False
            Exit Sub
        End If
        sflg1 = True
        My.Application.DoEvents()
        sflg1 = False
    End Sub
    Private Sub frmTenall2_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub frmTenall2_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' On activation the window is moved back so neither its top nor its left edge is negative.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0

    End Sub

    Private Sub Pic1_MouseCaptureChanged(sender As Object, e As EventArgs) Handles Pic1.MouseCaptureChanged
        ' Any capture change, including the release in frmTenall2_Shown, resets IntDRAGMOVE to 0.
        IntDRAGMOVE = 0
    End Sub


End Class
