' Tries to place each still-unassigned multi-slot block of each JUGYO entry. It feeds candidate
' CHKDD/CHKHH values from the TenaTBL tables to sMakeGO, then commits one chain of the proposals
' left in TeNA. An optional first pass (sGoFlg above 1) runs with gintSIKO 3 and rebuilds the
' tables whenever CRLT.intT changes between consecutive entries; a second pass always runs with
' gintSIKO 2. Commits go through sJOutTujyo/sJSetTujyo for JUGYO and the 2-suffixed forms for
' Sentaku, and sJSSETALL(False) follows each pass. TeachTeNaMode and gintSIKO are changed during
' the run and restored before the function returns how many slots still have intDnum 0.
Partial Module AIgogo

    ''' <summary>
    ''' Returns the number of JUGYO slots whose intDnum is still 0 after both passes, counted over
    ''' every entry, including entries skipped by the gintKamokuLL or fJMatch filters. Returns 0 at
    ''' once when gintJyugyo is 0.
    ''' </summary>
    Public Function fJYURGo(ByVal sGoFlg As Integer) As Integer
        Dim intRC As Integer
        Dim i, j, k, q, y, INX, CHKX1 As Integer
        Dim CHKDD, CHKHH As Integer
        Dim CHKY As Integer
        Dim intLMAX As Integer
        Dim OldMode As Integer
        Dim LVL, OldLVL As Integer
        Dim arrTEIAN(50) As TENAOSI.tblTEIAN
        Dim udtTEIAN As TENAOSI.tblTEIAN
        Dim bJID, CHKJID, bHHJI As Integer
        Dim bKD, bDHK As Integer
        Dim bJHR, bJHL As Integer
        Dim wZ As Integer
        Dim CHKZ As Integer
        Dim wJISU As Integer

        If 定義.gintJyugyo = 0 Then Exit Function
        intRC = 0
        ' gintKamokuLLres(2) is cleared only when a filter is active. It is set to 1 below as soon
        ' as a filtered-in entry has an unplaced slot, and it is summed into gintKamokuLLres(0) at
        ' the end.
        If gintKamokuLL > 0 Or 定義.gintShiteFLG = 1 Then gintKamokuLLres(2) = 0

        ' Both saved values are written back just before returning, so callers see TeachTeNaMode
        ' and gintSIKO as they were.
        OldMode = TeachTeNaMode

        intLMAX = 定義.gintSIKO

        ' Optional first pass, run with gintSIKO 3. Both candidate cursors start at 1.
        If sGoFlg > 1 Then '講師優先設定
            定義.gintSIKO = 3
            CHKJID = 1
            CHKY = 1
            For CHKX1 = 1 To 定義.gintJyugyo
                ' Setting gintCHUDAN ends this pass before the next entry. The second pass then
                ' places nothing but still counts unplaced slots.
                If 定義.gintCHUDAN > 0 Then Exit For
                ' Entries are visited in the order given by setJugyo(0, n).
                INX = setJugyo(0, CHKX1)
                ' bKD doubles as a skip flag here. It is nonzero when gintKamokuLL is set and
                ' differs from this entry's CRLT.intL, or when gintShiteFLG is 1 and fJMatch
                ' returns 0. It is reset to 0 before sMakeGO uses it as a result.
                If gintKamokuLL > 0 Then
                    If gintKamokuLL = 定義.JUGYO(INX).CRLT.intL Then
                        bKD = 0
                    Else
                        bKD = gintKamokuLL
                    End If
                Else
                    bKD = 0
                End If
                If 定義.gintShiteFLG = 1 Then
                    If fJMatch(INX) = 0 Then bKD = 1
                End If
                ' When CRLT.intT differs from the previous entry's, TenaTBLMake rebuilds the
                ' candidate tables and both cursors restart at 1. The second pass has no such
                ' step.
                If CHKX1 > 1 Then
                    If 定義.JUGYO(INX).CRLT.intT <> 定義.JUGYO(setJugyo(0, CHKX1 - 1)).CRLT.intT Then
                        Call TenaTBLMake()
                        CHKJID = 1
                        CHKY = 1
                    End If
                End If
                If 定義.gintCHUDAN = 0 And bKD = 0 Then
                    For i = 1 To 定義.JUGYO(INX).JYU.numMAX
                        ' bJHR/bHHJI remember the CHKDD/CHKHH of a placed block for use by a later
                        ' block of the same entry. They are cleared at the first slot of each
                        ' entry.
                        If i = 1 Then
                            bJHR = 0
                            bHHJI = 0
                        End If
                        ' Only slots with intDnum 0 are treated as unplaced.
                        If 定義.JUGYO(INX).JYU.intDnum(i) = 0 Then
                            If gintKamokuLL > 0 Or 定義.gintShiteFLG = 1 Then gintKamokuLLres(2) = 1
                            TeachTeNaMode = 5
                            bJHL = 0
                            bJID = 定義.JUGYO(INX).JYU.intJnum(i)
                            ' bJHL counts every slot sharing this slot's intJnum, which is also
                            ' the block's first slot index. For example, intJnum values 1,1,3,3,3
                            ' give bJHL 2 at i=1 and 3 at i=3.
                            For j = 1 To 定義.JUGYO(INX).JYU.numMAX
                                If bJID = 定義.JUGYO(INX).JYU.intJnum(j) Then
                                    bJHL += 1
                                End If
                            Next
                            ' Single-slot blocks are not proposed. The proposal starts with no
                            ' source (intSDD/intSHH 0) and no target, and covers slots intJnum to
                            ' intJnum+bJHL-1.
                            If bJHL > 1 Then
                                udtTEIAN.intTEIAN = 0
                                udtTEIAN.intSJ = 1
                                udtTEIAN.intNum = INX
                                udtTEIAN.intJnum = bJID
                                udtTEIAN.intKnum = bJID
                                udtTEIAN.intLEN = bJHL
                                udtTEIAN.intSDD = 0
                                udtTEIAN.intSHH = 0
                                udtTEIAN.intDDD = 0
                                udtTEIAN.intDHH = 0
                                bKD = 0
                                bDHK = 0
                                y = 1
                                ' TenaTBL2(0).DDx holds the entry count, and at most that many
                                ' tries are made. The loop also ends once sMakeGO leaves bKD
                                ' nonzero, or when gintCHUDAN is set.
                                Do While bKD = 0 And y <= TenaTBL2(0).DDx And 定義.gintCHUDAN = 0
                                    ' If an earlier block of this entry was placed and gintDay is
                                    ' 11, the next try mirrors its CHKDD by 6, keeping CHKHH: 2
                                    ' becomes 8 and 9 becomes 3. A remembered CHKDD of 6 is not
                                    ' mirrored.
                                    If bJHR > 0 And bJHR <> 6 And bHHJI > 0 And 定義.gintDay = 11 Then
                                        CHKHH = bHHJI
                                        If bJHR > 6 Then
                                            CHKDD = bJHR - 6
                                        Else
                                            CHKDD = bJHR + 6
                                        End If
                                        bHHJI = 0
                                        bJHR = 0
                                    Else
                                        ' With gintDay 10 the shift is 5, so 3 becomes 8 and 7
                                        ' becomes 2. The memory is cleared, so only the first try
                                        ' uses the mirrored value.
                                        If bJHR > 0 And bHHJI > 0 And 定義.gintDay = 10 Then
                                            CHKHH = bHHJI
                                            If bJHR > 5 Then
                                                CHKDD = bJHR - 5
                                            Else
                                                CHKDD = bJHR + 5
                                            End If
                                            bHHJI = 0
                                            bJHR = 0
                                        Else
                                            ' Otherwise the TenaTBL2 entry at cursor CHKY is
                                            ' tried.
                                            CHKDD = TenaTBL2(CHKY).DDx
                                            CHKHH = TenaTBL2(CHKY).HHx
                                        End If
                                    End If

                                    ' The cursor advances even when a mirrored value was used.
                                    ' Wrapping past the count rebuilds the tables, so the sequence
                                    ' carries on across blocks and entries instead of restarting
                                    ' per block.
                                    CHKY += 1
                                    If CHKY > TenaTBL2(0).DDx Then
                                        Call TenaTBLMake()
                                        CHKJID = 1
                                        CHKY = 1
                                    End If
                                    ' sMakeGO fills TeNA and sets bKD. Any nonzero bKD ends the
                                    ' loop, and a value above 1 lets the selection below also take
                                    ' the second chain.
                                    Call sMakeGO(udtTEIAN, bKD, bDHK, CHKDD, CHKHH)
                                    y += 1
                                Loop
                                If bKD > 0 Then
                                    ' In VB, And binds tighter than Or. So the values are kept for
                                    ' mirroring when gintDay is 11 and i is 1, or when i is 5 for
                                    ' any gintDay.
                                    If 定義.gintDay = 11 And i = 1 Or i = 5 Then
                                        bJHR = CHKDD
                                        bHHJI = CHKHH
                                    End If
                                    If bKD > 1 Then
                                        ' Rnd() > 0.5 gives True (-1) or False (0), so CHKZ is 0 -
                                        ' (-1) = 1 or 0 - 0 = 0. When bKD is above 1, one of two
                                        ' proposal chains is picked at random.
                                        CHKZ = 0 - ((Rnd() > 0.5) * 1)
                                    Else
                                        CHKZ = 1
                                    End If
                                    ' TeNA is read as runs of rising intLeveL, and each entry
                                    ' whose level does not rise starts a new chain. wZ counts the
                                    ' chains passed, the scan stops at the break after chain
                                    ' number CHKZ, and each entry is copied into arrTEIAN at its
                                    ' level.
                                    OldLVL = 0
                                    LVL = 0
                                    wZ = 0
                                    For q = 1 To TeNAMAX
                                        If TeNA(q).intLeveL > OldLVL Then
                                            OldLVL = TeNA(q).intLeveL
                                            arrTEIAN(OldLVL) = TeNA(q).Clones
                                        Else
                                            If wZ = CHKZ Then
                                                LVL = OldLVL
                                                Exit For
                                            Else
                                                wZ += 1
                                                OldLVL = TeNA(q).intLeveL
                                                arrTEIAN(OldLVL) = TeNA(q).Clones
                                            End If
                                        End If
                                    Next
                                    ' Example: levels 1,2,3,1,2,1 with CHKZ 1 copy chain two into
                                    ' arrTEIAN(1..2) and stop at the sixth entry with LVL 2. With
                                    ' CHKZ 0 the scan stops at the fourth entry with LVL 3. If no
                                    ' break is reached, LVL takes the last level seen.
                                    If LVL = 0 Then LVL = OldLVL
                                    For q = 1 To LVL
                                        ' Each move first takes the block out of its source when
                                        ' it has one. wJISU maps the source start to slot intJnum:
                                        ' intSHH 3, intKnum 2 and intJnum 4 give 5.
                                        If arrTEIAN(q).intSDD > 0 And arrTEIAN(q).intSHH > 0 Then
                                            wJISU = arrTEIAN(q).intSHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            If arrTEIAN(q).intSJ = 1 Then
                                                sJOutTujyo(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intSDD, wJISU)
                                            Else
                                                sJOutTujyo2(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intSDD, wJISU)
                                            End If
                                        End If
                                        ' Every slot of the block then gets the target intDDD and
                                        ' consecutive intHnum values; intDHH 2, intKnum 4 and
                                        ' slots 4..5 give 2 and 3. intSJ 1 writes into JUGYO, any
                                        ' other value into Sentaku.
                                        For k = arrTEIAN(q).intJnum To arrTEIAN(q).intJnum + arrTEIAN(q).intLEN - 1
                                            If arrTEIAN(q).intSJ = 1 Then
                                                定義.JUGYO(arrTEIAN(q).intNum).JYU.intDnum(k) = arrTEIAN(q).intDDD
                                                定義.JUGYO(arrTEIAN(q).intNum).JYU.intHnum(k) = arrTEIAN(q).intDHH + k - arrTEIAN(q).intKnum
                                            Else
                                                定義.Sentaku(arrTEIAN(q).intNum).JYU.intDnum(k) = arrTEIAN(q).intDDD
                                                定義.Sentaku(arrTEIAN(q).intNum).JYU.intHnum(k) = arrTEIAN(q).intDHH + k - arrTEIAN(q).intKnum
                                            End If
                                        Next
                                        ' The block is set at its target only when both target
                                        ' values are positive. A zero target leaves the slots
                                        ' holding 0 after the removal above.
                                        If arrTEIAN(q).intDDD > 0 And arrTEIAN(q).intDHH > 0 Then
                                            wJISU = arrTEIAN(q).intDHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            If arrTEIAN(q).intSJ = 1 Then
                                                sJSetTujyo(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intDDD, wJISU, arrTEIAN(q).intKnum)
                                            Else
                                                sJSetTujyo2(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intDDD, wJISU)
                                            End If
                                        End If
                                    Next
                                    定義.gintNOKORI -= 1
                                End If
                            End If
                            ' Moves i past the rest of the block whether or not it was placed. VB
                            ' lets the loop body change the For variable.
                            i += bJHL - 1
                        End If
                    Next
                End If
            Next
            ' Commits the first pass before the second begins.
            Call sJSSETALL(False)
        End If


        ' Second pass, always run. The cursors restart, but the tables are not rebuilt here.
        TeachTeNaMode = 5 '空いているところを指定
        定義.gintSIKO = 2
        CHKJID = 1
        CHKY = 1
        For CHKX1 = 1 To 定義.gintJyugyo
            INX = setJugyo(0, CHKX1)
            If gintKamokuLL > 0 Then
                If gintKamokuLL = 定義.JUGYO(INX).CRLT.intL Then
                    bKD = 0
                Else
                    bKD = gintKamokuLL
                End If
            Else
                bKD = 0
            End If
            If 定義.gintShiteFLG = 1 Then
                If fJMatch(INX) = 0 Then bKD = 1
            End If
            ' Same filtering as the first pass, but without the per-entry gintCHUDAN exit or the
            ' CRLT.intT rebuild. A set gintCHUDAN only blocks placement through this condition.
            If 定義.gintCHUDAN = 0 And bKD = 0 Then
                For i = 1 To 定義.JUGYO(INX).JYU.numMAX
                    If 定義.JUGYO(INX).JYU.intDnum(i) = 0 Then
                        If gintKamokuLL > 0 Or 定義.gintShiteFLG = 1 Then gintKamokuLLres(2) = 1
                        bJHL = 0
                        bJID = 定義.JUGYO(INX).JYU.intJnum(i)
                        For j = 1 To 定義.JUGYO(INX).JYU.numMAX
                            If bJID = 定義.JUGYO(INX).JYU.intJnum(j) Then
                                bJHL += 1
                            End If
                        Next
                        If bJHL > 1 Then
                            udtTEIAN.intTEIAN = 0
                            udtTEIAN.intSJ = 1
                            udtTEIAN.intNum = INX
                            udtTEIAN.intJnum = bJID
                            udtTEIAN.intKnum = bJID
                            udtTEIAN.intLEN = bJHL
                            udtTEIAN.intSDD = 0
                            udtTEIAN.intSHH = 0
                            udtTEIAN.intDDD = 0
                            udtTEIAN.intDHH = 0
                            bKD = 0
                            bDHK = 0
                            y = 1
                            ' The try limit comes from TenaTBL1's count. Because y rises by 2, a
                            ' count of 10 allows tries at y = 1, 3, 5, 7, 9, five in all.
                            Do While bKD = 0 And y <= TenaTBL1(0).DDx And 定義.gintCHUDAN = 0
                                If bJHL = 1 Then
                                    CHKDD = TenaTBL1(CHKJID).DDx
                                    CHKHH = TenaTBL1(CHKJID).HHx
                                    CHKJID += 1
                                    If CHKJID > TenaTBL1(0).DDx Then
                                        Call TenaTBLMake()
                                        CHKJID = 1
                                        CHKY = 1
                                    End If
                                Else

                                    ' Blocks here always have bJHL above 1, so candidates come
                                    ' from TenaTBL2 at cursor CHKY, which wraps with a rebuild as
                                    ' in the first pass.
                                    CHKDD = TenaTBL2(CHKY).DDx
                                    CHKHH = TenaTBL2(CHKY).HHx
                                    CHKY += 1
                                    If CHKY > TenaTBL2(0).DDx Then
                                        Call TenaTBLMake()
                                        CHKJID = 1
                                        CHKY = 1
                                    End If

                                End If
                                Call sMakeGO(udtTEIAN, bKD, bDHK, CHKDD, CHKHH)
                                y += 2
                            Loop
                            ' Chain selection matches the first pass. The commit below differs
                            ' only in testing intSJ once per arrTEIAN entry, before the remove,
                            ' write and set steps.
                            If bKD > 0 Then
                                If bKD > 1 Then
                                    CHKZ = 0 - ((Rnd() > 0.5) * 1)
                                Else
                                    CHKZ = 1
                                End If
                                OldLVL = 0
                                LVL = 0
                                wZ = 0
                                For q = 1 To TeNAMAX
                                    If TeNA(q).intLeveL > OldLVL Then
                                        OldLVL = TeNA(q).intLeveL
                                        arrTEIAN(OldLVL) = TeNA(q).Clones
                                    Else
                                        If wZ = CHKZ Then
                                            LVL = OldLVL
                                            Exit For
                                        Else
                                            wZ += 1
                                            OldLVL = TeNA(q).intLeveL
                                            arrTEIAN(OldLVL) = TeNA(q).Clones
                                        End If
                                    End If
                                Next
                                If LVL = 0 Then LVL = OldLVL
                                For q = 1 To LVL
                                    If arrTEIAN(q).intSJ = 1 Then
                                        If arrTEIAN(q).intSDD > 0 And arrTEIAN(q).intSHH > 0 Then
                                            wJISU = arrTEIAN(q).intSHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            sJOutTujyo(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intSDD, wJISU)
                                        End If
                                        For k = arrTEIAN(q).intJnum To arrTEIAN(q).intJnum + arrTEIAN(q).intLEN - 1
                                            定義.JUGYO(arrTEIAN(q).intNum).JYU.intDnum(k) = arrTEIAN(q).intDDD
                                            定義.JUGYO(arrTEIAN(q).intNum).JYU.intHnum(k) = arrTEIAN(q).intDHH + k - arrTEIAN(q).intKnum
                                        Next
                                        If arrTEIAN(q).intDDD > 0 And arrTEIAN(q).intDHH > 0 Then
                                            wJISU = arrTEIAN(q).intDHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            sJSetTujyo(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intDDD, wJISU, arrTEIAN(q).intKnum)
                                        End If
                                    Else
                                        If arrTEIAN(q).intSDD > 0 And arrTEIAN(q).intSHH > 0 Then
                                            wJISU = arrTEIAN(q).intSHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            sJOutTujyo2(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intSDD, wJISU)
                                        End If
                                        For k = arrTEIAN(q).intJnum To arrTEIAN(q).intJnum + arrTEIAN(q).intLEN - 1
                                            定義.Sentaku(arrTEIAN(q).intNum).JYU.intDnum(k) = arrTEIAN(q).intDDD
                                            定義.Sentaku(arrTEIAN(q).intNum).JYU.intHnum(k) = arrTEIAN(q).intDHH + k - arrTEIAN(q).intKnum
                                        Next
                                        If arrTEIAN(q).intDDD > 0 And arrTEIAN(q).intDHH > 0 Then
                                            wJISU = arrTEIAN(q).intDHH + arrTEIAN(q).intJnum - arrTEIAN(q).intKnum
                                            sJSetTujyo2(arrTEIAN(q).intNum, arrTEIAN(q).intJnum, arrTEIAN(q).intLEN, arrTEIAN(q).intDDD, wJISU)
                                        End If
                                    End If
                                Next
                                定義.gintNOKORI -= 1
                            End If
                        End If
                        ' Skips the rest of the block, as in the first pass.
                        i += bJHL - 1
                    End If
                Next
            End If
            ' This count runs for every entry, filtered or not, and builds the return value.
            For i = 1 To 定義.JUGYO(INX).JYU.numMAX
                If 定義.JUGYO(INX).JYU.intDnum(i) = 0 Then intRC += 1
            Next
        Next
        ' gintKamokuLLres(0) totals entries 1 to 3, and only entry 2 is set in this function.
        gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3)
        TeachTeNaMode = OldMode
        定義.gintSIKO = intLMAX
        ' Commits the second pass after the saved modes are restored.
        Call sJSSETALL(False)

        fJYURGo = intRC
    End Function
End Module
