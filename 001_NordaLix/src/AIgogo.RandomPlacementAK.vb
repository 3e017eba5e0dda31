' Tries to place one lesson block of JUGYO(SS) into a free day and hour slot. The block is the run
' of entries that share entry JJ's intJnum. The block is described in a TENAOSI.tblTEIAN record
' and passed to sTeianGO. The first free slot is then taken from TenaTBL1 or TenaTBL2, and the
' TeNA rows that begin at that slot are read as a chain of moves in tblGO. Each move rewrites the
' day and hour arrays of JUGYO or Sentaku, with helper calls made before and after the rewrite.
' gintSIKO and TeachTeNaMode are changed only for the run and restored at the end, and a
' successful placement decrements gintNOKORI and returns 1.
Option Strict Off
Option Explicit On
Partial Module AIgogo

    '###335 BP=1017:sGoFlg=0 : 制約なし
    Public Function fJYUDOAK(ByVal sGoFlg As Integer, ByRef SS As Integer, ByRef JJ As Integer) As Integer
        ' Indexed by TeNA level, so each element holds the move for one level of the chain; the
        ' apply loops start at index 1.
        Dim tblGO(100) As TENAOSI.tblTEIAN
        Dim tblTEIAN As TENAOSI.tblTEIAN
        Dim intTeachTeNaMode, intSIKOBAK As Integer
        Dim intC1, intC1SV, intO, ii As Integer
        Dim intX, intY, intS, intCNT As Integer
        Dim r, intMAX As Integer
        Dim intJnum, intLOOP, iDDD, iHHH As Integer
        Dim intJnumSUM, intDDDSUM, intJDDSUM, intJHHSUM As Integer
        Dim intSDHH As Integer

        ' With On Error Resume Next a failing statement is skipped and execution goes on, so the
        ' restore of gintSIKO and TeachTeNaMode near the end is still reached after a runtime
        ' error.
        On Error Resume Next

        ' With gintJyugyo at 0 the function returns 0 before any global is saved or changed, so
        ' nothing needs restoring.
        If gintJyugyo = 0 Then
            fJYUDOAK = 0
            Exit Function
        End If

        ' The return value starts at 0 and becomes 1 only after a slot is found and the moves are
        ' applied.
        gintTYOI = 0
        gintTYOICNT = 0
        fJYUDOAK = 0

        'カリキュラムチェックの場合、先生数チェック結果*3
        If gintKamokuLL > 0 Or gintShiteFLG = 1 Then gintKamokuLLres(3) = 0

        '初期設定
        intTeachTeNaMode = TENAOSI.TeachTeNaMode
        ' gintSIKO is saved locally for the restore at the end; the same value is also left in
        ' giSikoBAK.
        intSIKOBAK = gintSIKO
        giSikoBAK = gintSIKO

        Select Case sGoFlg
            Case 3
                If gintLIMIT < 50 Then
                    ' Under Option Strict Off a true comparison counts as -1, so each threshold
                    ' passed lowers gintSIKO: 3 becomes 2, 5 becomes 3, and 20 becomes 20-1-1-4 =
                    ' 14, while values up to 2 stay unchanged.
                    gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + CShort(gintSIKO > 16) * 4
                End If
            ' Case 2 makes the same reduction as case 3, but only when gintLIMIT is below 30; any
            ' other sGoFlg leaves gintSIKO as it is.
            Case 2
                If gintLIMIT < 30 Then
                    gintSIKO = gintSIKO + (gintSIKO > 2) + (gintSIKO > 4) + CShort(gintSIKO > 16) * 4
                End If
        End Select
        intX = 1
        intS = 1

        'カリキュラムチェックの場合、開始科目Noにかかわらず一回目のみ処理する
        Dim iKamokuLL As Integer
        If gintKamokuLL > 0 Then
            If gintKamokuLL = JUGYO(SS).CRLT.intL Then
                iKamokuLL = 0
            Else
                iKamokuLL = gintKamokuLL
            End If
        Else
            iKamokuLL = 0
        End If

        '片寄せの場合、必修クラスにかかわらず一回目のみ処理する
        If gintShiteFLG = 1 Then
            If fJMatch(SS) = 0 Then
                iKamokuLL = 1
            End If
        End If

        If JUGYO(SS).JYU.intDnum(JJ) = 0 Or 1 = 1 Then

            ' The check result in gintKamokuLLres(3) was cleared at the start and is set to 1
            ' here, so it counts in the total at the end.
            If gintKamokuLL > 0 Or gintShiteFLG = 1 Then gintKamokuLLres(3) = 1

            '日付またはクラスが未定なら-->時限を固定してチェック
            TeachTeNaMode = 5

            ' The loop counts the entries of JUGYO(SS).JYU that share entry JJ's intJnum into
            ' intY, which gives the block length; for example, intJnum values 3,3,3,5 with JJ on a
            ' 3 give intY = 3.
            intJnum = JUGYO(SS).JYU.intJnum(JJ)

            intY = 0
            intLOOP = JUGYO(SS).JYU.numMAX
            For ii = 1 To intLOOP
                If intJnum = JUGYO(SS).JYU.intJnum(ii) Then
                    intY = intY + 1
                End If
            Next

            ' intSJ = 1 selects JUGYO rather than Sentaku in the apply loop, intJnum and intKnum
            ' both mark the start of the block, intLEN is its size, and zero day and hour fields
            ' mean there is no source slot and no destination yet.
            With tblTEIAN
                .intTEIAN = 0
                .intSJ = 1
                .intNum = SS
                .intJnum = intJnum
                .intKnum = intJnum
                .intLEN = intY
                .intSDD = 0
                .intSHH = 0
                .intDDD = 0
                .intDHH = 0
            End With

            intC1 = 0
            intC1SV = 0
            intS = 0

            ' After this call the code reads intC1 and TeNaARI, and only a positive intC1 lets the
            ' slot search go on.
            Call sTeianGO(tblTEIAN, TeNaARI, intC1, intC1SV)

            If intC1 > 0 Then
                ' Element 0 of TenaTBL1 or TenaTBL2 holds the candidate count in DDx. A one-entry
                ' block scans TenaTBL1 and a longer block scans TenaTBL2, and the first slot whose
                ' TeNaARI.iNM cell is 0 is taken. If no slot is free, intS stays 0 and nothing is
                ' placed.
                If intY = 1 Then
                    With TenaTBL1(0)
                        For intX = 1 To .DDx
                            iDDD = TenaTBL1(intX).DDx
                            iHHH = TenaTBL1(intX).HHx
                            If TeNaARI.iNM(iDDD, iHHH) = 0 Then
                                intS = intX
                                Exit For
                            End If
                        Next
                    End With
                Else
                    With TenaTBL2(0)
                        For intX = 1 To .DDx
                            iDDD = TenaTBL2(intX).DDx
                            iHHH = TenaTBL2(intX).HHx
                            If TeNaARI.iNM(iDDD, iHHH) = 0 Then
                                intS = intX
                                Exit For
                            End If
                        Next
                    End With
                End If

            End If

            If intS > 0 Then
                intJnumSUM = 0
                intO = 0

                intDDDSUM = 0
                intMAX = TeNAMAX
                ' Finds the level-1 TeNA row whose day and hour equal the chosen slot and keeps
                ' its index in intDDDSUM. The next level-1 row ends the range one row earlier, and
                ' that end is stored in intO.
                For r = 1 To intMAX
                    If TeNA(r).intLeveL = 1 Then
                        If intDDDSUM = 0 Then
                            If TeNA(r).intDDD = iDDD And TeNA(r).intDHH = iHHH Then
                                intDDDSUM = r
                            End If
                        Else
                            intO = r - 1
                            Exit For
                        End If
                    End If

                Next


                '集計
                intC1SV = 0
                intJDDSUM = 0
                intJHHSUM = 0

                ' If no later level-1 row exists, the range runs to TeNAMAX.
                If intO = 0 Then
                    intO = TeNAMAX
                End If

                ' Copies the first chain of rising levels into tblGO, one row per level. Because
                ' intJnumSUM is 0, the first row whose level does not rise ends the walk and fixes
                ' the depth; for example, levels 1,2,3,2 fill tblGO(1..3) and set intJDDSUM = 3.
                For intX = intDDDSUM To intO
                    If TeNA(intX).intLeveL > intC1SV Then
                        intC1SV = TeNA(intX).intLeveL
                        tblGO(intC1SV) = TeNA(intX).Clones
                    Else
                        If intJHHSUM = intJnumSUM Then
                            intJDDSUM = intC1SV
                            Exit For
                        End If
                        intJHHSUM = intJHHSUM + 1
                        intC1SV = TeNA(intX).intLeveL
                        tblGO(intC1SV) = TeNA(intX).Clones
                    End If
                Next

                ' If the range ends while the levels are still rising, the depth is the last level
                ' reached.
                If intJDDSUM = 0 Then intJDDSUM = intC1SV

                ' Each level is applied in order: a call for its old slot, then the day and hour
                ' rewrite, then a call for its new slot, so the first call runs while the arrays
                ' still hold the old values. intSJ picks JUGYO with the plain helpers or Sentaku
                ' with the helpers ending in 2.
                For intX = 1 To intJDDSUM
                    If tblGO(intX).intSDD > 0 And tblGO(intX).intSHH > 0 Then
                        ' This is the hour of the block's first entry: intSHH shifted by the
                        ' offset of intJnum from intKnum, so intSHH 2, intJnum 5 and intKnum 4
                        ' give 3.
                        intSDHH = tblGO(intX).intSHH + tblGO(intX).intJnum - tblGO(intX).intKnum
                        If tblGO(intX).intSJ = 1 Then
                            Call sJOutTujyo(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intSDD, intSDHH)
                        Else
                            Call sJOutTujyo2(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intSDD, intSDHH)
                        End If
                    End If

                    ' Every entry in the block gets day intDDD and consecutive hours; with intDHH
                    ' 2 and intKnum = intJnum = 4, a block of length 2 gets hours 2 and 3.
                    For intY = tblGO(intX).intJnum To tblGO(intX).intJnum + tblGO(intX).intLEN - 1
                        If tblGO(intX).intSJ = 1 Then
                            JUGYO(tblGO(intX).intNum).JYU.intDnum(intY) = tblGO(intX).intDDD
                            JUGYO(tblGO(intX).intNum).JYU.intHnum(intY) = tblGO(intX).intDHH + intY - tblGO(intX).intKnum
                        Else
                            Sentaku(tblGO(intX).intNum).JYU.intDnum(intY) = tblGO(intX).intDDD
                            Sentaku(tblGO(intX).intNum).JYU.intHnum(intY) = tblGO(intX).intDHH + intY - tblGO(intX).intKnum
                        End If
                    Next

                    ' This step is skipped when the level has no destination day or hour, and of
                    ' the two helpers only sJSetTujyo also receives intKnum.
                    If tblGO(intX).intDDD > 0 And tblGO(intX).intDHH > 0 Then
                        intSDHH = tblGO(intX).intDHH + tblGO(intX).intJnum - tblGO(intX).intKnum
                        If tblGO(intX).intSJ = 1 Then
                            Call sJSetTujyo(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intDDD, intSDHH, tblGO(intX).intKnum)
                        Else
                            Call sJSetTujyo2(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intDDD, intSDHH)
                        End If

                    End If
                Next


                ' One fewer item remains after each successful placement.
                gintNOKORI = gintNOKORI - 1

                fJYUDOAK = 1
                Call sJSSETALL(True)

            End If

        Else
            '手動で、日付またはクラスが未定なら-->時限を固定してチェック
            TeachTeNaMode = 1

            intJnum = JUGYO(SS).JYU.intJnum(JJ)

            intY = 0
            intLOOP = JUGYO(SS).JYU.numMAX
            For ii = 1 To intLOOP
                If intJnum = JUGYO(SS).JYU.intJnum(ii) Then
                    intY = intY + 1
                End If
            Next


            '科目行動
            If intY = 1 Then

                With tblTEIAN
                    .intTEIAN = 0
                    .intSJ = 1
                    .intNum = SS
                    .intJnum = intJnum
                    .intKnum = intJnum
                    .intLEN = intY
                    .intSDD = JUGYO(SS).JYU.intDnum(intJnum)
                    .intSHH = JUGYO(SS).JYU.intHnum(intJnum)
                    .intDDD = 0
                    .intDHH = 0

                End With

                intC1 = 0
                intC1SV = 0

                intCNT = 1

                While intC1 = 0 And intCNT < TenaTBL1(0).DDx And gintCHUDAN = 0
                    If intY = 1 Then
                        iDDD = TenaTBL1(intX).DDx
                        iHHH = TenaTBL1(intX).HHx
                        intX = intX + 1
                        If intX > TenaTBL1(0).DDx Then
                            Call TenaTBLMake()
                            intX = 1
                            intS = 1
                        End If
                    Else
                        iDDD = TenaTBL2(intS).DDx
                        iHHH = TenaTBL2(intS).HHx
                        intS = intS + 1
                        If intS > TenaTBL2(0).DDx Then
                            Call TenaTBLMake()
                            intX = 1
                            intS = 1
                        End If
                    End If

                    Call sMakeGO(tblTEIAN, intC1, intC1SV, iDDD, iHHH)
                    intCNT = intCNT + 2
                End While

            End If


            If intC1 > 0 Then
                If intC1 > 1 Then
                    'ランダムに選ぶ
                    intC1SV = 0 - CInt(Rnd() > 0.5)
                Else
                    intC1SV = 0
                End If

                intO = 0
                intJDDSUM = 0

                intDDDSUM = 0
                intMAX = TeNAMAX
                For r = 1 To intMAX
                    If TeNA(r).intLeveL > intDDDSUM Then
                        intDDDSUM = TeNA(r).intLeveL
                        tblGO(intDDDSUM) = TeNA(r).Clones
                    Else
                        If intJDDSUM = intC1SV Then
                            intO = intDDDSUM
                            Exit For
                        End If
                        intJDDSUM = intJDDSUM + 1
                        intDDDSUM = TeNA(r).intLeveL
                        tblGO(intDDDSUM) = TeNA(r).Clones

                    End If
                Next


                If intO = 0 Then intO = intDDDSUM

                For intX = 1 To intO

                    'ガイド入れ
                    If tblGO(intX).intSDD > 0 And tblGO(intX).intSHH > 0 Then

                        intSDHH = tblGO(intX).intSHH + tblGO(intX).intJnum - tblGO(intX).intKnum
                        If tblGO(intX).intSJ = 1 Then
                            Call sJOutTujyo(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intSDD, intSDHH)
                        Else
                            Call sJOutTujyo2(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intSDD, intSDHH)
                        End If

                    End If

                    For intY = tblGO(intX).intJnum To tblGO(intX).intJnum + tblGO(intX).intLEN - 1
                        If tblGO(intX).intSJ = 1 Then
                            JUGYO(tblGO(intX).intNum).JYU.intDnum(intY) = tblGO(intX).intDDD
                            JUGYO(tblGO(intX).intNum).JYU.intHnum(intY) = tblGO(intX).intDHH + intY - tblGO(intX).intKnum
                        Else
                            Sentaku(tblGO(intX).intNum).JYU.intDnum(intY) = tblGO(intX).intDDD
                            Sentaku(tblGO(intX).intNum).JYU.intHnum(intY) = tblGO(intX).intDHH + intY - tblGO(intX).intKnum
                        End If
                    Next

                    If tblGO(intX).intDDD > 0 And tblGO(intX).intDHH > 0 Then

                        intSDHH = tblGO(intX).intDHH + tblGO(intX).intJnum - tblGO(intX).intKnum

                        If tblGO(intX).intSJ = 1 Then
                            Call sJSetTujyo(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intDDD, intSDHH, tblGO(intX).intKnum)
                        Else
                            Call sJSetTujyo2(tblGO(intX).intNum, tblGO(intX).intJnum, tblGO(intX).intLEN, tblGO(intX).intDDD, intSDHH)
                        End If

                    End If
                Next

            End If

        End If
        ' Element 0 is set to the sum of elements 1 to 3 on every call that gets past the
        ' gintJyugyo check, whichever branch ran.
        gintKamokuLLres(0) = gintKamokuLLres(1) + gintKamokuLLres(2) + gintKamokuLLres(3) '総計
        ' Puts back the values saved at the start so the reduced gintSIKO and mode 5 do not
        ' outlast this call; sJSSETALL(True) then runs again, so on success it runs twice.
        gintSIKO = intSIKOBAK
        TeachTeNaMode = intTeachTeNaMode

        Call sJSSETALL(True)

    End Function

End Module
