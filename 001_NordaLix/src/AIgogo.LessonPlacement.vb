' Places unscheduled lesson slots into day and hour positions and returns how many slots are still
' unplaced. Each lesson taken from setJugyo has each of its open blocks tried against candidate
' positions drawn in turn from TENAOSI.TenaTBL1 (single-slot blocks) or TenaTBL2 (longer blocks);
' TenaTBLMake refills both tables when a cursor runs past the end. When TENAOSI.sMakeGO reports a
' hit, one chain of moves is picked from TeNA by level. That chain is applied by releasing old
' positions with sJOutTujyo, writing the JUGYO or Sentaku day and hour arrays, and setting new
' positions with sJSetTujyo. A faster first pass runs only when sGoFlg is above 1; a full second
' pass always follows, and sJSSETALL(False) runs after a pass only if gintNOKORI changed.
' 定義.gintSIKO and TeachTeNaMode are changed during the passes and put back before returning.
Option Strict Off
Option Explicit On
Partial Module AIgogo

    ''' <summary>
    ''' sGoFlg picks the mode: 0 or 1 runs only the full pass, 2 or 3 may also lower gintSIKO for
    ''' the first pass, and above 2 lets already placed slots marked intHOPT 11 be moved at random.
    ''' The return value is the number of slots with intDnum 0 counted over every lesson after the
    ''' full pass, including lessons the filters skipped.
    ''' </summary>
    Public Function fJYUGo(ByVal sGoFlg As Integer) As Integer
        ' Static, so it is shared by every call and set from gintNOKORI only on the first call;
        ' later calls compare against the count left by the previous pass or call, which decides
        ' whether sJSSETALL runs.
        Static previousNokori As Integer = 定義.gintNOKORI

        '1,2,3に上げられる場合の時だけ1限目から上げにいくので
        '2日目からは指定数<曜日日数となって通常の上げが行われている
        Dim e As Integer
        ' w keeps the caller's TeachTeNaMode so it can be restored at the end, since both passes
        ' overwrite it with 1 or 5.
        Dim w As Integer
        ' With no lessons nothing is saved or changed and 0 is returned; previousNokori still got
        ' its first value from the Static initialiser.
        If 定義.gintJyugyo = 0 Then
            Return 0
        End If
        Dim i As Integer
        e = 0
        Dim ii As Integer
        Dim LIMIT As Integer
        Dim og As Integer
        Dim ot As Integer
        Dim go As Integer
        Dim oj As Integer
        Dim [iS] As Integer
        ' setSA describes one search request for sMakeGO: intSJ 1 means a JUGYO row (anything else
        ' means Sentaku), intJnum and intKnum are the block's slot number, intLEN its length, SDD
        ' and SHH the current day and hour (0 for unplaced) and DDD and DHH the target, left 0 for
        ' the search to fill.
        Dim setSA As TENAOSI.tblTEIAN

        Dim KamokuLorS As Integer
        Dim gio As Integer
        Dim giW As Integer
        Dim TYu As Integer
        Dim x1 As Integer
        Dim EXC As Integer
        Dim intTYU2 As Integer
        Dim intCNT As Integer
        Dim iLV As Integer
        Dim iSKIP As Integer
        Dim iHH As Integer
        ' Indexed by chain level, so levels found in TeNA must lie between 1 and 50; element 0 is
        ' never filled or applied.
        Dim setTENAOSI(50) As TENAOSI.tblTEIAN

        Dim iGOj As Integer '動作モード11で必要
        ' xTenKI is 0 or 1 and says which chain in TeNA to apply: the first one, or the second one
        ' when the search found more than one.
        Dim xTenKI As Integer
        Dim intMODE As Integer '動作モード5の時
        w = TeachTeNaMode
        ' saveSIKO is taken before any change so both passes derive from, and the end restores,
        ' the caller's gintSIKO.
        Dim saveSIKO As Integer
        saveSIKO = 定義.gintSIKO
        If sGoFlg > 1 Then  'これは正確にはTrueではなく7でなければならない！
            '限りなく高速な部類に切換えを行う
            Select Case sGoFlg
                ' Under Option Strict Off a true comparison converts to -1, so each threshold
                ' passed lowers gintSIKO: 20 becomes 20-1-1-2 = 16, 5 becomes 3, 3 becomes 2, and
                ' 2 or less is unchanged. Mode 3 does this while gintLIMIT is below 50.
                Case 3
                    If gintLIMIT < 50 Then 定義.gintSIKO = 定義.gintSIKO + (定義.gintSIKO > 2) + (定義.gintSIKO > 4) + (定義.gintSIKO > 16) * 2
                ' Mode 2 applies the same reduction only while gintLIMIT is below 25; other modes
                ' above 1 keep gintSIKO as saved.
                Case 2
                    If gintLIMIT < 25 Then 定義.gintSIKO = 定義.gintSIKO + (定義.gintSIKO > 2) + (定義.gintSIKO > 4) + (定義.gintSIKO > 16) * 2
                Case Else
            End Select
            ' TYu is the next row in TenaTBL1 and x1 the next row in TenaTBL2; every table rebuild
            ' resets both to 1.
            TYu = 1
            x1 = 1
            For i = 1 To 定義.gintJyugyo
                ' A nonzero gintCHUDAN stops this pass at once. The full pass below has no such
                ' exit but skips its placement work for every lesson.
                If 定義.gintCHUDAN > 0 Then Exit For
                KamokuLorS = setJugyo(0, i) 'S番号

                ' EXC nonzero excludes the lesson: a requested L type (gintKamokuLL) that differs
                ' from the lesson's CRLT.intL excludes it, and so does a zero from fJMatch when
                ' gintShiteFLG is 1.
                If gintKamokuLL > 0 Then  '科目Ｌ型指定
                    If gintKamokuLL = 定義.JUGYO(KamokuLorS).CRLT.intL Then
                        EXC = 0
                    Else
                        EXC = gintKamokuLL
                    End If
                Else
                    EXC = 0
                End If
                If 定義.gintShiteFLG = 1 Then   '指定飛び飛びかどうか
                    If fJMatch(KamokuLorS) = 0 Then
                        EXC = 1
                    End If
                End If
                ' Whenever CRLT.intT differs from the previous lesson's, the candidate tables are
                ' rebuilt and both cursors restart, so each run of equal intT values starts with
                ' fresh tables. The full pass does not do this.
                If i > 1 Then   '曜日関係？
                    If 定義.JUGYO(KamokuLorS).CRLT.intT <> 定義.JUGYO(setJugyo(0, i - 1)).CRLT.intT Then
                        TenaTBLMake()
                        TYu = 1
                        x1 = 1
                    End If
                End If
                If 定義.gintCHUDAN = 0 Then
                    If EXC = 0 Then '科目Ｌ型指定なしか一致した科目Ｌ型のものだったら
                        ' Walks the lesson's slots; og and gio hold the position used by the last
                        ' odd-numbered block and are cleared at each odd ot, so only the slot
                        ' right after it can use that position.
                        For ot = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX
                            If ot Mod 2 = 1 Then
                                og = 0
                                gio = 0
                            End If
                            ' intDnum 0 marks an unplaced slot; only these are searched in this
                            ' branch, and TeachTeNaMode is set to 5 for them.
                            If 定義.JUGYO(KamokuLorS).JYU.intDnum(ot) = 0 Then
                                TeachTeNaMode = 5
                                intCNT = 0
                                ' intCNT becomes the block length: the number of slots sharing
                                ' this slot's intJnum, which is at least 1 because slot ot matches
                                ' itself.
                                intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(ot)
                                For oj = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX
                                    If intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(oj) Then
                                        intCNT = intCNT + 1
                                    End If
                                Next
                                If intCNT = 0 Then
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                                ' A fresh request for an unplaced block: no current position (SDD
                                ' and SHH 0) and no target yet.
                                setSA.intTEIAN = 0
                                setSA.intSJ = 1
                                setSA.intNum = KamokuLorS
                                setSA.intJnum = intTYU2
                                setSA.intKnum = intTYU2
                                setSA.intLEN = intCNT
                                setSA.intSDD = 0
                                setSA.intSHH = 0
                                setSA.intDDD = 0
                                setSA.intDHH = 0
                                'LOOP : 各科目ごと
                                [iS] = 0
                                intMODE = 0
                                'LOOP : 科目内
                                ii = 1
                                ' Candidates are tried until sMakeGO leaves iS nonzero, the try
                                ' counter passes the row count held in TenaTBL1(0).DDx, or
                                ' gintCHUDAN is set. iS is read after the loop as the number of
                                ' solutions found, and it is passed only to sMakeGO.
                                Do While [iS] = 0 AndAlso ii <= TENAOSI.TenaTBL1(0).DDx AndAlso 定義.gintCHUDAN = 0
                                    ' When gintDay is 11 and the previous odd block was placed at
                                    ' day og (not 6) and hour gio, the first candidate is that
                                    ' hour on the day mirrored across 6: og 3 gives day 9 and og 8
                                    ' gives day 2. og and gio are then cleared so this is tried
                                    ' only once.
                                    If og > 0 AndAlso og <> 6 AndAlso gio > 0 AndAlso 定義.gintDay = 11 Then '前日の最後の講県が中をすっとんでいる場合
                                        iGOj = gio
                                        If og > 6 Then
                                            giW = og - 6
                                        Else
                                            giW = og + 6
                                        End If
                                        gio = 0
                                        og = 0
                                    ElseIf intCNT = 1 Then
                                        giW = TENAOSI.TenaTBL1(TYu).DDx
                                        iGOj = TENAOSI.TenaTBL1(TYu).HHx
                                        TYu = TYu + 1
                                        If TYu > TENAOSI.TenaTBL1(0).DDx Then
                                            TenaTBLMake()
                                            TYu = 1
                                            x1 = 1
                                        End If
                                    Else
                                        ' Longer blocks draw from TenaTBL2 with the same wrap and
                                        ' rebuild, but the loop bound still uses TenaTBL1's row
                                        ' count.
                                        giW = TENAOSI.TenaTBL2(x1).DDx
                                        iGOj = TENAOSI.TenaTBL2(x1).HHx
                                        x1 = x1 + 1
                                        If x1 > TENAOSI.TenaTBL2(0).DDx Then
                                            TenaTBLMake()
                                            TYu = 1
                                            x1 = 1
                                        End If
                                    End If
                                    '試面作成手順・
                                    '4限を目標療法として,SEQ1-4につづく科目が1-8までの場合に
                                    '1,2は1〜3,3,4は128〜130と順に作っている．
                                    '内側は順繰り，外側がちらほら今試みられている手法は後の時間
                                    '帯がちらほらになる試面を作ろうとしている・
                                    '単科目単時間を作成した場合は前後の作成において，後の時間帯
                                    'に後に作るべき科目・時間帯がないかをサーチする．
                                    '後の時間帯に作るべき科目があった場合，またこの作成時間帯が
                                    'SEQとして作ろうとしている時間帯から一定(2)隔たっている場合，
                                    '後の試面へ上げて作成する．

                                    '作成時間帯が作ろうとしている時間帯から一定(2)隔たっている場合
                                    '科目としては１科目＋１科目，連科目１科目＋１科目，連科目２時間
                                    'は１科目＋１科目という状態をさす・
                                    'これでは単科目２時間連科目+連科目のときはどうなるのか？
                                    '恐らくダウン方向に挿入しても単科目内で時間帯を間隔埋めしてく
                                    '動作になると思われる．

                                    If (intCNT = 1) Then
                                        ' For a two-slot lesson whose second slot is its own
                                        ' single block, a candidate is passed to sMakeGO only if
                                        ' slot 1 is unplaced or at least two days away. With slot
                                        ' 1 on day 3, day 4 gives |3-4| = 1 and is skipped, while
                                        ' day 5 gives 2 and is tried.
                                        If (定義.JUGYO(KamokuLorS).JYU.numMAX = 2) And (intTYU2 = 2) Then '連科目２時間その１限目つまり５Ｔを作ろうとしている場合
                                            If 定義.JUGYO(KamokuLorS).JYU.intDnum(1) > 0 Then   '適切な後の試面(連科目の７Ｔ)が既に作られている場合
                                                If System.Math.Abs(定義.JUGYO(KamokuLorS).JYU.intDnum(1) - giW) > 1 Then   '7Tの日付と今試みている日付が１日以上隔たっている場合,間違ってればこちらを
                                                    TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                                End If
                                            Else
                                                TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                            End If
                                        Else
                                            TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                        End If
                                    Else
                                        TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                    End If
                                    ' Stepping by 2 makes this pass try about half as many
                                    ' candidates as the full pass; with a row count of 10, ii runs
                                    ' 1, 3, 5, 7, 9, giving five tries.
                                    ii = ii + 2
                                Loop

                                If [iS] > 0 Then
                                    ' On a gintDay 11 schedule the position just used by an odd
                                    ' block is kept so the next slot can try its mirror day first.
                                    If 定義.gintDay = 11 AndAlso intTYU2 Mod 2 = 1 Then
                                        og = giW
                                        gio = iGOj
                                    End If
                                    If [iS] > 1 Then
                                        ' Rnd() > 0.5 is true or false, and negating the -1 for
                                        ' true gives 1, so with two or more solutions the first or
                                        ' second chain is chosen with roughly equal odds.
                                        xTenKI = -(Rnd() > 0.5)
                                    Else
                                        xTenKI = 0
                                    End If
                                    LIMIT = 0
                                    go = 0
                                    iSKIP = 0
                                    ' TeNA is read as chains whose levels rise by one step each; a
                                    ' level that does not rise starts the next chain. For levels
                                    ' 1,2,3,1,2 and xTenKI 0, levels 1 to 3 are copied and the
                                    ' scan stops at the fourth entry with go 3. With xTenKI 1 the
                                    ' second chain overwrites setTENAOSI(1) and (2), giving go 2.
                                    For iLV = 1 To TeNAMAX
                                        If TeNA(iLV).intLeveL > LIMIT Then
                                            LIMIT = TeNA(iLV).intLeveL
                                            setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                        Else
                                            If iSKIP = xTenKI Then
                                                go = LIMIT
                                                Exit For
                                            Else
                                                iSKIP = iSKIP + 1
                                                LIMIT = TeNA(iLV).intLeveL
                                                setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                            End If
                                        End If
                                    Next
                                    ' If no later chain began, go is the top level of the last
                                    ' chain copied.
                                    If go = 0 Then
                                        go = LIMIT
                                    End If
                                    ' Each level is applied in order from 1 to go. A move is first
                                    ' released from its old position, then its slot arrays are
                                    ' rewritten, then it is set at its new position.
                                    For iLV = 1 To go
                                        If setTENAOSI(iLV).intSDD > 0 Then
                                            If setTENAOSI(iLV).intSHH > 0 Then
                                                ' Hours are offset from the block's first slot:
                                                ' intSHH 4 with intJnum 5 and intKnum 3 releases
                                                ' from hour 6.
                                                iHH = setTENAOSI(iLV).intSHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum
                                                If setTENAOSI(iLV).intSJ = 1 Then
                                                    sJOutTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                                Else
                                                    sJOutTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                                End If
                                            End If
                                        End If
                                        ' Each slot in the moved run gets the target day and an
                                        ' hour counted from intKnum: intJnum 3, intKnum 3, intLEN
                                        ' 2 and intDHH 4 give slot 3 hour 4 and slot 4 hour 5.
                                        For oj = setTENAOSI(iLV).intJnum To setTENAOSI(iLV).intJnum + setTENAOSI(iLV).intLEN - 1
                                            If setTENAOSI(iLV).intSJ = 1 Then
                                                定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                                定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                            Else
                                                定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                                定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                            End If
                                        Next
                                        ' Only moves with a target day and hour are set, using the
                                        ' same offset rule as the release above; a zero target
                                        ' only clears the slots.
                                        If setTENAOSI(iLV).intDDD > 0 Then
                                            If setTENAOSI(iLV).intDHH > 0 Then
                                                iHH = setTENAOSI(iLV).intDHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum '2002,3
                                                If setTENAOSI(iLV).intSJ = 1 Then
                                                    sJSetTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH, setTENAOSI(iLV).intKnum)
                                                Else
                                                    sJSetTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH)
                                                End If
                                            End If
                                        End If
                                    Next
                                    定義.gintNOKORI = 定義.gintNOKORI - 1
                                End If
                                ' Skips the rest of the block so its slots are not searched again;
                                ' for intCNT 2 at ot 3 this sets ot to 4 and Next moves to 5. This
                                ' relies on a block's slots being consecutive.
                                ot = ot + intCNT - 1
                            ElseIf 定義.JUGYO(KamokuLorS).JYU.intHOPT(ot) = 10 Or (定義.JUGYO(KamokuLorS).JYU.intHOPT(ot) = 11 AndAlso Rnd() > 0.95 AndAlso sGoFlg > 2) Then       'キャンセル可既設定分
                                TeachTeNaMode = 1
                                intCNT = 0
                                intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(ot)
                                For oj = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX
                                    If intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(oj) Then
                                        intCNT = intCNT + 1
                                    End If
                                Next
                                ' Only single-slot blocks are moved here; a longer block is passed
                                ' over and its slots skipped by the ot adjustment below.
                                If intCNT = 1 Then
                                    setSA.intTEIAN = 0
                                    setSA.intSJ = 1
                                    setSA.intNum = KamokuLorS
                                    setSA.intJnum = intTYU2
                                    setSA.intKnum = intTYU2
                                    setSA.intLEN = intCNT
                                    ' The current position is read at index intTYU2, the slot's
                                    ' intJnum value, and passed as SDD and SHH so the chain can
                                    ' release it.
                                    setSA.intSDD = 定義.JUGYO(KamokuLorS).JYU.intDnum(intTYU2)
                                    setSA.intSHH = 定義.JUGYO(KamokuLorS).JYU.intHnum(intTYU2)
                                    setSA.intDDD = 0
                                    setSA.intDHH = 0
                                    'LOOP : 各科目ごと
                                    [iS] = 0
                                    intMODE = 0
                                    'LOOP : 科目内
                                    ii = 1
                                    ' The same candidate search as for unplaced slots but without
                                    ' the mirror-day first try, stepping ii by 2.
                                    Do While [iS] = 0 AndAlso ii <= TENAOSI.TenaTBL1(0).DDx AndAlso 定義.gintCHUDAN = 0
                                        If intCNT = 1 Then
                                            giW = TENAOSI.TenaTBL1(TYu).DDx
                                            iGOj = TENAOSI.TenaTBL1(TYu).HHx
                                            TYu = TYu + 1
                                            If TYu > TENAOSI.TenaTBL1(0).DDx Then
                                                TenaTBLMake()
                                                TYu = 1
                                                x1 = 1
                                            End If
                                        Else
                                            giW = TENAOSI.TenaTBL2(x1).DDx
                                            iGOj = TENAOSI.TenaTBL2(x1).HHx
                                            x1 = x1 + 1
                                            If x1 > TENAOSI.TenaTBL2(0).DDx Then
                                                TenaTBLMake()
                                                TYu = 1
                                                x1 = 1
                                            End If
                                        End If
                                        If intCNT = 1 Then
                                            If (定義.JUGYO(KamokuLorS).JYU.numMAX = 2) And (intTYU2 = 2) Then '連科目２時間その１限目つまり５Ｔを作ろうとしている場合
                                                If 定義.JUGYO(KamokuLorS).JYU.intDnum(1) > 0 Then   '適切な後の試面(連科目の７Ｔ)が既に作られている場合
                                                    If System.Math.Abs(定義.JUGYO(KamokuLorS).JYU.intDnum(1) - giW) > 1 Then   '7Tの日付と今試みている日付が１日以上隔たっている場合,間違ってればこちらを
                                                        TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                                    End If
                                                Else
                                                    TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                                End If
                                            Else
                                                TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                            End If
                                        Else
                                            TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                        End If
                                        ii = ii + 2
                                    Loop

                                    ' The chain is chosen and applied as above, but gintNOKORI is
                                    ' not lowered because the slot was already placed before the
                                    ' move.
                                    If [iS] > 0 Then
                                        If [iS] > 1 Then
                                            xTenKI = -(Rnd() > 0.5)
                                        Else
                                            xTenKI = 0
                                        End If
                                        LIMIT = 0
                                        go = 0
                                        iSKIP = 0
                                        For iLV = 1 To TeNAMAX
                                            If TeNA(iLV).intLeveL > LIMIT Then
                                                LIMIT = TeNA(iLV).intLeveL
                                                setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                            Else
                                                If iSKIP = xTenKI Then
                                                    go = LIMIT
                                                    Exit For
                                                Else
                                                    iSKIP = iSKIP + 1
                                                    LIMIT = TeNA(iLV).intLeveL
                                                    setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                                End If
                                            End If
                                        Next
                                        If go = 0 Then
                                            go = LIMIT
                                        End If
                                        For iLV = 1 To go
                                            If setTENAOSI(iLV).intSDD > 0 Then
                                                If setTENAOSI(iLV).intSHH > 0 Then
                                                    iHH = setTENAOSI(iLV).intSHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum
                                                    If setTENAOSI(iLV).intSJ = 1 Then
                                                        sJOutTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                                    Else
                                                        sJOutTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                                    End If
                                                End If
                                            End If
                                            For oj = setTENAOSI(iLV).intJnum To setTENAOSI(iLV).intJnum + setTENAOSI(iLV).intLEN - 1
                                                If setTENAOSI(iLV).intSJ = 1 Then
                                                    定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                                    定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                                Else
                                                    定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                                    定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                                End If
                                            Next
                                            If setTENAOSI(iLV).intDDD > 0 Then
                                                If setTENAOSI(iLV).intDHH > 0 Then
                                                    iHH = setTENAOSI(iLV).intDHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum '2002,3
                                                    If setTENAOSI(iLV).intSJ = 1 Then
                                                        sJSetTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH, setTENAOSI(iLV).intKnum)
                                                    Else
                                                        sJSetTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH)
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                                ' The block is skipped here whether or not it was moved.
                                ot = ot + intCNT - 1
                            End If
                        Next
                    End If
                End If
            Next
            ' previousNokori is updated after each pass, so sJSSETALL(False) runs here and again at the end
            ' only for passes that changed gintNOKORI.
            If previousNokori <> 定義.gintNOKORI Then
                sJSSETALL(False)
            End If
            ' This records the count after the first pass, so the check at the end reacts only to
            ' changes made by the full pass.
            previousNokori = 定義.gintNOKORI
        End If

        ' The full pass runs in every call, for unplaced slots only, with TeachTeNaMode 5.
        TeachTeNaMode = 5
        定義.gintSIKO = Int(saveSIKO / 3 + 1) + sGoFlg
        TYu = 1
        x1 = 1
        ' Unlike the first pass, every lesson is visited even after gintCHUDAN is set, and the
        ' tables are not rebuilt when intT changes, only when a cursor wraps.
        For i = 1 To 定義.gintJyugyo
            KamokuLorS = setJugyo(0, i) 'S番号

            If gintKamokuLL > 0 Then  '科目Ｌ型指定
                If gintKamokuLL = 定義.JUGYO(KamokuLorS).CRLT.intL Then
                    EXC = 0
                Else
                    EXC = gintKamokuLL
                End If
            Else
                EXC = 0
            End If
            If 定義.gintShiteFLG = 1 Then   '指定飛び飛びかどうか
                If fJMatch(KamokuLorS) = 0 Then
                    EXC = 1
                End If
            End If
            ' The placement work below is skipped when gintCHUDAN is set or the lesson is
            ' filtered, but the count of unplaced slots further down still runs.
            If 定義.gintCHUDAN = 0 Then
                If EXC = 0 Then '科目Ｌ型指定なしか一致した科目Ｌ型のものだったら
                    For ot = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX
                        ' No intHOPT branch here: placed slots are left alone in this pass.
                        If 定義.JUGYO(KamokuLorS).JYU.intDnum(ot) = 0 Then
                            intCNT = 0
                            intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(ot)
                            For oj = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX
                                If intTYU2 = 定義.JUGYO(KamokuLorS).JYU.intJnum(oj) Then
                                    intCNT = intCNT + 1
                                End If
                            Next
                            setSA.intTEIAN = 0
                            setSA.intSJ = 1
                            setSA.intNum = KamokuLorS
                            setSA.intJnum = intTYU2
                            setSA.intKnum = intTYU2
                            setSA.intLEN = intCNT
                            setSA.intSDD = 0
                            setSA.intSHH = 0
                            setSA.intDDD = 0
                            setSA.intDHH = 0
                            'LOOP : 各科目ごと
                            [iS] = 0
                            intMODE = 0
                            'LOOP : 科目内
                            ii = 1
                            ' Same search as the first pass but without the mirror-day try and
                            ' with ii stepping by 1, so up to the full TenaTBL1 row count is
                            ' tried.
                            Do While [iS] = 0 AndAlso ii <= TENAOSI.TenaTBL1(0).DDx AndAlso 定義.gintCHUDAN = 0
                                If intCNT = 1 Then
                                    giW = TENAOSI.TenaTBL1(TYu).DDx
                                    iGOj = TENAOSI.TenaTBL1(TYu).HHx
                                    TYu = TYu + 1
                                    If TYu > TENAOSI.TenaTBL1(0).DDx Then
                                        TenaTBLMake()
                                        TYu = 1
                                        x1 = 1
                                    End If
                                Else
                                    giW = TENAOSI.TenaTBL2(x1).DDx
                                    iGOj = TENAOSI.TenaTBL2(x1).HHx
                                    x1 = x1 + 1
                                    If x1 > TENAOSI.TenaTBL2(0).DDx Then
                                        TenaTBLMake()
                                        TYu = 1
                                        x1 = 1
                                    End If
                                End If

                                If intCNT = 1 Then
                                    If (定義.JUGYO(KamokuLorS).JYU.numMAX = 2) And (intTYU2 = 2) Then '連科目２時間その１限目つまり５Ｔを作ろうとしている場合
                                        If 定義.JUGYO(KamokuLorS).JYU.intDnum(1) > 0 Then   '適切な後の試面(連科目の７Ｔ)が既に作られている場合
                                            If System.Math.Abs(定義.JUGYO(KamokuLorS).JYU.intDnum(1) - giW) > 1 Then   '7Tの日付と今試みている日付が１日以上隔たっている場合,間違ってればこちらを
                                                TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                            End If
                                        Else
                                            TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                        End If
                                    Else
                                        TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                    End If
                                Else
                                    TENAOSI.sMakeGO(setSA, [iS], intMODE, giW, iGOj)
                                End If
                                ii = ii + 1
                            Loop

                            ' Same chain choice and application as in the first pass; each placed
                            ' block lowers gintNOKORI by one.
                            If [iS] > 0 Then
                                If [iS] > 1 Then
                                    xTenKI = -(Rnd() > 0.5)
                                Else
                                    xTenKI = 0
                                End If
                                LIMIT = 0
                                go = 0
                                iSKIP = 0
                                For iLV = 1 To TeNAMAX
                                    If TeNA(iLV).intLeveL > LIMIT Then
                                        LIMIT = TeNA(iLV).intLeveL
                                        setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                    Else
                                        If iSKIP = xTenKI Then
                                            go = LIMIT
                                            Exit For
                                        Else
                                            iSKIP = iSKIP + 1
                                            LIMIT = TeNA(iLV).intLeveL
                                            setTENAOSI(LIMIT) = TeNA(iLV).Clones
                                        End If
                                    End If
                                Next
                                If go = 0 Then
                                    go = LIMIT
                                End If
                                For iLV = 1 To go
                                    If setTENAOSI(iLV).intSDD > 0 Then
                                        If setTENAOSI(iLV).intSHH > 0 Then
                                            iHH = setTENAOSI(iLV).intSHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum
                                            If setTENAOSI(iLV).intSJ = 1 Then
                                                sJOutTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                            Else
                                                sJOutTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intSDD, iHH)
                                            End If
                                        End If
                                    End If
                                    For oj = setTENAOSI(iLV).intJnum To setTENAOSI(iLV).intJnum + setTENAOSI(iLV).intLEN - 1
                                        If setTENAOSI(iLV).intSJ = 1 Then
                                            定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                            定義.JUGYO(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                        Else
                                            定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intDnum(oj) = setTENAOSI(iLV).intDDD
                                            定義.Sentaku(setTENAOSI(iLV).intNum).JYU.intHnum(oj) = setTENAOSI(iLV).intDHH + oj - setTENAOSI(iLV).intKnum
                                        End If
                                    Next
                                    If setTENAOSI(iLV).intDDD > 0 Then
                                        If setTENAOSI(iLV).intDHH > 0 Then
                                            iHH = setTENAOSI(iLV).intDHH + setTENAOSI(iLV).intJnum - setTENAOSI(iLV).intKnum '2002,3
                                            If setTENAOSI(iLV).intSJ = 1 Then
                                                sJSetTujyo(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH, setTENAOSI(iLV).intKnum)
                                            Else
                                                sJSetTujyo2(setTENAOSI(iLV).intNum, setTENAOSI(iLV).intJnum, setTENAOSI(iLV).intLEN, setTENAOSI(iLV).intDDD, iHH)
                                            End If
                                        End If
                                    End If
                                Next
                                定義.gintNOKORI = 定義.gintNOKORI - 1
                            End If
                            ' Skips the block's remaining slots as in the first pass.
                            ot = ot + intCNT - 1
                        End If
                    Next
                End If
            End If
            ' Adds every slot of this lesson still at day 0 to e, whatever the filters or
            ' gintCHUDAN decided, so e covers all lessons.
            For ot = 1 To 定義.JUGYO(KamokuLorS).JYU.numMAX     'LIMITが正常と考えられるが
                If 定義.JUGYO(KamokuLorS).JYU.intDnum(ot) = 0 Then
                    e = e + 1
                End If
            Next
        Next i
        ' The caller's mode and gintSIKO are restored before the redraw check so sJSSETALL and
        ' later callers see the original settings.
        TeachTeNaMode = w
        定義.gintSIKO = saveSIKO

        ' Same change test as after the first pass, now against the count left by that pass (or by
        ' the previous call when the first pass did not run).
        If previousNokori <> 定義.gintNOKORI Then
            sJSSETALL(False)
        End If
        previousNokori = 定義.gintNOKORI
        ' 0 means every slot of every lesson has a day.
        Return e

    End Function
End Module
