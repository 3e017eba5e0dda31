' Assigns intDnum/intHnum positions to slots of Sentaku items (fSenDO) and JUGYO items (fJYUDO)
' that have none, and now and then re-runs the search for a slot that is already placed. For each
' unplaced slot a GenTeian/gokei record describing its block is passed to sTeianGO. The first
' TenaTBL1 or TenaTBL2 position that TenaARI.iNM marks as 0 then selects the TeNA row chain to
' apply. Each chain is applied level by level: the old position goes to sJOutTujyo/sJOutTujyo2,
' the slot arrays are overwritten, and the new position goes to sJSetTujyo/sJSetTujyo2. Both
' functions change TeachTeNaMode and gintSIKO for the run and restore them, and call
' sJSSETALL(False) when gintNOKORI differs from the value recorded at the end of their previous
' run.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Partial Module AIgogo
    ''' <summary>
    ''' Returns 0 on every path; the work is done through side effects on Sentaku slots, gintNOKORI
    ''' and gintKamokuLLres. Items are visited in setSentaku(0, ix) order for ix = 1 to gintSJyugyo,
    ''' and the loop stops once gintCHUDAN becomes positive.
    ''' </summary>
    Function fSenDO(ByVal sGoFlg As Integer) As Integer
        ' Indexed by TeNA row level, from 1 up to the depth of the applied chain, so only chains
        ' of up to 50 levels fit.
        Dim TeianTbl(50) As tblTEIAN
        ' Static value, initialised from gintNOKORI on the first call only and updated at the end
        ' of each call that passes the early exit, so the final comparison sees changes to
        ' gintNOKORI since the previous run.
        Static igintNOKORI As Integer = gintNOKORI
        Dim GenTeian As tblTEIAN
        Dim JJ As Integer
        Dim GinLeveL As Integer
        Dim gintBinm As Integer
        Dim iSikoRES As Integer
        Dim JK, SS, x, y, i, Z, DDALL, GG, HHALL As Integer
        Dim ALLLEVEL As Integer
        Dim SIJYUMODEWK As Integer
        Dim DUBBLCNT As Integer
        Dim KOSUorMAX As Integer
        Dim jLevel As Integer
        Dim DDwk, HHwk As Integer
        Dim ARIMAX As Integer
        Dim iNMDD, iNMHH As Integer
        Dim iTeNADD, ZENSUU, iTeNAHH, LEVELNUM, LEVELMAX As Integer
        Dim KK, LEVELLAST As Integer
        Dim TeianBUN As Integer
        Dim TeianLAST As Integer
        Dim wjkai, wGg As Integer
        Dim IKAI As Integer
        Dim DDS As Integer
        Dim TeianKAISUd As Integer
        Dim it As Integer
        Dim ix As Integer
        Dim ir As Integer
        ' The unadjusted gintSIKO is kept here and written back just before returning.
        IKAI = gintSIKO
        ' With no items the function returns before TeachTeNaMode or gintSIKO are changed, so
        ' nothing needs restoring.
        If gintSJyugyo = 0 Then
            fSenDO = 0
            Exit Function
        End If
        fSenDO = 0
        ' Z keeps the caller's mode for the end of the run; each branch below sets its own mode: 5
        ' for unplaced slots and 1 for already placed ones.
        Z = TeachTeNaMode
        TeachTeNaMode = 5
        ' JJ and y are the cursors into TenaTBL1 and TenaTBL2 for the placed-slot branch, and they
        ' carry over from item to item. The unplaced branch also reuses them as search indices, so
        ' their positions depend on the last search.
        JJ = 1
        y = 1
        ' gintSIKO is lowered only for sGoFlg 3 with gintLIMIT under 50, or for sGoFlg 2 with
        ' gintLIMIT under 30.
        If sGoFlg = 3 Then
            If gintLIMIT < 50 Then
                ' A True comparison is -1 in Visual Basic, so each threshold passed subtracts from
                ' gintSIKO. With this formula 2 stays 2, 3 becomes 2, 5 becomes 3, and 20 becomes
                ' 20-1-1-3 = 15.
                gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + (gintSIKO > 16) * 3
            End If
        ElseIf sGoFlg = 2 Then
            If gintLIMIT < 30 Then
                gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + (gintSIKO > 16) * 3
            End If
        End If

        ' With a filter active, flag 1 starts at 0 and is raised only when a qualifying item still
        ' has an unplaced slot. Filter mode 2 also clears flags 0, 2 and 3, which includes flag 3
        ' that fJYUDO raises.
        If gintKamokuLL > 0 Or gintShiteFLG > 0 Then
            gintKamokuLLres(1) = 0
            If gintShiteFLG = 2 Then
                gintKamokuLLres(0) = 0
                gintKamokuLLres(2) = 0
                gintKamokuLLres(3) = 0
            End If
        End If
        For ix = 1 To gintSJyugyo
            If gintCHUDAN > 0 Then Exit For
            SS = setSentaku(0, ix)
            ' ARIMAX = 0 means the item is processed. With gintKamokuLL set, the item qualifies
            ' only if one of its CRLT entries has intL equal to gintKamokuLL.
            If gintKamokuLL > 0 Then
                ARIMAX = gintKamokuLL
                For JK = 1 To Sentaku(SS).intCRLTMAX
                    If gintKamokuLL = Sentaku(SS).CRLT(JK).intL Then
                        ARIMAX = 0
                        Exit For
                    End If
                Next
            Else
                ARIMAX = 0
            End If

            ' These mode checks can only exclude an item: a zero fSMatch result in mode 1, or a
            ' zero print-option FLG in mode 2, sets ARIMAX to 1.
            If gintShiteFLG = 1 Then
                If fSMatch(SS) = 0 Then
                    ARIMAX = 1
                End If
            ElseIf gintShiteFLG = 2 Then
                If gintPrnOptSen(SS).FLG = 0 Then
                    ARIMAX = 1
                End If
            End If

            If gintCHUDAN = 0 Then
                If ARIMAX = 0 Then
                    ' GG is advanced inside the loop past a handled block, which a Visual Basic
                    ' For loop allows. The skip treats the DDALL slots that share intJnum as
                    ' consecutive, starting at GG.
                    For GG = 1 To Sentaku(SS).JYU.numMAX
                        ' An intDnum of 0 marks an unplaced slot; this branch tries to place the
                        ' whole block the slot belongs to.
                        If Sentaku(SS).JYU.intDnum(GG) = 0 Then
                            If gintKamokuLL > 0 Or gintShiteFLG > 0 Then
                                gintKamokuLLres(1) = 1
                            End If
                            TeachTeNaMode = 5
                            ' DDALL is the block length: the number of slots whose intJnum equals
                            ' KK, this slot's own value, so it counts this slot too. For intJnum
                            ' values 4,4,4,7, slot 1 gives DDALL = 3.
                            DDALL = 0
                            KK = Sentaku(SS).JYU.intJnum(GG)
                            For DDwk = 1 To Sentaku(SS).JYU.numMAX
                                If KK = Sentaku(SS).JYU.intJnum(DDwk) Then
                                    DDALL = DDALL + 1
                                End If
                            Next
                            ' intSJ = 2 sends the apply loop to the Sentaku arrays and the ...2
                            ' routines. A zero source position means there is no old position to
                            ' release.
                            GenTeian.intTEIAN = 0
                            GenTeian.intSJ = 2
                            GenTeian.intNum = SS
                            GenTeian.intJnum = KK
                            GenTeian.intKnum = KK
                            GenTeian.intLEN = DDALL
                            GenTeian.intSDD = 0
                            GenTeian.intSHH = 0
                            GenTeian.intDDD = 0
                            GenTeian.intDHH = 0
                            TeianKAISUd = 0
                            wjkai = 0
                            y = 0
                            ' sTeianGO fills the count in TeianKAISUd and the TenaARI marks; TeNA
                            ' is read afterwards as the row list to apply.
                            Call sTeianGO(GenTeian, TenaARI, TeianKAISUd, wjkai)
                            ' Picks the first table position, in table order, whose TenaARI.iNM
                            ' entry is 0; element 0 of each table holds the count in DDx. Single
                            ' slots search TenaTBL1 and longer blocks search TenaTBL2. If no
                            ' position qualifies, y stays 0 and nothing is applied.
                            If TeianKAISUd > 0 Then
                                If DDALL = 1 Then
                                    For JJ = 1 To TenaTBL1(0).DDx
                                        iNMDD = TenaTBL1(JJ).DDx
                                        iNMHH = TenaTBL1(JJ).HHx
                                        If TenaARI.iNM(iNMDD, iNMHH) = 0 Then
                                            y = JJ
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For JJ = 1 To TenaTBL2(0).DDx
                                        iNMDD = TenaTBL2(JJ).DDx
                                        iNMHH = TenaTBL2(JJ).HHx
                                        If TenaARI.iNM(iNMDD, iNMHH) = 0 Then
                                            y = JJ
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                            If y > 0 Then
                                DUBBLCNT = 0
                                LEVELNUM = 0
                                ZENSUU = 0
                                ' Finds the level-1 TeNA row whose destination equals the chosen
                                ' position (LEVELNUM). The range ends just before the next level-1
                                ' row (ZENSUU), or at TeNAMAX when no level-1 row follows.
                                For JK = 1 To TeNAMAX
                                    If TeNA(JK).intLeveL = 1 Then
                                        If LEVELNUM = 0 Then
                                            If TeNA(JK).intDDD = iNMDD And TeNA(JK).intDHH = iNMHH Then
                                                LEVELNUM = JK
                                            End If
                                        Else
                                            ZENSUU = JK - 1
                                            Exit For
                                        End If
                                    End If
                                Next
                                LEVELLAST = 0
                                LEVELMAX = 0
                                TeianBUN = 0
                                If ZENSUU = 0 Then
                                    ZENSUU = TeNAMAX
                                End If
                                If LEVELNUM <> 0 And ZENSUU <> 0 Then
                                    ' Copies rows into TeianTbl by level while the levels rise.
                                    ' The first row whose level does not rise starts another
                                    ' branch; because TeianBUN and DUBBLCNT are both 0 at that
                                    ' point, the walk stops there, so only the first chain is
                                    ' used. Levels 1,2,3,2 give LEVELMAX = 3.
                                    For JK = LEVELNUM To ZENSUU
                                        If TeNA(JK).intLeveL > LEVELLAST Then
                                            LEVELLAST = TeNA(JK).intLeveL
                                            TeianTbl(LEVELLAST) = TeNA(JK).Clones()
                                        Else
                                            If TeianBUN = DUBBLCNT Then
                                                LEVELMAX = LEVELLAST
                                                Exit For
                                            End If
                                            TeianBUN = TeianBUN + 1
                                            LEVELLAST = TeNA(JK).intLeveL
                                            TeianTbl(LEVELLAST) = TeNA(JK).Clones()
                                        End If
                                    Next
                                End If

                                If LEVELMAX = 0 Then
                                    LEVELMAX = LEVELLAST
                                End If
                                ' Applies levels 1 to LEVELMAX in order. For each row the old
                                ' position goes to sJOutTujyo/sJOutTujyo2 first, then the slot
                                ' arrays are overwritten, then the new position goes to
                                ' sJSetTujyo/sJSetTujyo2. A zero in either DD or HH skips the
                                ' matching call.
                                For JK = 1 To LEVELMAX
                                    If TeianTbl(JK).intSDD > 0 And TeianTbl(JK).intSHH > 0 Then
                                        ' Converts the row's hour, which refers to slot intKnum,
                                        ' into the hour of the block's first slot intJnum. For
                                        ' example, intSHH 3, intJnum 6 and intKnum 5 give 4.
                                        HHwk = TeianTbl(JK).intSHH + TeianTbl(JK).intJnum - TeianTbl(JK).intKnum
                                        If TeianTbl(JK).intSJ = 1 Then
                                            Call sJOutTujyo(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intSDD, HHwk)
                                        Else
                                            Call sJOutTujyo2(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intSDD, HHwk)
                                        End If
                                    End If
                                    ' Every slot of the block gets the destination intDnum and
                                    ' consecutive hours. With intDHH 2 and intJnum = intKnum = 5,
                                    ' slots 5 and 6 of a two-slot block get hours 2 and 3.
                                    For DDwk = TeianTbl(JK).intJnum To TeianTbl(JK).intJnum + TeianTbl(JK).intLEN - 1
                                        If TeianTbl(JK).intSJ = 1 Then
                                            JUGYO(TeianTbl(JK).intNum).JYU.intDnum(DDwk) = TeianTbl(JK).intDDD
                                            JUGYO(TeianTbl(JK).intNum).JYU.intHnum(DDwk) = TeianTbl(JK).intDHH + DDwk - TeianTbl(JK).intKnum
                                        Else
                                            Sentaku(TeianTbl(JK).intNum).JYU.intDnum(DDwk) = TeianTbl(JK).intDDD
                                            Sentaku(TeianTbl(JK).intNum).JYU.intHnum(DDwk) = TeianTbl(JK).intDHH + DDwk - TeianTbl(JK).intKnum
                                        End If
                                    Next
                                    If TeianTbl(JK).intDDD > 0 And TeianTbl(JK).intDHH > 0 Then
                                        HHwk = TeianTbl(JK).intDHH + TeianTbl(JK).intJnum - TeianTbl(JK).intKnum
                                        If TeianTbl(JK).intSJ = 1 Then
                                            Call sJSetTujyo(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intDDD, HHwk, TeianTbl(JK).intKnum)
                                        Else
                                            Call sJSetTujyo2(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intDDD, HHwk)
                                        End If
                                    End If
                                Next
                                ' Decremented once per block, however many slots the block covers.
                                gintNOKORI = gintNOKORI - 1
                            End If
                            ' Skips the rest of the block whether or not placement succeeded. GG 3
                            ' with DDALL 2 becomes 4, and Next moves on to 5.
                            GG = GG + DDALL - 1
                        ElseIf Sentaku(SS).JYU.intHOPT(GG) = 30 Then
                            ' Placed slots with intHOPT 30 get a 5% chance, Rnd() above 0.95, of
                            ' another search, run under TeachTeNaMode 1.
                            If Rnd() > 0.95 Then
                                TeachTeNaMode = 1
                                DDALL = 0
                                KK = Sentaku(SS).JYU.intJnum(GG)
                                For DDwk = 1 To Sentaku(SS).JYU.numMAX
                                    If KK = Sentaku(SS).JYU.intJnum(DDwk) Then
                                        DDALL = DDALL + 1
                                    End If
                                Next
                                GenTeian.intTEIAN = 0
                                GenTeian.intSJ = 2
                                GenTeian.intNum = SS
                                GenTeian.intJnum = KK
                                GenTeian.intKnum = KK
                                GenTeian.intLEN = DDALL
                                ' The current position is read from slot index KK, the block's
                                ' intJnum, and becomes the source position of the record.
                                GenTeian.intSDD = Sentaku(SS).JYU.intDnum(KK)
                                GenTeian.intSHH = Sentaku(SS).JYU.intHnum(KK)
                                GenTeian.intDDD = 0
                                GenTeian.intDHH = 0
                                TeianKAISUd = 0
                                wjkai = 0
                                ir = 1
                                ' Tries table positions until TeianKAISUd becomes nonzero,
                                ' gintCHUDAN is set, or ir passes TenaTBL1's count. ir steps by 2,
                                ' so a count of 10 allows 5 tries (ir 1,3,5,7,9).
                                Do While TeianKAISUd = 0 AndAlso ir <= TenaTBL1(0).DDx AndAlso gintCHUDAN = 0
                                    ' Single slots advance cursor JJ through TenaTBL1, and longer
                                    ' blocks advance y through TenaTBL2. Running past the end
                                    ' rebuilds the tables with TenaTBLMake and resets both cursors
                                    ' to 1.
                                    If DDALL = 1 Then
                                        iNMDD = TenaTBL1(JJ).DDx
                                        iNMHH = TenaTBL1(JJ).HHx
                                        JJ = JJ + 1
                                        If JJ > TenaTBL1(0).DDx Then
                                            Call TenaTBLMake()
                                            JJ = 1
                                            y = 1
                                        End If
                                    Else
                                        ' y can still be 0 here, because the unplaced branch sets
                                        ' it to 0 before its search.
                                        If y < 1 Then y = 1
                                        iNMDD = TenaTBL2(y).DDx
                                        iNMHH = TenaTBL2(y).HHx
                                        y = y + 1
                                        If y > TenaTBL2(0).DDx Then
                                            Call TenaTBLMake()
                                            JJ = 1
                                            y = 1
                                        End If
                                    End If
                                    ' Each try passes one table position to sMakeGO together with
                                    ' the record; the loop ends once TeianKAISUd is nonzero.
                                    Call sMakeGO(GenTeian, TeianKAISUd, wjkai, iNMDD, iNMHH)
                                    ir = ir + 2
                                Loop
                                If TeianKAISUd > 0 Then
                                    If TeianKAISUd > 1 Then
                                        ' Rnd() > 0.5 gives -1 when true, so TeianBUN is 0 or 1 at
                                        ' random. With a single proposal it is fixed at 1.
                                        TeianBUN = 0 - (Rnd() > 0.5)
                                    Else
                                        TeianBUN = 1
                                    End If
                                    ' Walks TeNA from the first row, copying rows into TeianTbl by
                                    ' level. A row whose level does not rise starts the next chain
                                    ' and overwrites only its own level, so lower levels are kept
                                    ' from the earlier chain. LEVELNUM counts breaks, and the walk
                                    ' stops at the break where it equals TeianBUN. Example: levels
                                    ' 1,2,3,2,3 with TeianBUN 1 apply rows 1, 4 and 5.
                                    DUBBLCNT = 0
                                    LEVELNUM = 0
                                    ZENSUU = 0
                                    For JK = 1 To TeNAMAX
                                        If TeNA(JK).intLeveL > DUBBLCNT Then
                                            DUBBLCNT = TeNA(JK).intLeveL
                                            TeianTbl(DUBBLCNT) = TeNA(JK).Clones()
                                        Else
                                            If TeianBUN = LEVELNUM Then
                                                ZENSUU = DUBBLCNT
                                                Exit For
                                            End If
                                            LEVELNUM = LEVELNUM + 1
                                            DUBBLCNT = TeNA(JK).intLeveL
                                            TeianTbl(DUBBLCNT) = TeNA(JK).Clones()
                                        End If
                                    Next
                                    If ZENSUU = 0 Then
                                        ZENSUU = DUBBLCNT
                                    End If
                                    ' Applied in the same three steps as the unplaced branch.
                                    ' gintNOKORI is not changed on this path.
                                    For JK = 1 To ZENSUU
                                        If TeianTbl(JK).intSDD > 0 And TeianTbl(JK).intSHH > 0 Then
                                            HHwk = TeianTbl(JK).intSHH + TeianTbl(JK).intJnum - TeianTbl(JK).intKnum
                                            If TeianTbl(JK).intSJ = 1 Then
                                                Call sJOutTujyo(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intSDD, HHwk)
                                            Else
                                                Call sJOutTujyo2(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intSDD, HHwk)
                                            End If
                                        End If
                                        For DDwk = TeianTbl(JK).intJnum To TeianTbl(JK).intJnum + TeianTbl(JK).intLEN - 1
                                            If TeianTbl(JK).intSJ = 1 Then
                                                JUGYO(TeianTbl(JK).intNum).JYU.intDnum(DDwk) = TeianTbl(JK).intDDD
                                                JUGYO(TeianTbl(JK).intNum).JYU.intHnum(DDwk) = TeianTbl(JK).intDHH + DDwk - TeianTbl(JK).intKnum
                                            Else
                                                Sentaku(TeianTbl(JK).intNum).JYU.intDnum(DDwk) = TeianTbl(JK).intDDD
                                                Sentaku(TeianTbl(JK).intNum).JYU.intHnum(DDwk) = TeianTbl(JK).intDHH + DDwk - TeianTbl(JK).intKnum
                                            End If
                                        Next
                                        If TeianTbl(JK).intDDD > 0 And TeianTbl(JK).intDHH > 0 Then
                                            HHwk = TeianTbl(JK).intDHH + TeianTbl(JK).intJnum - TeianTbl(JK).intKnum
                                            If TeianTbl(JK).intSJ = 1 Then
                                                Call sJSetTujyo(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intDDD, HHwk, TeianTbl(JK).intKnum)
                                            Else
                                                Call sJSetTujyo2(TeianTbl(JK).intNum, TeianTbl(JK).intJnum, TeianTbl(JK).intLEN, TeianTbl(JK).intDDD, HHwk)
                                            End If
                                        End If
                                    Next
                                End If
                                ' This line sits inside the Rnd branch, so when no search runs,
                                ' each later slot of the block gets its own draw.
                                GG = GG + DDALL - 1
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' sJSSETALL(False) runs only when gintNOKORI differs from the value recorded at the end of
        ' the previous run.
        If igintNOKORI <> gintNOKORI Then
            Call sJSSETALL(False)
        End If
        igintNOKORI = gintNOKORI
        ' Flag 0 becomes the sum of flags 1 to 3, so it is nonzero when any of them is set.
        gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)
        ' Restores the caller's mode and gintSIKO, matching the saves made at the start.
        TeachTeNaMode = Z
        gintSIKO = IKAI
    End Function
    ''' <summary>
    ''' Does for JUGYO items, in setJugyo(0, ix) order, what fSenDO does for Sentaku items, and
    ''' returns 0 on every path. Runtime errors are passed over, and unplaced slots are handled only
    ''' while gintNOKORI is above 0. The tables are rebuilt when CRLT.intT changes between
    ''' consecutive items, and only single-slot blocks with intHOPT 10 are searched again.
    ''' </summary>
    Public Function fJYUDO(ByVal sGoFlg As Integer) As Integer
        Dim TeianTbl(50) As tblTEIAN
        Dim gokei As tblTEIAN
        ' A static separate from fSenDO's, with the same role: it is compared with gintNOKORI at
        ' the end.
        Static igintNOKORI As Integer = gintNOKORI
        Dim GenTeian As tblTEIAN
        Dim JJ As Integer
        Dim GinLeveL As Integer
        Dim gintBinm As Integer
        Dim iSikoRES As Integer
        Dim JK, JS, x, y, i, Z, DDALL, GG, HHALL As Integer
        Dim ALLLEVEL As Integer
        Dim SIJYUMODEWK As Integer
        Dim DUBBLCNT As Integer
        Dim KOSUorMAX As Integer
        Dim jLevel As Integer
        Dim DDwk, HHwk As Integer
        Dim ARIMAX As Integer
        Dim iNMDD, iNMHH As Integer
        Dim iTeNADD, ZENSUU, iTeNAHH, LEVELNUM, LEVELMAX As Integer
        Dim KK, LEVELLAST As Integer
        Dim TeianBUN As Integer
        Dim TeianLAST As Integer
        Dim wjkai, wGg As Integer
        Dim IKAI As Integer
        Dim DDS As Integer
        Dim TeianKAISUd As Integer
        Dim it As Integer
        Dim ix As Integer
        Dim ir As Integer
        ' Any runtime error resumes at the next statement, so later steps keep running on whatever
        ' state the failing statement left.
        On Error Resume Next

        If gintJyugyo = 0 Then
            fJYUDO = 0
            Exit Function
        End If
        gintTYOI = 0
        gintTYOICNT = 0
        fJYUDO = 0
        If gintKamokuLL > 0 Or gintShiteFLG = 1 Then
            gintKamokuLLres(3) = 0
        End If
        ' Saves the caller's mode and gintSIKO for restoring at the end. giSikoBAK keeps the
        ' unadjusted gintSIKO after the function returns.
        SIJYUMODEWK = TeachTeNaMode
        IKAI = gintSIKO
        giSikoBAK = gintSIKO
        Select Case sGoFlg
            Case 3
                If gintLIMIT < 50 Then
                    ' The same adjustment as in fSenDO, but with weight 2 on the last term: 20
                    ' becomes 20-1-1-2 = 16, and 5 becomes 3.
                    gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + (gintSIKO > 16) * 2
                End If
            Case 2
                If gintLIMIT < 30 Then
                    gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + (gintSIKO > 16) * 2
                End If
        End Select
        ' JJ and JK are the cursors into TenaTBL1 and TenaTBL2 for the placed-slot branch. The
        ' unplaced branch reuses them as search indices.
        JK = 1
        JJ = 1
        For ix = 1 To gintJyugyo
            If gintCHUDAN > 0 Then Exit For
            x = setJugyo(0, ix)
            If gintKamokuLL > 0 Then
                ' JUGYO has a single CRLT, so the gintKamokuLL filter compares one intL value.
                ' Filter mode 2 is not checked here.
                If gintKamokuLL = JUGYO(x).CRLT.intL Then
                    ARIMAX = 0
                Else
                    ARIMAX = gintKamokuLL
                End If
            Else
                ARIMAX = 0
            End If
            If gintShiteFLG = 1 Then
                If fJMatch(x) = 0 Then
                    ARIMAX = 1
                End If
            End If
            ' When CRLT.intT differs from that of the previous item in setJugyo order, the tables
            ' are rebuilt and both cursors restart at 1.
            If ix > 1 Then
                If JUGYO(x).CRLT.intT <> JUGYO(setJugyo(0, ix - 1)).CRLT.intT Then
                    Call TenaTBLMake()
                    JK = 1
                    JJ = 1
                End If
            End If
            If gintCHUDAN = 0 Then
                If ARIMAX = 0 Then
                    For JS = 1 To JUGYO(x).JYU.numMAX
                        ' Once gintNOKORI reaches 0, no slot of this or any later item is examined
                        ' by either branch.
                        If gintNOKORI > 0 Then
                            If JUGYO(x).JYU.intDnum(JS) = 0 Then
                                If gintKamokuLL > 0 Or gintShiteFLG = 1 Then
                                    gintKamokuLLres(3) = 1
                                End If
                                TeachTeNaMode = 5
                                DDALL = 0
                                KK = JUGYO(x).JYU.intJnum(JS)
                                For gintBinm = 1 To JUGYO(x).JYU.numMAX
                                    If KK = JUGYO(x).JYU.intJnum(gintBinm) Then
                                        DDALL = DDALL + 1
                                    End If
                                Next
                                If DDALL = 0 Then
                                    Application.DoEvents()
                                End If
                                gokei.intTEIAN = 0
                                ' intSJ = 1 sends the apply loop to the JUGYO arrays and to
                                ' sJOutTujyo/sJSetTujyo.
                                gokei.intSJ = 1
                                gokei.intNum = x
                                gokei.intJnum = KK
                                gokei.intKnum = KK
                                gokei.intLEN = DDALL
                                gokei.intSDD = 0
                                gokei.intSHH = 0
                                gokei.intDDD = 0
                                gokei.intDHH = 0
                                TeianKAISUd = 0
                                wjkai = 0
                                ' JK is cleared so it stays 0, and the block is left unplaced,
                                ' when no table position qualifies.
                                JK = 0
                                Call sTeianGO(gokei, TenaARI, TeianKAISUd, wjkai)
                                If TeianKAISUd > 0 Then
                                    If DDALL = 1 Then
                                        For JJ = 1 To TenaTBL1(0).DDx
                                            iNMDD = TenaTBL1(JJ).DDx
                                            iNMHH = TenaTBL1(JJ).HHx
                                            If TenaARI.iNM(iNMDD, iNMHH) = 0 Then
                                                JK = JJ
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        For JJ = 1 To TenaTBL2(0).DDx
                                            iNMDD = TenaTBL2(JJ).DDx
                                            iNMHH = TenaTBL2(JJ).HHx
                                            If TenaARI.iNM(iNMDD, iNMHH) = 0 Then
                                                JK = JJ
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                If JK > 0 Then

                                    ' The roles differ from fSenDO. ZENSUU holds the matching
                                    ' level-1 row, iTeNADD the last row before the next level-1
                                    ' row, LEVELNUM the current level and DUBBLCNT the break
                                    ' count. The walk stops at the first level that does not rise,
                                    ' so only the first chain is applied.
                                    LEVELNUM = 0
                                    iTeNADD = 0
                                    ZENSUU = 0
                                    For it = 1 To TeNAMAX
                                        If TeNA(it).intLeveL = 1 Then
                                            If ZENSUU = 0 Then
                                                If TeNA(it).intDDD = iNMDD And TeNA(it).intDHH = iNMHH Then
                                                    ZENSUU = it
                                                End If
                                            Else
                                                iTeNADD = it - 1
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    DUBBLCNT = 0
                                    LEVELMAX = 0
                                    TeianBUN = 0
                                    If iTeNADD = 0 Then iTeNADD = TeNAMAX
                                    For gintBinm = ZENSUU To iTeNADD
                                        If TeNA(gintBinm).intLeveL > LEVELNUM Then
                                            LEVELNUM = TeNA(gintBinm).intLeveL
                                            TeianTbl(LEVELNUM) = TeNA(gintBinm).Clones()
                                        Else
                                            If TeianBUN = DUBBLCNT Then
                                                LEVELMAX = LEVELNUM
                                                Exit For
                                            End If
                                            DUBBLCNT = DUBBLCNT + 1
                                            LEVELNUM = TeNA(gintBinm).intLeveL
                                            TeianTbl(LEVELNUM) = TeNA(gintBinm).Clones()
                                        End If
                                    Next
                                    If LEVELMAX = 0 Then
                                        LEVELMAX = LEVELNUM
                                    End If
                                    ' Applied in the same three steps as in fSenDO; sJSetTujyo
                                    ' also receives intKnum for JUGYO rows.
                                    For gintBinm = 1 To LEVELMAX

                                        If TeianTbl(gintBinm).intSDD > 0 And TeianTbl(gintBinm).intSHH > 0 Then
                                            HHwk = TeianTbl(gintBinm).intSHH + TeianTbl(gintBinm).intJnum - TeianTbl(gintBinm).intKnum
                                            If TeianTbl(gintBinm).intSJ = 1 Then
                                                Call sJOutTujyo(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intSDD, HHwk)
                                            Else
                                                Call sJOutTujyo2(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intSDD, HHwk)
                                            End If
                                        End If
                                        ' KK is reused as the slot index, overwriting the block's
                                        ' intJnum value. It is assigned again before it is next
                                        ' read.
                                        For KK = TeianTbl(gintBinm).intJnum To TeianTbl(gintBinm).intJnum + TeianTbl(gintBinm).intLEN - 1

                                            If TeianTbl(gintBinm).intSJ = 1 Then
                                                JUGYO(TeianTbl(gintBinm).intNum).JYU.intDnum(KK) = TeianTbl(gintBinm).intDDD
                                                JUGYO(TeianTbl(gintBinm).intNum).JYU.intHnum(KK) = TeianTbl(gintBinm).intDHH + KK - TeianTbl(gintBinm).intKnum
                                            Else
                                                Sentaku(TeianTbl(gintBinm).intNum).JYU.intDnum(KK) = TeianTbl(gintBinm).intDDD
                                                Sentaku(TeianTbl(gintBinm).intNum).JYU.intHnum(KK) = TeianTbl(gintBinm).intDHH + KK - TeianTbl(gintBinm).intKnum
                                            End If

                                        Next
                                        If TeianTbl(gintBinm).intDDD > 0 And TeianTbl(gintBinm).intDHH > 0 Then
                                            HHwk = TeianTbl(gintBinm).intDHH + TeianTbl(gintBinm).intJnum - TeianTbl(gintBinm).intKnum
                                            If TeianTbl(gintBinm).intSJ = 1 Then
                                                Call sJSetTujyo(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intDDD, HHwk, TeianTbl(gintBinm).intKnum)
                                            Else
                                                Call sJSetTujyo2(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intDDD, HHwk)
                                            End If
                                        End If
                                    Next
                                    ' Decremented once per placed block.
                                    gintNOKORI = gintNOKORI - 1

                                End If


                                JS = JS + DDALL - 1

                            ElseIf JUGYO(x).JYU.intHOPT(JS) = 10 Then

                                ' Placed slots with intHOPT 10 get a 2% chance, Rnd() above 0.98,
                                ' of another search; only single-slot blocks go further.
                                If Rnd() > 0.98 Then
                                    TeachTeNaMode = 1
                                    DDALL = 0
                                    KK = JUGYO(x).JYU.intJnum(JS)
                                    For gintBinm = 1 To JUGYO(x).JYU.numMAX
                                        If KK = JUGYO(x).JYU.intJnum(gintBinm) Then
                                            DDALL = DDALL + 1
                                        End If
                                    Next
                                    If DDALL = 1 Then
                                        gokei.intTEIAN = 0
                                        gokei.intSJ = 1
                                        gokei.intNum = x
                                        gokei.intJnum = KK
                                        gokei.intKnum = KK
                                        gokei.intLEN = DDALL
                                        gokei.intSDD = JUGYO(x).JYU.intDnum(KK)
                                        gokei.intSHH = JUGYO(x).JYU.intHnum(KK)
                                        gokei.intDDD = 0
                                        gokei.intDHH = 0
                                        TeianKAISUd = 0
                                        wjkai = 0
                                        ir = 1
                                        ' The same bounded search as in fSenDO, with ir stepping
                                        ' by 2 against TenaTBL1's count. With DDALL fixed at 1,
                                        ' only cursor JJ advances.
                                        Do While TeianKAISUd = 0 AndAlso ir <= TenaTBL1(0).DDx AndAlso gintCHUDAN = 0
                                            If DDALL = 1 Then

                                                iNMDD = TenaTBL1(JJ).DDx
                                                iNMHH = TenaTBL1(JJ).HHx
                                                JJ = JJ + 1
                                                If JJ > TenaTBL1(0).DDx Then
                                                    Call TenaTBLMake()
                                                    JJ = 1
                                                    JK = 1
                                                End If
                                            Else

                                                iNMDD = TenaTBL2(JK).DDx
                                                iNMHH = TenaTBL2(JK).HHx
                                                JK = JK + 1
                                                If JK > TenaTBL2(0).DDx Then
                                                    Call TenaTBLMake()
                                                    JJ = 1
                                                    JK = 1
                                                End If
                                            End If
                                            Call sMakeGO(gokei, TeianKAISUd, wjkai, iNMDD, iNMHH)
                                            ir = ir + 2
                                        Loop
                                        If TeianKAISUd > 0 Then
                                            If TeianKAISUd > 1 Then
                                                ' With several results LEVELNUM picks chain 0 or 1
                                                ' at random. A single result takes chain 0, whereas
                                                ' fSenDO uses 1 in that case.
                                                LEVELNUM = 0 - (Rnd() > 0.5)
                                            Else
                                                LEVELNUM = 0
                                            End If
                                            DUBBLCNT = 0
                                            LEVELMAX = 0
                                            TeianBUN = 0

                                            ' Chain selection works as in fSenDO's placed-slot
                                            ' branch. Here TeianBUN counts breaks and LEVELMAX
                                            ' takes the last level of the chosen chain.
                                            For gintBinm = 1 To TeNAMAX
                                                If TeNA(gintBinm).intLeveL > DUBBLCNT Then
                                                    DUBBLCNT = TeNA(gintBinm).intLeveL
                                                    TeianTbl(DUBBLCNT) = TeNA(gintBinm).Clones()
                                                Else
                                                    If TeianBUN = LEVELNUM Then
                                                        LEVELMAX = DUBBLCNT
                                                        Exit For
                                                    End If
                                                    TeianBUN = TeianBUN + 1
                                                    DUBBLCNT = TeNA(gintBinm).intLeveL
                                                    TeianTbl(DUBBLCNT) = TeNA(gintBinm).Clones()
                                                End If

                                            Next
                                            If LEVELMAX = 0 Then
                                                LEVELMAX = DUBBLCNT
                                            End If

                                            For gintBinm = 1 To LEVELMAX

                                                If TeianTbl(gintBinm).intSDD > 0 And TeianTbl(gintBinm).intSHH > 0 Then
                                                    HHwk = TeianTbl(gintBinm).intSHH + TeianTbl(gintBinm).intJnum - TeianTbl(gintBinm).intKnum
                                                    If TeianTbl(gintBinm).intSJ = 1 Then
                                                        Call sJOutTujyo(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intSDD, HHwk)
                                                    Else
                                                        Call sJOutTujyo2(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intSDD, HHwk)
                                                    End If
                                                End If
                                                For KK = TeianTbl(gintBinm).intJnum To TeianTbl(gintBinm).intJnum + TeianTbl(gintBinm).intLEN - 1
                                                    If TeianTbl(gintBinm).intSJ = 1 Then
                                                        JUGYO(TeianTbl(gintBinm).intNum).JYU.intDnum(KK) = TeianTbl(gintBinm).intDDD
                                                        JUGYO(TeianTbl(gintBinm).intNum).JYU.intHnum(KK) = TeianTbl(gintBinm).intDHH + KK - TeianTbl(gintBinm).intKnum
                                                    Else
                                                        Sentaku(TeianTbl(gintBinm).intNum).JYU.intDnum(KK) = TeianTbl(gintBinm).intDDD
                                                        Sentaku(TeianTbl(gintBinm).intNum).JYU.intHnum(KK) = TeianTbl(gintBinm).intDHH + KK - TeianTbl(gintBinm).intKnum
                                                    End If
                                                Next
                                                If TeianTbl(gintBinm).intDDD > 0 And TeianTbl(gintBinm).intDHH > 0 Then
                                                    HHwk = TeianTbl(gintBinm).intDHH + TeianTbl(gintBinm).intJnum - TeianTbl(gintBinm).intKnum

                                                    If TeianTbl(gintBinm).intSJ = 1 Then
                                                        Call sJSetTujyo(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intDDD, HHwk, TeianTbl(gintBinm).intKnum)

                                                    Else
                                                        Call sJSetTujyo2(TeianTbl(gintBinm).intNum, TeianTbl(gintBinm).intJnum, TeianTbl(gintBinm).intLEN, TeianTbl(gintBinm).intDDD, HHwk)
                                                    End If
                                                End If
                                            Next

                                        End If
                                    End If

                                    ' This line sits inside the Rnd branch, so without a draw the
                                    ' next slot is examined on its own.
                                    JS = JS + DDALL - 1
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' With gintCores equal to 1, sJSSETALL(False) also runs after every item, not only at
            ' the end.
            If gintCores = 1 Then
                Call sJSSETALL(False)
            End If
        Next
        ' Flag 0 becomes the sum of flags 1 to 3, as in fSenDO.
        gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)
        gintSIKO = IKAI

        TeachTeNaMode = SIJYUMODEWK
        ' Runs only when gintNOKORI differs from the value recorded by this function's previous
        ' run.
        If igintNOKORI <> gintNOKORI Then
            Call sJSSETALL(False)
        End If
        igintNOKORI = gintNOKORI
    End Function

End Module
