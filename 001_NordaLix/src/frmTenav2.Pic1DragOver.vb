' Handles drag-over and key-press events on the Pic1 grid of frmTenav2. During a drag it turns the
' pointer position into a grid column and row. It scrolls Hbar or Vbar when the pointer lingers
' near an edge, and reads the cell under the pointer from the InTeach, InClass or InRoom arrays,
' chosen by the checked option button. It then picks PictIcnDrg or PictIcnMou by comparing that
' cell's keys with the drag source held in TeDDS. SCflg and SCCount carry the edge state from one
' event to the next.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form

    Dim dragOverRunning As Boolean

    Private Sub _Pic1_0_DragOver(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)

        Dim tRR As Integer, DDHH1 As Integer
        Dim tTT As Integer
        Dim tLL As Integer, iC As Integer, i As Integer, j As Integer, tCC As Integer
        Dim xCT As Integer, SCT As Integer
        Dim stRoom As Integer, stRoomCha As Integer

        ' When both TeDDS.sCC and TeDDS.sTT are zero the handler returns at once, leaving the
        ' scroll state and the cursor untouched.
        If TeDDS.sCC = 0 And TeDDS.sTT = 0 Then Exit Sub
        stRoomCha = 1
        ' A call arriving while dragOverRunning is set is dropped and clears the flag, so the next event runs.
        If dragOverRunning = True Then
            dragOverRunning = False
            Exit Sub
        End If
        dragOverRunning = True

        ' The pointer position is divided by the cell size and truncated, so X = 250 with Xdiff =
        ' 100 gives column 2; only the column is clamped at zero.
        curOptLesxM = Int(X / Xdiff)
        If curOptLesxM < 0 Then curOptLesxM = 0

        curOptLesyM = Int(Y / Ydiff)
        ' SCflg records which edge zone the previous event was in (1 right, 2 left, 3 bottom, 4
        ' top). The first event in a zone only sets SCflg. Later events in the same zone count up,
        ' and once SCCount passes 5 the bar moves one step per event with SCCount held at 5.
        ' Leaving every zone resets both.
        If Hbar.Value < Hbar.Maximum - Hbar.LargeChange + 1 And 15 * Pic1.Width - Xdiff / 2 < X Then
            If SCflg = 1 Then
                SCCount = SCCount + 1
                If SCCount > 5 Then
                    Hbar.Value = Hbar.Value + 1
                    SCCount = 5
                End If
            End If
            SCflg = 1
        ElseIf Hbar.Value > 1 And Xdiff * 1.5 > X Then
            If SCflg = 2 Then
                SCCount = SCCount + 1
                If SCCount > 5 Then
                    Hbar.Value = Hbar.Value - 1
                    SCCount = 5
                End If
            End If
            SCflg = 2
        ElseIf Vbar.Value < Vbar.Maximum - Vbar.LargeChange + 1 And 15 * Pic1.Height - Ydiff / 2 < Y Then
            If SCflg = 3 Then
                SCCount = SCCount + 1
                If SCCount > 5 Then
                    Vbar.Value = Vbar.Value + 1
                    SCCount = 5
                End If
            End If
            SCflg = 3
        ElseIf Vbar.Value > 1 And Ydiff * 1.5 > Y Then
            If SCflg = 4 Then
                SCCount = SCCount + 1
                ' The top edge is slower: after the count passes 15 it drops back to 13, so the
                ' bar moves only on every third event.
                If SCCount > 15 Then
                    Vbar.Value = Vbar.Value - 1
                    SCCount = 13
                End If
            End If
            SCflg = 4
        Else
            SCCount = 0
            SCflg = 0
        End If
        ' True converts to -1, so a non-zero column gives the index curOptLesxM + Xstart - 1
        ' (column 3 with Xstart 2 gives 4), and column 0 gives 0.
        DDHH1 = intNarabiD(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))
        j = intNarabiH(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))

        ' Rows use the same mapping; row 0 yields 0, which is raised to 1 so the first entry is
        ' read.
        iC = ((1 - curOptLesyM - Ystart) * (curOptLesyM <> 0))
        If iC < 1 Then iC = 1
        tLL = iC
        ' The checked option picks the arrays and the mode code passed to subiCTNSet (1, 3 or 4).
        ' Rows beyond gintTeach, gintClass or vRoomNo(0, 0) are skipped.
        If _Option1_0.Checked Then
            If Not iC > gintTeach Then
                Call subiCTNSet(InTeach(iC).DDHH(DDHH1, j), InTeach2(iC).DDHH(DDHH1, j), 1, tLL, stRoom, tCC, iC, SCT, xCT)
            End If
        ElseIf _Option1_1.Checked Then
            If Not tLL > gintClass Then
                Call subiCTNSet(InClass(tLL).DDHH(DDHH1, j), InClass2(tLL).DDHH(DDHH1, j), 3, tLL, stRoom, tCC, iC, SCT, xCT)
            End If
        Else
            If Not iC > vRoomNo(0, 0) Then
                ' vRoomNo row 1 maps the display row to a room index, and row 2 gives the position
                ' within that room's cell.
                stRoom = vRoomNo(1, iC)
                stRoomCha = vRoomNo(2, iC)
                Call subiCTNSet(InRoom(stRoom).DDHH(DDHH1, j), InRoom2(stRoom).DDHH(DDHH1, j), 4, tLL, stRoom, tCC, iC, SCT, xCT)
                ' An intHOPT below 29 means intNum indexes JUGYO; otherwise it indexes Sentaku.
                ' Either branch fills tLL, tCC and iC from a CRLT entry and zeroes the other
                ' index.
                If InRoom2(stRoom).DDHH(DDHH1, j).intHOPT(stRoomCha) < 29 Then
                    SCT = InRoom(stRoom).DDHH(DDHH1, j).intNum(stRoomCha)
                    tLL = JUGYO(SCT).CRLT.intC
                    tCC = JUGYO(SCT).CRLT.intL
                    iC = JUGYO(SCT).CRLT.intT
                    xCT = 0
                    If iC = 0 Then iC = TeDDS.sTT
                    Call subSDisp(iC)
                Else
                    xCT = InRoom(stRoom).DDHH(DDHH1, j).intNum(stRoomCha)
                    ' This finds the CRLT entry for this room whose jFlg has "○" at position
                    ' intKnum. If none matches, i ends one past intCRLTMAX and the first entry is
                    ' used.
                    For i = 1 To Sentaku(xCT).intCRLTMAX
                        If stRoom = Sentaku(xCT).CRLT(i).intR And Mid(Sentaku(xCT).CRLT(i).jFlg, InRoom(stRoom).DDHH(DDHH1, j).intKnum(stRoomCha), 1) = "○" Then Exit For
                    Next
                    If i > Sentaku(xCT).intCRLTMAX Then i = 1
                    tLL = Sentaku(xCT).CRLT(i).intC
                    tCC = Sentaku(xCT).CRLT(i).intL
                    iC = Sentaku(xCT).CRLT(i).intT
                    SCT = 0
                    If iC = 0 Then iC = TeDDS.sTT
                    Call subSDisp(iC)
                End If
            End If
        End If

        ' And binds tighter than Or, so for the source kind in TeDDS.sTC, a mismatch between its
        ' key (sTT, sCC or sRR) and the cell's iC, tLL or stRoom shows PictIcnMou.
        If TeDDS.sTC = 0 And TeDDS.sTT <> iC Or TeDDS.sTC = 1 And TeDDS.sCC <> tLL Or TeDDS.sTC = 2 And TeDDS.sRR <> stRoom Then
            System.Windows.Forms.Cursor.Current = PictIcnMou
        ElseIf TeDDS.sTC = 1 Or TeDDS.sTC = 0 Then
            ' Otherwise only the key of the displayed option is compared, and a match gives
            ' PictIcnDrg.
            If _Option1_0.Checked And TeDDS.sTT <> iC Or _Option1_1.Checked And TeDDS.sCC <> tLL Then
                System.Windows.Forms.Cursor.Current = PictIcnMou
            Else
                System.Windows.Forms.Cursor.Current = PictIcnDrg
            End If
        ElseIf TeDDS.sTC = 2 Then
            If _Option1_2.Checked And TeDDS.sRR <> stRoom Or _Option1_1.Checked And TeDDS.sCC <> tLL Or _Option1_0.Checked And TeDDS.sTT <> iC Then
                System.Windows.Forms.Cursor.Current = PictIcnMou
            Else
                System.Windows.Forms.Cursor.Current = PictIcnDrg
            End If
        ElseIf TeDDS.sTC = 9 Then
            If _Option1_0.Checked And TeDDS.sTT <> iC Or _Option1_1.Checked And TeDDS.sCC <> tLL Or _Option1_2.Checked And TeDDS.sRR <> stRoom Then
                System.Windows.Forms.Cursor.Current = PictIcnMou
            Else
                System.Windows.Forms.Cursor.Current = PictIcnDrg
            End If
        Else
            ' Any other sTC value gets PictIcnDrg.
            System.Windows.Forms.Cursor.Current = PictIcnDrg
        End If
        dragOverRunning = False
    End Sub

    Private Sub _Pic1_0_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)
        ' Escape sets gintCHUDAN only while gintDAME is 1; otherwise the key is ignored.
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub
End Class
