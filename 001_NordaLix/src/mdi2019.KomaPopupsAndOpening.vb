' Runs the context menus of the MDI main form: opening handlers enable or disable items from the
' current state, closing handlers clear TeDDS and TeDDD when a menu is dismissed, and click
' handlers add or delete entries of a JUGYO or Sentaku record. The add and delete handlers read
' the current selection from TENAOSI.TeMigi, pick JUGYO when sSJ is 1 and Sentaku otherwise, and
' edit the parallel intDnum, intHnum, intHOPT, intJnum and intKnum arrays together with the jFlg
' strings. After their edits they call MainAndSub.sJSSETALL(True) and then sfrmPaintALL so the
' other views show the change. Cell copy and paste find their grid through MenuGrid. The MDI child
' handler keeps an activated child restored and not above or left of the client area.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Friend Class mdi2019
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected block of sLEN entries from the chosen record, counting the edit in
    ''' TesuCNT and ItteCount and setting gintUpdateFlg first.
    ''' </summary>
    Private Sub pop2komaDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pop2komaDel.Click
        Dim i, j, o As Integer

        ' sj and ss both come from sJJ; one indexes JUGYO, the other Sentaku.
        Dim sc As Integer = TENAOSI.TeMigi.sCC
        Dim sr As Integer = TENAOSI.TeMigi.sRR
        Dim sl As Integer = TENAOSI.TeMigi.sLL
        Dim st As Integer = TENAOSI.TeMigi.sTT
        Dim sj As Integer = TENAOSI.TeMigi.sJJ
        Dim ss As Integer = TENAOSI.TeMigi.sJJ

        ' The guard needs positive sCC and sLL; a zero sTT is accepted only when gSPFlg is 5, and
        ' a zero sRR only when gSPFlg2 is 5. If it fails, nothing is edited but the refresh at the
        ' end still runs.
        If sc > 0 And (st > 0 Or gSPFlg = 5) And (sr > 0 Or gSPFlg2 = 5) And sl > 0 Then

            If TENAOSI.TeMigi.sSJ = 1 Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                ' sItteJ runs before any array is changed, so whatever it reads from JUGYO(sj)
                ' still holds the state before deletion.
                Call sItteJ(sj)
                ' When sjNUM equals numMAX the block is at the end, so nothing shifts: slots sKnum
                ' - sLEN + 1 to numMAX are zeroed and numMAX drops by that count. Example: sKnum
                ' 5, sLEN 2, numMAX 5 clears slots 4 and 5 and leaves numMAX 3.
                If TENAOSI.TeMigi.sjNUM = JUGYO(sj).JYU.numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To JUGYO(sj).JYU.numMAX
                        j += 1
                        JUGYO(sj).JYU.intDnum(i) = 0
                        JUGYO(sj).JYU.intHnum(i) = 0
                        JUGYO(sj).JYU.intHOPT(i) = 0
                        JUGYO(sj).JYU.intJnum(i) = 0
                        JUGYO(sj).JYU.intKnum(i) = 0
                    Next
                    JUGYO(sj).JYU.numMAX -= j
                Else

                    j = 0
                    ' Otherwise each slot from sjNUM on takes the slot sLEN above it, with intJnum
                    ' and intKnum lowered by sLEN to match the move. j counts slots whose intJnum
                    ' equals sjNUM; the test reads slot i before it is overwritten, and the
                    ' ascending loop only copies from higher slots. Example: numMAX 6, sjNUM 2,
                    ' sLEN 2, slots 2 and 3 with Jnum 2: slots 2 to 4 take 4 to 6, slots 5 and 6
                    ' are zeroed, j is 2, numMAX becomes 4.
                    For i = TENAOSI.TeMigi.sjNUM To JUGYO(sj).JYU.numMAX
                        If JUGYO(sj).JYU.intJnum(i) = TENAOSI.TeMigi.sjNUM Then j = j + 1
                        ' A slot below numMAX - sLEN + 1 still has a source inside the list; from
                        ' that slot upward there is none, so it is zeroed.
                        If i < JUGYO(sj).JYU.numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            JUGYO(sj).JYU.intDnum(i) = JUGYO(sj).JYU.intDnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intHnum(i) = JUGYO(sj).JYU.intHnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intHOPT(i) = JUGYO(sj).JYU.intHOPT(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intJnum(i) = JUGYO(sj).JYU.intJnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            JUGYO(sj).JYU.intKnum(i) = JUGYO(sj).JYU.intKnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                        Else
                            JUGYO(sj).JYU.intDnum(i) = 0
                            JUGYO(sj).JYU.intHnum(i) = 0
                            JUGYO(sj).JYU.intHOPT(i) = 0
                            JUGYO(sj).JYU.intJnum(i) = 0
                            JUGYO(sj).JYU.intKnum(i) = 0
                            ' JUGYO has a single CRLT record; its jFlg character at each zeroed
                            ' slot becomes a full-width space.
                            Mid(JUGYO(sj).CRLT.jFlg, i, 1) = "　"
                        End If

                    Next

                    JUGYO(sj).JYU.numMAX -= j

                End If

            Else

                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                ' sItteS runs before the Sentaku arrays change, just as sItteJ does for JUGYO.
                Call sItteS(ss)
                If TENAOSI.TeMigi.sjNUM = Sentaku(ss).JYU.numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To Sentaku(ss).JYU.numMAX
                        j += 1
                        Sentaku(ss).JYU.intDnum(i) = 0
                        Sentaku(ss).JYU.intHnum(i) = 0
                        Sentaku(ss).JYU.intHOPT(i) = 0
                        Sentaku(ss).JYU.intJnum(i) = 0
                        Sentaku(ss).JYU.intKnum(i) = 0
                    Next
                    Sentaku(ss).JYU.numMAX -= j
                Else

                    j = 0
                    ' Same shift and count as the JUGYO case, but Sentaku holds intCRLTMAX CRLT
                    ' records, each with its own jFlg string.
                    For i = TENAOSI.TeMigi.sjNUM To Sentaku(ss).JYU.numMAX
                        If Sentaku(ss).JYU.intJnum(i) = TENAOSI.TeMigi.sjNUM Then j = j + 1
                        If i < Sentaku(ss).JYU.numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            Sentaku(ss).JYU.intDnum(i) = Sentaku(ss).JYU.intDnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intHnum(i) = Sentaku(ss).JYU.intHnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intHOPT(i) = Sentaku(ss).JYU.intHOPT(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intJnum(i) = Sentaku(ss).JYU.intJnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            Sentaku(ss).JYU.intKnum(i) = Sentaku(ss).JYU.intKnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            For o = 1 To Sentaku(ss).intCRLTMAX
                                ' Every CRLT record's jFlg character moves down by sLEN in step
                                ' with the arrays.
                                Mid(Sentaku(ss).CRLT(o).jFlg, i, 1) = Mid(Sentaku(ss).CRLT(o).jFlg, i + TENAOSI.TeMigi.sLEN, 1)
                            Next o
                        Else
                            Sentaku(ss).JYU.intDnum(i) = 0
                            Sentaku(ss).JYU.intHnum(i) = 0
                            Sentaku(ss).JYU.intHOPT(i) = 0
                            Sentaku(ss).JYU.intJnum(i) = 0
                            Sentaku(ss).JYU.intKnum(i) = 0
                            For o = 1 To Sentaku(ss).intCRLTMAX
                                ' Vacated slots get a half-width space in each Sentaku jFlg
                                ' string.
                                Mid(Sentaku(ss).CRLT(o).jFlg, i, 1) = " "
                            Next o
                        End If
                    Next

                    Sentaku(ss).JYU.numMAX -= j

                    If Sentaku(ss).JYU.numMAX < 0 Then
                        Sentaku(ss).JYU.numMAX = Sentaku(ss).JYU.numMAX
                    End If

                End If
            End If
        End If
        ' The refresh runs on every path, including when the guard failed.
        MainAndSub.sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL()

    End Sub

    ''' <summary>
    ''' sender is typed Object, so Owner and SourceControl are late-bound. This needs Option Strict
    ''' Off. SourceControl is the control that was right-clicked; Mono sets it only for a control's
    ''' own ContextMenuStrip, so for popupJyugyo and popupSJyugyo, which their grids show
    ''' themselves, the grid is that of the menu. Both cell items take their grid from here.
    ''' </summary>
    Private Function MenuGrid(ByVal sender As Object) As Object
        ' The result is whatever SourceControl holds, so both callers test it for DBDataGridView
        ' before using it.
        Return If(sender.Owner.SourceControl, If(sender.Owner Is popupJyugyo, frmJyugyo.grdJyu, frmSJyugyo.grdSJyu))
    End Function

    Private Sub CopyToClipB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipB.Click
        Dim src As Object = MenuGrid(sender)
        If TypeOf src Is DBDataGridView Then  'expected behavior - it is the DataGridView instance that owns this context menu
            Dim dg As DBDataGridView = src
            ' With no cells selected the clipboard keeps its previous content.
            If Not dg.SelectedCells Is Nothing AndAlso dg.SelectedCells.Count > 0 Then
                Clipboard.SetDataObject(dg.GetClipboardContent)
            End If
        End If
    End Sub

    Private Sub PasteFromClipB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteFromClipB.Click
        Dim src As Object = MenuGrid(sender)
        If TypeOf src Is DBDataGridView Then
            Dim dg As DBDataGridView = src
            ' The argument 1 goes to PasteData as it is; this handler adds no selection check of
            ' its own.
            dg.PasteData(1)
        End If
    End Sub

    Private Sub POPJCelCOPY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles POPJCelCOPY.Click
        ' This reuses the grid handler, on frmJyugyo's grid.
        CopyToClipB_Click(sender, e)
    End Sub

    Private Sub POPJCelPASTE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles POPJCelPASTE.Click
        ' Paste counterpart of POPJCelCOPY; MenuGrid picks the grid from the menu that owns the
        ' item.
        PasteFromClipB_Click(sender, e)
    End Sub

    Private Sub PopDGV_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopDGV.Opening
        ' sender is late-bound here as well. When SourceControl is not a DBDataGridView, both
        ' items keep the Enabled state from the previous opening.
        If TypeOf sender.SourceControl Is DBDataGridView Then
            Dim dg As DBDataGridView = sender.SourceControl
            If Not dg.SelectedCells Is Nothing AndAlso dg.SelectedCells.Count > 0 Then
                CopyToClipB.Enabled = True
                PasteFromClipB.Enabled = True
            Else
                CopyToClipB.Enabled = False
                PasteFromClipB.Enabled = False
            End If
        End If

    End Sub

    Private Sub mdi2019_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' ActiveMdiChild can be Nothing when this event fires, so each step checks it again.
        If Not Me.ActiveMdiChild Is Nothing Then
            If Me.ActiveMdiChild.WindowState = FormWindowState.Minimized Then
                Me.ActiveMdiChild.WindowState = FormWindowState.Normal
            End If
        End If

        If Not Me.ActiveMdiChild Is Nothing Then
            ' A negative Top or Left is set to 0 so the child's top-left corner stays inside the
            ' client area.
            If Me.ActiveMdiChild.Top < 0 Then
                Me.ActiveMdiChild.Top = 0
            End If
        End If

        If Not Me.ActiveMdiChild Is Nothing Then
            If Me.ActiveMdiChild.Left < 0 Then
                Me.ActiveMdiChild.Left = 0
            End If
        End If
    End Sub

    Private Sub popITIRAN_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles popITIRAN.Closing


        ' On any reason other than an item click, such as a click outside or Escape, TeDDS and
        ' TeDDD are cleared; after an item click they stay as they are for the chosen item.
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            sTeTCRTClear(TeDDS)
            sTeTCRTClear(TeDDD)
        End If

    End Sub

    Private Sub popupSJyugyo_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupSJyugyo.Opening
        ' popSINDEX past intCRLTMAX of the Sentaku picked by popSENNO points beyond its last CRLT
        ' record, so delete, edit and cut are disabled.
        If popupDEF1.popSINDEX > Sentaku(popupDEF1.popSENNO).intCRLTMAX Then
            popSJDEL.Enabled = False
            popSJEDIT.Enabled = False
            popSJCUT.Enabled = False
        Else
            popSJDEL.Enabled = True
            popSJEDIT.Enabled = True
            popSJCUT.Enabled = True
        End If
    End Sub

    Private Sub popITIRANN_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles popITIRANN.Closing


        ' Unlike popITIRAN, only TeDDS is cleared, and only when the menu closes for a reason
        ' other than an item click.
        If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then

        Else

            sTeTCRTClear(TeDDS)

        End If

    End Sub

    Private Sub popITIRAN_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popITIRAN.Opening
        ' pop1Kanren is enabled on every opening; pop1Kinsei follows the first Option1 button of
        ' frmTenall2.
        pop1Kanren.Enabled = True

        If frmTenall2.Option1(0).Checked = True Then
            pop1Kinsei.Enabled = True
        Else
            pop1Kinsei.Enabled = False

        End If
        ' The form holding the control that showed the menu is raised and focused while the menu
        ' opens.
        popITIRAN.SourceControl.FindForm().BringToFront()
        popITIRAN.SourceControl.FindForm().Focus()

    End Sub

    Private Sub popITIRANN_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popITIRANN.Opening

        ' The three items are disabled only when all four of sCC, sLL, sRR and sTT are 0; any
        ' nonzero one enables them.
        If TENAOSI.TeMigi.sCC = 0 And TENAOSI.TeMigi.sLL = 0 And TENAOSI.TeMigi.sRR = 0 And TENAOSI.TeMigi.sTT = 0 Then
            pop2Jyugyou.Enabled = False
            pop2Koma.Enabled = False
            pop2Kanren.Enabled = False
        Else
            pop2Jyugyou.Enabled = True
            pop2Koma.Enabled = True
            pop2Kanren.Enabled = True
        End If

        ' Mono sets SourceControl only for a control's own ContextMenuStrip; this menu is shown
        ' by frmTenall2 alone.
        Dim shownFrom As Control = If(popITIRANN.SourceControl, frmTenall2)
        shownFrom.FindForm().BringToFront()
        shownFrom.FindForm().Focus()
    End Sub

    ''' <summary>
    ''' Same deletion as pop2komaDel_Click, but pop1Hazusi_Click runs first, and neither the
    ''' counters, gintUpdateFlg, sItteJ nor sItteS are touched. The TeMigi values below are read
    ''' after that call returns, so they reflect whatever it left.
    ''' </summary>
    Private Sub Pop1komaDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pop1komaDel.Click
        Call pop1Hazusi_Click(sender, e)
        Dim i, j, o As Integer

        Dim sc As Integer = TENAOSI.TeMigi.sCC
        Dim sr As Integer = TENAOSI.TeMigi.sRR
        Dim sl As Integer = TENAOSI.TeMigi.sLL
        Dim st As Integer = TENAOSI.TeMigi.sTT
        Dim sj As Integer = TENAOSI.TeMigi.sJJ
        Dim ss As Integer = TENAOSI.TeMigi.sJJ

        If sc > 0 And (st > 0 Or gSPFlg = 5) And (sr > 0 Or gSPFlg2 = 5) And sl > 0 Then

            If TENAOSI.TeMigi.sSJ = 1 Then
                If TENAOSI.TeMigi.sjNUM = JUGYO(sj).JYU.numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To JUGYO(sj).JYU.numMAX
                        j += 1
                        JUGYO(sj).JYU.intDnum(i) = 0
                        JUGYO(sj).JYU.intHnum(i) = 0
                        JUGYO(sj).JYU.intHOPT(i) = 0
                        JUGYO(sj).JYU.intJnum(i) = 0
                        JUGYO(sj).JYU.intKnum(i) = 0
                    Next
                    JUGYO(sj).JYU.numMAX -= j
                Else

                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To JUGYO(sj).JYU.numMAX
                        If JUGYO(sj).JYU.intJnum(i) = TENAOSI.TeMigi.sjNUM Then j = j + 1
                        If i < JUGYO(sj).JYU.numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            JUGYO(sj).JYU.intDnum(i) = JUGYO(sj).JYU.intDnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intHnum(i) = JUGYO(sj).JYU.intHnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intHOPT(i) = JUGYO(sj).JYU.intHOPT(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(sj).JYU.intJnum(i) = JUGYO(sj).JYU.intJnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            JUGYO(sj).JYU.intKnum(i) = JUGYO(sj).JYU.intKnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                        Else
                            JUGYO(sj).JYU.intDnum(i) = 0
                            JUGYO(sj).JYU.intHnum(i) = 0
                            JUGYO(sj).JYU.intHOPT(i) = 0
                            JUGYO(sj).JYU.intJnum(i) = 0
                            JUGYO(sj).JYU.intKnum(i) = 0
                            Mid(JUGYO(sj).CRLT.jFlg, i, 1) = "　"
                        End If

                    Next

                    JUGYO(sj).JYU.numMAX -= j

                End If

            Else
                If TENAOSI.TeMigi.sjNUM = Sentaku(ss).JYU.numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To Sentaku(ss).JYU.numMAX
                        j += 1
                        Sentaku(ss).JYU.intDnum(i) = 0
                        Sentaku(ss).JYU.intHnum(i) = 0
                        Sentaku(ss).JYU.intHOPT(i) = 0
                        Sentaku(ss).JYU.intJnum(i) = 0
                        Sentaku(ss).JYU.intKnum(i) = 0
                    Next
                    Sentaku(ss).JYU.numMAX -= j
                Else

                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To Sentaku(ss).JYU.numMAX
                        ' j counts slots whose intJnum equals sjNUM before they are overwritten,
                        ' and numMAX later drops by j, not by sLEN.
                        If Sentaku(ss).JYU.intJnum(i) = TENAOSI.TeMigi.sjNUM Then j = j + 1
                        If i < Sentaku(ss).JYU.numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            Sentaku(ss).JYU.intDnum(i) = Sentaku(ss).JYU.intDnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intHnum(i) = Sentaku(ss).JYU.intHnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intHOPT(i) = Sentaku(ss).JYU.intHOPT(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(ss).JYU.intJnum(i) = Sentaku(ss).JYU.intJnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            Sentaku(ss).JYU.intKnum(i) = Sentaku(ss).JYU.intKnum(i + TENAOSI.TeMigi.sLEN) - TENAOSI.TeMigi.sLEN
                            For o = 1 To Sentaku(ss).intCRLTMAX
                                Mid(Sentaku(ss).CRLT(o).jFlg, i, 1) = Mid(Sentaku(ss).CRLT(o).jFlg, i + TENAOSI.TeMigi.sLEN, 1)
                            Next o
                        Else
                            Sentaku(ss).JYU.intDnum(i) = 0
                            Sentaku(ss).JYU.intHnum(i) = 0
                            Sentaku(ss).JYU.intHOPT(i) = 0
                            Sentaku(ss).JYU.intJnum(i) = 0
                            Sentaku(ss).JYU.intKnum(i) = 0
                            For o = 1 To Sentaku(ss).intCRLTMAX
                                Mid(Sentaku(ss).CRLT(o).jFlg, i, 1) = " "
                            Next o
                        End If
                    Next

                    Sentaku(ss).JYU.numMAX -= j

                    If Sentaku(ss).JYU.numMAX < 0 Then
                        Sentaku(ss).JYU.numMAX = Sentaku(ss).JYU.numMAX
                    End If

                End If
            End If
        End If
        MainAndSub.sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL()
    End Sub


    ''' <summary>
    ''' Adds one entry to the selected record under the same guard as the delete handlers, counting
    ''' the edit and calling sItteJ or sItteS before changing anything.
    ''' </summary>
    Private Sub Pop2komaAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pop2komaAdd.Click

        Dim i, j, o As Integer

        Dim sc As Integer = TENAOSI.TeMigi.sCC
        Dim sr As Integer = TENAOSI.TeMigi.sRR
        Dim sl As Integer = TENAOSI.TeMigi.sLL
        Dim st As Integer = TENAOSI.TeMigi.sTT
        Dim sj As Integer = TENAOSI.TeMigi.sJJ
        Dim ss As Integer = TENAOSI.TeMigi.sJJ

        If sc > 0 And (st > 0 Or gSPFlg = 5) And (sr > 0 Or gSPFlg2 = 5) And sl > 0 Then

            If TENAOSI.TeMigi.sSJ = 1 Then

                ' 32 is the most entries a record may hold; at that limit a message box tells the
                ' user that this record cannot grow and to register a separate one, and only the
                ' refresh runs.
                If JUGYO(sj).JYU.numMAX < 32 Then

                    TesuCNT += 1
                    ItteCount += 1
                    gintUpdateFlg = 1
                    Call sItteJ(sj)
                    i = JUGYO(sj).JYU.numMAX
                    JUGYO(sj).JYU.numMAX += 1
                    ' For JUGYO every slot up to the new numMAX is renumbered so intJnum and
                    ' intKnum equal the slot index, intHOPT becomes 10 and the jFlg character
                    ' becomes ○; higher slots copy intJnum, intKnum and intHOPT from JUGYO(0).
                    ' Example: numMAX 3 becomes 4, so slots 1 to 4 get Jnum and Knum 1 to 4.
                    ' intDnum and intHnum keep their values.
                    For o = 1 To 32
                        If o <= JUGYO(sj).JYU.numMAX Then
                            Mid(JUGYO(sj).CRLT.jFlg, o, 1) = "○"
                            JUGYO(sj).JYU.intJnum(o) = o
                            JUGYO(sj).JYU.intKnum(o) = o
                            JUGYO(sj).JYU.intHOPT(o) = 10
                            JUGYO(sj).JYU.intHOPT(o) = 10
                        Else
                            JUGYO(sj).JYU.intJnum(o) = JUGYO(0).JYU.intJnum(o)
                            JUGYO(sj).JYU.intKnum(o) = JUGYO(0).JYU.intKnum(o)
                            JUGYO(sj).JYU.intHOPT(o) = JUGYO(0).JYU.intHOPT(o)

                        End If
                    Next
                Else
                    MsgBox("この授業はこれ以上増やすことができません。別途授業を登録してください。")
                End If

            Else

                ' For Sentaku only the new last slot is written: intDnum and intHnum 0, intHOPT
                ' 30, intJnum and intKnum equal to its index, and ○ at that position in every CRLT
                ' record's jFlg. Example: numMAX 5 gives slot 6 with Jnum and Knum 6; slots 1 to 5
                ' keep their values.
                If Sentaku(ss).JYU.numMAX < 32 Then
                    TesuCNT += 1
                    ItteCount += 1
                    gintUpdateFlg = 1
                    Call sItteS(ss)
                    Sentaku(ss).JYU.numMAX += 1
                    i = Sentaku(ss).JYU.numMAX
                    Sentaku(ss).JYU.intDnum(i) = 0
                    Sentaku(ss).JYU.intHnum(i) = 0
                    Sentaku(ss).JYU.intHOPT(i) = 30
                    Sentaku(ss).JYU.intJnum(i) = i
                    Sentaku(ss).JYU.intKnum(i) = i

                    For j = 1 To Sentaku(ss).intCRLTMAX
                        Mid(Sentaku(ss).CRLT(j).jFlg, i, 1) = "○"
                    Next j
                Else
                    MsgBox("この授業はこれ以上増やすことができません。別途授業を登録してください。")
                End If

            End If
        End If
        MainAndSub.sJSSETALL(True)
        Call MainAndSub.sfrmPaintALL()
    End Sub

    Private Sub popITIRANK_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popITIRANK.Opening

        ' Mono sets SourceControl only for a control's own ContextMenuStrip; this menu is shown
        ' by frmTenav3 alone.
        Dim shownFrom As Control = If(popITIRANK.SourceControl, frmTenav3)
        ' The form of the control that showed the menu is raised and focused before the items are
        ' set.
        shownFrom.FindForm().BringToFront()

        shownFrom.FindForm().Focus()

        ' sCRLT 3 disables the five items below; only 4 enables pop1KinseiK. So 3 leaves all six
        ' off, 4 turns all six on, and other values enable the five and leave pop1KinseiK off.
        If TeDDS.sCRLT = 3 Then

            pop1HazusiK.Enabled = False
            pop1HuriK.Enabled = False
            pop1idoK.Enabled = False
            pop1JyugyouK.Enabled = False
            pop1TuKakuK.Enabled = False

        Else

            pop1HazusiK.Enabled = True
            pop1HuriK.Enabled = True
            pop1idoK.Enabled = True
            pop1JyugyouK.Enabled = True
            pop1TuKakuK.Enabled = True

        End If

        If TeDDS.sCRLT = 4 Then

            pop1KinseiK.Enabled = True

        Else

            pop1KinseiK.Enabled = False

        End If

    End Sub

    Private Sub Pop1komaAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pop1komaAdd.Click
        ' Adding from this menu goes through Pop2komaAdd_Click, with the same guard, limit and
        ' refresh.
        Call Pop2komaAdd_Click(sender, e)
    End Sub

    Private Sub popupSentakuA_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupSentakuA.Opening
        ' Paste is offered only while cutSAFLG is nonzero.
        If cutSAFLG = 0 Then
            popSAPASTE.Enabled = False
        Else
            popSAPASTE.Enabled = True
        End If
    End Sub

End Class
