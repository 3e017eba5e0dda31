' Handles a mouse press on the Pic1 grid. It turns the pressed pixel into a column and row and
' builds a cursor-sized icon of that cell. It then looks up the entry at that cell in the InTeach,
' InClass or InRoom tables, chosen by whichever option button is checked. The result is written
' into the shared TeDDS record, with TeMigi and TeBlue snapshots taken at fixed points; TeDDD is
' cleared at the start and afterwards only has single fields zeroed by the mask checks. Many exits
' clear TeDDS, so a cleared TeDDS means nothing was picked, and only a press that passes every
' check reaches the final row redraw.
Option Strict Off
Option Explicit On

Imports NordaLix.定義
Imports NordaLix.TENAOSI

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Exits before touching any shared state on the middle button or when IsRestrictedWindow is
    ''' set; because Or evaluates both sides, IsRestrictedWindow is read on every press.
    ''' </summary>
    Private Sub Pic1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Middle Or IsRestrictedWindow Then Exit Sub
        ' Integer division maps MouseButtons.Left (&H100000) to 1 and MouseButtons.Right
        ' (&H200000) to 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' ShiftKeyDown is True or False, and CInt(True) is -1, so Abs turns the key state into 1
        ' or 0.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' g8 draws into Pic1's current image and is used only for the row redraw at the end; Using
        ' disposes it on every early Exit Sub as well.
        Using g8 As Graphics = Graphics.FromImage(Me.Pic1.Image)
        Pic1DGI = PictIcnDrg
        ' Both records start cleared, so any exit below leaves nothing from a previous press.
        Call sTeTCRTClear(TeDDS)
        Call sTeTCRTClear(TeDDD)

        ' sSJ starts at 0; the sLEN count near the end reads JUGYO only if sSJ is 1 by then,
        ' otherwise Sentaku.
        TeDDS.sSJ = 0

        ' TeMigi and TeBlue begin as snapshots of the cleared TeDDS and are refreshed after each
        ' successful lookup.
        TeMigi = TenaDDSClones(TeDDS)
        TeBlue = TenaDDSClones(TeDDS)

        Dim kR As Integer
        Dim jR As Integer
        Dim cR As Integer
        Dim dR As Integer
        Dim WR As Integer
        Dim SMR As Integer
        Dim Hreach2 As Integer

        Dim ilic As Integer
        Dim iRR As Integer
        Dim iRk As Integer

        Dim iJJtmp As Integer = 0
        Dim iOPTtmp As Integer = 0

        iRk = 1

        ' Int floors, so with Xdiff 40 a press at X = 130 gives column 3; a negative X would give
        ' a negative column, hence the clamp to 0. The row below is not clamped.
        curOptLesxMS = VB.Int(X / Xdiff)
        If curOptLesxMS < 0 Then curOptLesxMS = 0

        curOptLesyMS = VB.Int(Y / Ydiff)

        ' Xdiff, Ydiff and P1FS are swapped to cursor size so Disp1 renders the pressed cell into
        ' DispIcn for IcnMakeT2, then all three are restored. They must be restored before the
        ' Disp1 loop at the end, or the grid would be redrawn at cursor scale.
        DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
        GRPICN = System.Drawing.Graphics.FromImage(DispIcn)
        SplitFlg = True
        GRPICN.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        Dim Xd1 As Single = Xdiff
        Dim Yd1 As Single = Ydiff
        Dim Xf1 As Single = P1FS
        Xdiff = SystemInformation.CursorSize.Width
        Ydiff = SystemInformation.CursorSize.Height
        ' The font size scales with the cell height: P1FS 12, old Ydiff 24 and cursor height 32
        ' give 16.
        P1FS = P1FS * Ydiff / Yd1
        Call Disp1(curOptLesxMS, curOptLesyMS, 0, GRPICN)

        IcnMakeT2(NewIcn, DispIcn, Me)

        Xdiff = Xd1
        Ydiff = Yd1
        P1FS = Xf1
        GRPICN.Dispose()
        SplitFlg = False

        ' A True comparison is -1 in VB, so a nonzero column yields curOptLesxMS + Xstart - 1
        ' (column 3 with Xstart 2 gives 4) and column 0 yields 0; that index is looked up in
        ' intNarabiD and intNarabiH to get sDD and sHH.
        TeDDS.sDD = intNarabiD(((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0)))
        TeDDS.sHH = intNarabiH(((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0)))
        ' Negative table values are clamped so sDD and sHH can be used as DDHH indexes.
        If TeDDS.sDD < 0 Then TeDDS.sDD = 0
        If TeDDS.sHH < 0 Then TeDDS.sHH = 0

        ' iNM(0,0) acts as a switch: only when it is nonzero does a positive iNM value at the
        ' pressed cell cancel the press, and this exit comes before Xon and Yon are recorded.
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(TeDDS.sDD, TeDDS.sHH) > 0 Then
            Exit Sub
        End If

        ' The press position and Shift state are stored in form-level fields that this handler
        ' does not read again.
        Xon = X
        Yon = Y
        TeDDS.Shift = Shift
        TeDDD.Shift = Shift

        ' The option buttons pick the lookup tables: InTeach/InTeach2 with sTC 0, InClass/InClass2
        ' with sTC 1, otherwise InRoom/InRoom2 with sTC 2.
        If _Option1_0.Checked Then
            TeDDS.sTC = 0
            ' Same mapping as the column: a nonzero row r gives r + Ystart - 1, and row 0 gives 0,
            ' which then fails the range check.
            TeDDS.sTT = ((1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0))
            TeMigi = TenaDDSClones(TeDDS)
            ' Only rows mapping to 1..gintTeach are accepted here; any other row aborts the press.
            If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                TeDDS.sTT = 0
                Exit Sub
            Else
                ' An intNum(0) of 0 marks an empty cell, so there is nothing to pick.
                If InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                Else
                    ' intHOPT(1) selects one of five paths: below 19, and 30 to 38, continue to
                    ' the mask checks; 19 to 28, exactly 29, and 39 to 48 fill TeDDS, refresh
                    ' TeMigi, then clear both records and exit; 49 and above just clear and exit.
                    ' For example, 35 goes through the Sentaku search, while 25 exits after
                    ' sTeJJCRSTSet.
                    If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                        TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                    Else
                        If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then
                            TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                            TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                            TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                            TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                            ' Finds the first CRLT entry whose intT equals sTT and whose jFlg has
                            ' "○" at character position intKnum(1).
                            For jR = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(jR).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(jR).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                    Exit For
                                End If
                            Next jR
                            ' When nothing matches, the For variable ends at intCRLTMAX + 1, so
                            ' the first entry is used instead.
                            If jR > Sentaku(TeDDS.sJJ).intCRLTMAX Then jR = 1
                            Call sTeSSCRSTSet(TeDDS, jR)
                            TeMigi = TenaDDSClones(TeDDS)
                        Else
                            If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                                TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                                Call sTeJJCRSTSet(TeDDS)
                                TeMigi = TenaDDSClones(TeDDS)
                                ' TeMigi is refreshed before the clear, so on these exit paths it
                                ' still holds the looked-up entry while TeDDS reads as nothing
                                ' picked.
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            Else
                                If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then
                                    TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                    TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                    TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                    TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                                    For jR = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(jR).intT And Mid(Sentaku(TeDDS.sJJ).CRLT(jR).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                            Exit For
                                        End If
                                    Next jR
                                    If jR > Sentaku(TeDDS.sJJ).intCRLTMAX Then jR = 1
                                    Call sTeSSCRSTSet(TeDDS, jR)
                                    TeMigi = TenaDDSClones(TeDDS)
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                Else
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' iJJtmp and iOPTtmp carry the picked entry and its option code into the mask checks,
            ' which run after all three branches.
            iJJtmp = TeDDS.sJJ
            iOPTtmp = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
        ElseIf _Option1_1.Checked Then
            TeDDS.sTC = 1
            TeDDS.sCC = ((1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0))
            TeMigi = TenaDDSClones(TeDDS)
            ' Only rows mapping to 1..gintClass are accepted as class rows.
            If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            Else
                If InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                Else
                    ' The same five-way split on intHOPT(1) as the teacher branch, but the Sentaku
                    ' search matches CRLT intC against sCC.
                    If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                        TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                    Else
                        If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then
                            TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                            TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                            TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                            TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                            For jR = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(jR).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(jR).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                    Exit For
                                End If
                            Next jR
                            If jR > Sentaku(TeDDS.sJJ).intCRLTMAX Then jR = 1
                            Call sTeSSCRSTSet(TeDDS, jR)
                            TeMigi = TenaDDSClones(TeDDS)
                        Else
                            If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                                TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                                Call sTeJJCRSTSet(TeDDS)
                                TeMigi = TenaDDSClones(TeDDS)
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            Else
                                If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then
                                    TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                    TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                    TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                    TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                                    For jR = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(jR).intC And Mid(Sentaku(TeDDS.sJJ).CRLT(jR).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                            Exit For
                                        End If
                                    Next jR
                                    If jR > Sentaku(TeDDS.sJJ).intCRLTMAX Then jR = 1
                                    Call sTeSSCRSTSet(TeDDS, jR)
                                    TeMigi = TenaDDSClones(TeDDS)
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                Else
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            iJJtmp = TeDDS.sJJ
            iOPTtmp = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
        Else
            TeDDS.sTC = 2
            ' vRoomNo maps the same row index to iRR (first index 1) and iRk (first index 2). iRk
            ' then replaces the fixed index 1 that the other branches use for intNum, intJnum,
            ' intKnum and intHOPT.
            iRR = vRoomNo(1, ((1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)))
            iRk = vRoomNo(2, ((1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)))
            TeDDS.sRR = iRR
            TeDDS.sRk = iRk
            TeMigi = TenaDDSClones(TeDDS)
            ' Only rows whose iRR lies in 1..gintRoom are accepted.
            If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            Else
                If InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                Else
                    ' The same five-way split, read from slot iRk of the cell.
                    If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk) < 19 Then
                        TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(iRk)
                        TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(iRk)
                        TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(iRk)
                        TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                    Else
                        If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk) > 29 And InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk) < 39 Then
                            TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(iRk)
                            ilic = TeDDS.sJJ
                            TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(iRk)
                            TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(iRk)
                            TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk)

                            WR = TeDDS.sDD
                            SMR = TeDDS.sHH
                            ' Hreach2 counts the slots 1..iRk of this cell whose intNum differs
                            ' from ilic, so kR - Hreach2 starts as the number of those slots that
                            ' hold ilic.
                            kR = iRk
                            Hreach2 = 0
                            For cR = 1 To iRk
                                If InRoom(iRR).DDHH(WR, SMR).intNum(cR) <> ilic Then
                                    Hreach2 = Hreach2 + 1
                                End If
                            Next cR

                            ' While kR - Hreach2 exceeds 1 and sjNUM equals slot iRk-1's intJnum,
                            ' each "○"-flagged entry lowers kR instead of being taken; otherwise
                            ' the first "○" entry whose intR is iRR ends the search. For example,
                            ' with iRk 3 and all three slots holding ilic, the first two flagged
                            ' entries bring kR down to 1, and matching on intR follows.
                            For cR = 1 To Sentaku(ilic).intCRLTMAX
                                ' Slot iRk-1 is read only when kR - Hreach2 exceeds 1, which needs
                                ' iRk of at least 2, so that index never drops below 1.
                                If (kR - Hreach2) > 1 Then
                                    If TeDDS.sjNUM = InRoom2(iRR).DDHH(WR, SMR).intJnum(iRk - 1) And Mid(Sentaku(ilic).CRLT(cR).jFlg, TeDDS.sKnum, 1) = "○" Then
                                        kR = kR - 1
                                    Else
                                        If iRR = Sentaku(ilic).CRLT(cR).intR And Mid(Sentaku(ilic).CRLT(cR).jFlg, TeDDS.sKnum, 1) = "○" Then
                                            Exit For
                                        End If
                                    End If
                                Else
                                    If iRR = Sentaku(ilic).CRLT(cR).intR And Mid(Sentaku(ilic).CRLT(cR).jFlg, TeDDS.sKnum, 1) = "○" Then
                                        Exit For
                                    End If
                                End If
                            Next cR
                            ' Unlike the other searches, a miss here falls back to the last CRLT
                            ' entry, not the first.
                            If cR > Sentaku(ilic).intCRLTMAX Then cR = Sentaku(ilic).intCRLTMAX
                            ' The matched entry supplies JNO, sTT, sCC and sLL, so the mask checks
                            ' below also have a teacher, class and lesson index in room mode.
                            TeDDS.JNO = cR
                            TeDDS.sTT = Sentaku(ilic).CRLT(cR).intT
                            TeDDS.sCC = Sentaku(ilic).CRLT(cR).intC
                            TeDDS.sLL = Sentaku(ilic).CRLT(cR).intL

                            Call sTeSSCRSTSet(TeDDS, cR)
                            TeMigi = TenaDDSClones(TeDDS)
                        Else
                            If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk) < 29 Then
                                TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(iRk)
                                TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(iRk)
                                TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(iRk)
                                TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk)
                                Call sTeJJCRSTSet(TeDDS)
                                TeMigi = TenaDDSClones(TeDDS)
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            Else
                                If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk) < 49 Then
                                    TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(iRk)
                                    TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(iRk)
                                    TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(iRk)
                                    TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk)
                                    For jR = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(jR).intR And Mid(Sentaku(TeDDS.sJJ).CRLT(jR).jFlg, InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(iRk), 1) = "○" Then
                                            Exit For
                                        End If
                                    Next jR
                                    If jR > Sentaku(TeDDS.sJJ).intCRLTMAX Then jR = 1
                                    Call sTeSSCRSTSet(TeDDS, jR)
                                    TeMigi = TenaDDSClones(TeDDS)
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                Else
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    iJJtmp = TeDDS.sJJ
                    iOPTtmp = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(iRk)
                End If
            End If
        End If

        ' Each mask stage runs only when its global switch is 1. A positive fTeachMASKCheck,
        ' fClassMASKCheck or fLessonMASKCheck result, or optMASK = 1 on the picked teacher, class
        ' or lesson, ends the press with TeDDS cleared and the matching TeDDD field zeroed. The
        ' stages run in this order, so the first hit wins.
        If gintTeachMASK = 1 Then
            If fTeachMASKCheck(iJJtmp, iOPTtmp, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1 Then
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        If gintClassMASK = 1 Then
            If fClassMASKCheck(iJJtmp, iOPTtmp, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1 Then
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        If gintLessonMASK = 1 Then
            If fLessonMASKCheck(iJJtmp, iOPTtmp, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1 Then
                TeDDD.sLL = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        ' sLEN counts the JYU entries whose intJnum equals sjNUM, taken from JUGYO when sSJ is 1
        ' and from Sentaku otherwise; intJnum values 1, 1, 2 with sjNUM 1 give 2.
        TeDDS.sLEN = 0
        If TeDDS.sSJ = 1 Then
            For dR = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                If TeDDS.sjNUM = JUGYO(TeDDS.sJJ).JYU.intJnum(dR) Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If
            Next dR
        Else
            For dR = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                If TeDDS.sjNUM = Sentaku(TeDDS.sJJ).JYU.intJnum(dR) Then
                    TeDDS.sLEN = TeDDS.sLEN + 1
                End If
            Next dR
        End If

        ' TeMigi gets the count, but its sHH and sKnum change only if the adjustment below runs.
        TeMigi.sLEN = TeDDS.sLEN

        If TeDDS.sLEN = 0 Then
            TeDDS.sLEN = TeDDS.sLEN
        End If
        ' When more than one JYU entry shares sjNUM and sKnum differs from it, sHH is offset by
        ' sjNUM - sKnum: sHH 5, sjNUM 1 and sKnum 3 give 3. The result is clamped at 0 and
        ' mirrored into TeMigi.
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
            If TeDDS.sHH < 0 Then TeDDS.sHH = 0
            TeMigi.sHH = TeDDS.sHH

            ' The Shift value taken from the keyboard is 0 or 1, and either value passes, so sKnum
            ' is set to sjNUM in both TeDDS and TeMigi.
            If TeDDS.Shift <= 1 Then
                TeDDS.sKnum = TeDDS.sjNUM
                TeMigi.sKnum = TeDDS.sjNUM
            End If
        End If
        ' TeBlue is taken last, so it holds the adjusted sHH and sKnum.
        TeBlue = TenaDDSClones(TeDDS)

        Call subYDisp()

        ' After subYDisp, every column 0..XMAX of the row held in curOptLesyM is redrawn into
        ' Pic1's image through g8; this handler does not set curOptLesyM.
        For dR = 0 To XMAX
            Disp1((dR), curOptLesyM, 0, g8)
        Next dR

        End Using
    End Sub
End Class
