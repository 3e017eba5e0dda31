Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo

    ''' <summary>
    ''' Places the unplaced lessons of the elective courses listed in setSentaku(0, 1..gintSJyugyo)
    ''' and returns how many of their lesson periods still have no day. When sGoFlg &gt; 0 a first
    ''' phase places lessons with no day and may move lessons whose intHOPT is 30 or 31. The second
    ''' phase always runs and fills lessons still missing a day or a period. gintCHUDAN &lt;&gt; 0
    ''' stops placement, but the count is still taken.
    ''' </summary>
    Function fSenGO(ByVal sGoFlg As Integer) As Integer

        ' Static, so it is set from gintNOKORI only on the first call and then keeps the last
        ' recorded remainder between calls. It decides whether sJSSETALL must refresh the display.
        Static intNoChk As Integer = gintNOKORI

        ' The return variable doubles as the counter that the last loop of the second phase adds
        ' to, so it has to start at 0 before either phase runs.
        fSenGO = 0
        ' With no elective courses the result is 0, and neither the tables nor the global modes
        ' are touched.
        If gintSJyugyo = 0 Then
            Exit Function
        End If

        Dim i As Integer
        Dim n As Integer
        Dim A As Integer
        Dim B As Integer
        ' Describes one proposed move for sMakeGO. It holds the course table (intSJ), the course
        ' index (intNum), the block's first lesson (intJnum, intKnum), the block length (intLEN),
        ' the current slot (intSDD, intSHH) and the target slot (intDDD, intDHH).
        Dim tblTEIAN As TENAOSI.tblTEIAN
        Dim TIME1s As Integer
        Dim TIME2s As Integer
        ' TIME1 and TIME2 are cursors into TenaTBL1 and TenaTBL2. They are not reset for each
        ' course or block, so successive blocks in one phase draw further candidates instead of
        ' starting the table over.
        Dim TIME1 As Integer
        Dim TIME2 As Integer

        ' intTKNum is the first lesson index of the current block, taken from intJnum. intTKOQ is
        ' the number of lessons that share it, which is the block length.
        Dim intTKNum As Integer
        Dim intI As Integer
        Dim intTKOQ As Integer
        ' Both are handed to sMakeGO with each candidate. The search loops stop once intTENPEN is
        ' nonzero, and the first phase also stops on a nonzero intPDEL. An intTENPEN above 1
        ' allows a random pick between two chains.
        Dim intPDEL As Integer
        Dim intTENPEN As Integer
        ' Chain steps are stored by their intLeveL, so a TeNA level above 50 would fall outside
        ' this array.
        Dim tNTEMP(50) As TENAOSI.tblTEIAN
        Dim intRnd2 As Integer
        ' intTENAMOT is the level reached while walking TeNA, intTEBAN is the length of the chain
        ' chosen to be applied, and rndid is the index of the chain currently being walked.
        Dim intTENAMOT As Integer
        Dim intTEBAN As Integer
        Dim intCtrl As Integer
        Dim intTNQ As Integer

        ' These hold the day and period of the last placed odd-numbered block, which the next
        ' block uses for its mirrored-day try.
        Dim intHOPQ As Integer
        Dim intDAYQ As Integer
        ' These hold the candidate day and period handed to sMakeGO on each try.
        Dim intTDAY As Integer
        Dim intTHH As Integer

        ' intr = 0 lets a course be placed. Any other value skips its placement but not its count
        ' at the end.
        Dim intr As Integer
        Dim ind As Integer
        Dim maxid As Integer

        Dim rndid As Integer

        ' intX1 and intX2 are reused as loop bounds throughout. A VB For evaluates its end value
        ' once, on entry, so reassigning them inside a running loop does not change that loop's
        ' range.
        Dim intX2 As Integer
        Dim intX1 As Integer

        If gintSJyugyo <> 0 Then
            fSenGO = 0
            ' Both phases read candidate slots only through TenaTBL1 and TenaTBL2, so the tables
            ' are filled before any cursor is used.
            TenaTBLMake()
            ' Lets the form process pending messages after the candidate tables are rebuilt.
            System.Windows.Forms.Application.DoEvents()
            ' Both globals are changed below and restored just before returning, so callers see
            ' their original values.
            TIME1s = TeachTeNaMode
            TIME2s = gintSIKO
            TIME1 = 1
            TIME2 = 1
            If sGoFlg > 0 Then
                TeachTeNaMode = 5
                TIME1 = 1
                TIME2 = 1
                intX1 = gintSJyugyo
                For B = 1 To intX1
                    ' Only a positive gintCHUDAN ends the course loop here. A negative value does
                    ' not exit, but the later test for gintCHUDAN = 0 still skips the placement of
                    ' each remaining course.
                    If gintCHUDAN > 0 Then Exit For
                    ' setSentaku(0, B) maps the B-th listed course to its index in Sentaku.
                    n = setSentaku(0, B)
                    '########################################################
                    ' 科目指定 2010/04/10
                    '########################################################
                    If gintKamokuLL > 0 Then
                        ' With gintKamokuLL set, a course is kept only when one of its CRLT
                        ' entries 1..intCRLTMAX has intL equal to gintKamokuLL. Otherwise intr
                        ' keeps that nonzero value, so a course with intCRLTMAX = 0 is always
                        ' skipped.
                        intr = gintKamokuLL
                        maxid = Sentaku(n).intCRLTMAX '科目数
                        For ind = 1 To maxid
                            If gintKamokuLL = Sentaku(n).CRLT(ind).intL Then
                                intr = 0
                                Exit For
                            End If
                        Next
                    Else
                        intr = 0
                    End If
                    ' These filters apply on top of the subject filter. With gintShiteFLG = 1 a
                    ' course needs a nonzero fSMatch, and with 2 it needs a nonzero gintPrnOptSen
                    ' flag. Any other value adds no filter.
                    If gintShiteFLG = 1 Then
                        If fSMatch(n) = 0 Then
                            intr = 1
                        End If
                    ElseIf gintShiteFLG = 2 Then
                        If gintPrnOptSen(n).FLG = 0 Then
                            intr = 1
                        End If
                    End If
                    If gintCHUDAN = 0 Then
                        If intr = 0 Then
                            intX2 = Sentaku(n).JYU.numMAX
                            For A = 1 To intX2
                                ' A advances by whole blocks, so this runs at each block starting
                                ' on an odd index. A remembered partner slot therefore survives
                                ' only into the block that follows.
                                If A Mod 2 = 1 Then
                                    intDAYQ = 0
                                    intHOPQ = 0
                                End If
                                ' Only the day is tested here. A lesson with a day but no period
                                ' falls through to the ElseIf below. Unless it is picked for a
                                ' move, it waits for the second phase.
                                If Sentaku(n).JYU.intDnum(A) = 0 Then
                                    ' The mode is set again for each block because a move below
                                    ' switches it to 1.
                                    TeachTeNaMode = 5
                                    ' The block length is the number of lessons whose intJnum
                                    ' equals that of lesson A. For example, intJnum values 1, 1, 3
                                    ' give the block starting at lesson 1 a length of 2 and lesson
                                    ' 3 a length of 1.
                                    intTKOQ = 0
                                    intTKNum = Sentaku(n).JYU.intJnum(A)
                                    intX1 = Sentaku(n).JYU.numMAX
                                    For i = 1 To intX1
                                        If intTKNum = Sentaku(n).JYU.intJnum(i) Then
                                            intTKOQ = intTKOQ + 1
                                        End If
                                    Next i
                                    ' intSJ = 2 marks a Sentaku course, which the apply loop
                                    ' writes through the Sentaku arrays and the routines ending in
                                    ' 2. Both lesson fields start at the block's first lesson. The
                                    ' zero current slot marks a block that holds no slot yet.
                                    tblTEIAN.intTEIAN = 0
                                    tblTEIAN.intSJ = 2
                                    tblTEIAN.intNum = n
                                    tblTEIAN.intJnum = intTKNum
                                    tblTEIAN.intKnum = intTKNum
                                    tblTEIAN.intLEN = intTKOQ
                                    tblTEIAN.intSDD = 0
                                    tblTEIAN.intSHH = 0
                                    tblTEIAN.intDDD = 0
                                    tblTEIAN.intDHH = 0
                                    ' These are cleared for each block, so a result left by the
                                    ' previous block cannot end this search at once.
                                    intTENPEN = 0
                                    intPDEL = 0
                                    ' intI counts the tries for this block. Its limit is read from
                                    ' TenaTBL1 on every pass, so a rebuild that changes the table
                                    ' length also changes the limit.
                                    intI = 1
                                    ' At most TenaTBL1(0).DDx candidates are tried, even when
                                    ' they come from TenaTBL2. The loop stops once intTENPEN or
                                    ' intPDEL becomes nonzero.
                                    Do While intTENPEN = 0 And intPDEL = 0 And intI <= TenaTBL1(0).DDx And gintCHUDAN = 0
                                        ' With gintDay = 11 the slot remembered from an
                                        ' odd-numbered lesson is tried once on the mirrored day at
                                        ' the same period. For example, day 3 maps to 9 and day 8
                                        ' maps to 2. Day 6 is never mirrored.
                                        If intDAYQ > 0 And intDAYQ <> 6 And intHOPQ > 0 And gintDay = 11 Then
                                            intTHH = intHOPQ
                                            If intDAYQ > 6 Then
                                                intTDAY = intDAYQ - 6
                                            Else
                                                intTDAY = intDAYQ + 6
                                            End If
                                            ' The remembered slot is cleared at once, so the
                                            ' mirrored slot is tried only once. If sMakeGO rejects
                                            ' it, the later tries come from the tables.
                                            intHOPQ = 0
                                            intDAYQ = 0
                                        ElseIf intDAYQ > 0 And intHOPQ > 0 And gintDay = 10 Then
                                            intTHH = intHOPQ
                                            If intDAYQ > 5 Then
                                                intTDAY = intDAYQ - 5
                                            Else
                                                intTDAY = intDAYQ + 5
                                            End If
                                            intHOPQ = 0
                                            intDAYQ = 0
                                        Else
                                            ' Single-period lessons draw slots from TenaTBL1, and
                                            ' blocks of several periods draw from TenaTBL2.
                                            ' Element 0 holds the count. Running past the end
                                            ' rebuilds both tables and restarts both cursors at 1.
                                            If intTKOQ = 1 Then
                                                ' The cursor advances even when sMakeGO rejects the
                                                ' slot, so a rejected slot comes back only after the
                                                ' table wraps.
                                                intTDAY = TenaTBL1(TIME1).DDx
                                                intTHH = TenaTBL1(TIME1).HHx
                                                TIME1 = TIME1 + 1
                                                ' A wrap resets both cursors, including the one that
                                                ' had not yet run out.
                                                If TIME1 > TenaTBL1(0).DDx Then
                                                    TenaTBLMake()
                                                    TIME1 = 1
                                                    TIME2 = 1
                                                End If
                                            Else
                                                intTDAY = TenaTBL2(TIME2).DDx
                                                intTHH = TenaTBL2(TIME2).HHx
                                                TIME2 = TIME2 + 1
                                                If TIME2 > TenaTBL2(0).DDx Then
                                                    TenaTBLMake()
                                                    TIME1 = 1
                                                    TIME2 = 1
                                                End If
                                            End If
                                        End If

                                        ' For a course of exactly two lessons, the second one is
                                        ' proposed only on a day more than 1 away from the first.
                                        ' For example, with the first on day 4, days 3, 4 and 5
                                        ' are skipped.
                                        If intTKOQ = 1 Then
                                            If Sentaku(n).JYU.numMAX = 2 Then
                                                If intTKNum = 2 Then
                                                    ' If lesson 1 has no day yet, the spacing rule does
                                                    ' not apply and any day is proposed.
                                                    If Sentaku(n).JYU.intDnum(1) > 0 Then
                                                        If System.Math.Abs(Sentaku(n).JYU.intDnum(1) - intTDAY) > 1 Then
                                                            sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                        End If
                                                    Else
                                                        sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                    End If
                                                Else
                                                    sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                End If
                                            Else
                                                sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                            End If
                                        Else
                                            sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                        End If
                                        ' A candidate skipped by the spacing rule still uses up a
                                        ' try. A course of two lessons can therefore end its
                                        ' search without placing anything.
                                        intI = intI + 1
                                    Loop

                                    If intTENPEN > 0 Then
                                        ' Only odd-numbered lessons record their placed slot, so
                                        ' the following even-numbered block can try the mirrored
                                        ' day.
                                        If gintDay = 11 Or gintDay = 10 Then
                                            If intTKNum Mod 2 = 1 Then
                                                intDAYQ = intTDAY
                                                intHOPQ = intTHH
                                            End If
                                        End If
                                        If intTENPEN > 1 Then
                                            ' True converts to -1, so this gives 1 or 0 at random.
                                            ' Index 0 takes the first chain in TeNA and 1 takes
                                            ' the second.
                                            intRnd2 = -(VB.Rnd() > 0.5)
                                        Else
                                            ' With a single proposal, the first chain in TeNA is
                                            ' taken.
                                            intRnd2 = 0
                                        End If
                                        intTENAMOT = 0
                                        intTEBAN = 0
                                        rndid = 0
                                        intX1 = TeNAMAX
                                        ' A rising intLeveL continues the current chain. A level
                                        ' that does not rise starts a new chain and overwrites
                                        ' tNTEMP from that level up. The walk stops at the start
                                        ' of the chain after the chosen one, so intTEBAN is the
                                        ' chosen chain's length.
                                        For i = 1 To intX1
                                            ' For example, take TeNA levels 1, 2, 1, 2, 3. With
                                            ' intRnd2 = 0, entries 1 and 2 fill tNTEMP(1..2), the
                                            ' level 1 at entry 3 matches rndid 0, and intTEBAN
                                            ' becomes 2. With intRnd2 = 1, entries 3 to 5
                                            ' overwrite tNTEMP(1..3), the loop ends without a
                                            ' match, and the fallback sets intTEBAN to 3.
                                            If TeNA(i).intLeveL > intTENAMOT Then
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            Else
                                                If rndid = intRnd2 Then
                                                    intTEBAN = intTENAMOT
                                                    Exit For
                                                End If
                                                rndid = rndid + 1
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            End If
                                        Next i
                                        ' When TeNA holds fewer chains than the chosen index, the
                                        ' last chain found is applied.
                                        If intTEBAN = 0 Then
                                            intTEBAN = intTENAMOT
                                        End If
                                        ' Steps are applied in level order from 1 to intTEBAN.
                                        ' Each step releases its old slot and takes its new one
                                        ' before the next step starts.
                                        intX1 = intTEBAN
                                        For i = 1 To intX1
                                            ' The old slot is released before the new one is
                                            ' written, so a block that moves within the same
                                            ' course does not collide with itself.
                                            If tNTEMP(i).intSDD > 0 And tNTEMP(i).intSHH > 0 Then
                                                ' intCtrl is the period of lesson intJnum when
                                                ' lesson intKnum sits at period intSHH. For example,
                                                ' intSHH = 2, intKnum = 4 and intJnum = 5 give 3.
                                                ' For the tblTEIAN built above intJnum equals
                                                ' intKnum, so there intCtrl equals intSHH.
                                                intCtrl = tNTEMP(i).intSHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                ' Chain steps may refer to JUGYO entries (intSJ = 1)
                                                ' as well as Sentaku ones, so placing an elective
                                                ' can also move regular lessons. Steps with any
                                                ' other intSJ are neither released nor registered
                                                ' here.
                                                If tNTEMP(i).intSJ = 1 Then
                                                    sJOutTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                ElseIf tNTEMP(i).intSJ = 2 Then
                                                    sJOutTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                End If
                                            End If
                                            intX1 = tNTEMP(i).intJnum
                                            intX2 = tNTEMP(i).intJnum + tNTEMP(i).intLEN - 1
                                            ' Each lesson of the block gets the target day and a
                                            ' consecutive period. For example, intDHH = 3 and
                                            ' intKnum = 4 give periods 3 and 4 to lessons 4 and 5.
                                            For intTNQ = intX1 To intX2
                                                If tNTEMP(i).intSJ = 1 Then
                                                    JUGYO(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    JUGYO(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                Else
                                                    Sentaku(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    Sentaku(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                End If
                                            Next intTNQ
                                            ' The lesson arrays above are written even when the
                                            ' target day or period is 0, which leaves those
                                            ' lessons without a slot. Only a target with both
                                            ' values above 0 is registered through sJSetTujyo or
                                            ' sJSetTujyo2.
                                            If tNTEMP(i).intDDD > 0 And tNTEMP(i).intDHH > 0 Then
                                                intCtrl = tNTEMP(i).intDHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                If tNTEMP(i).intSJ = 1 Then
                                                    ' Only the JUGYO routine also receives intKnum.
                                                    sJSetTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl, tNTEMP(i).intKnum)
                                                ElseIf tNTEMP(i).intSJ = 2 Then
                                                    sJSetTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl)
                                                End If
                                            End If
                                        Next i
                                        ' Decremented once per placed block, even when the block
                                        ' spans several periods.
                                        gintNOKORI = gintNOKORI - 1
                                    End If
                                    ' Skips the rest of the block. For example, A = 3 with a
                                    ' two-lesson block sets A to 4, and Next moves on to 5. This
                                    ' assumes a block's lessons have consecutive indexes starting
                                    ' at A.
                                    A = (A + intTKOQ) - 1
                                ElseIf Sentaku(n).JYU.intHOPT(A) = 30 OrElse Sentaku(n).JYU.intHOPT(A) = 31 AndAlso VB.Rnd() > 0.5 Then
                                    ' The move search runs in mode 1, and the next unplaced block
                                    ' sets the mode back to 5.
                                    TeachTeNaMode = 1
                                    intTKOQ = 0
                                    intTKNum = Sentaku(n).JYU.intJnum(A)
                                    intX2 = Sentaku(n).JYU.numMAX
                                    For i = 1 To intX2
                                        If intTKNum = Sentaku(n).JYU.intJnum(i) Then
                                            intTKOQ = intTKOQ + 1
                                        End If
                                    Next i
                                    tblTEIAN.intTEIAN = 0
                                    tblTEIAN.intSJ = 2
                                    tblTEIAN.intNum = n
                                    tblTEIAN.intJnum = intTKNum
                                    tblTEIAN.intKnum = intTKNum
                                    tblTEIAN.intLEN = intTKOQ
                                    ' The current slot is read at index intTKNum, not A, and is
                                    ' released when the move is applied.
                                    tblTEIAN.intSDD = Sentaku(n).JYU.intDnum(intTKNum)
                                    tblTEIAN.intSHH = Sentaku(n).JYU.intHnum(intTKNum)
                                    tblTEIAN.intDDD = 0
                                    tblTEIAN.intDHH = 0
                                    intTENPEN = 0
                                    intPDEL = 0
                                    intI = 1
                                    ' The move search has neither the mirrored-day try nor the
                                    ' spacing rule for two-lesson courses, so sMakeGO sees every
                                    ' candidate drawn.
                                    Do While intTENPEN = 0 And intPDEL = 0 And intI <= TenaTBL1(0).DDx And gintCHUDAN = 0
                                        If intTKOQ = 1 Then
                                            intTDAY = TenaTBL1(TIME1).DDx
                                            intTHH = TenaTBL1(TIME1).HHx
                                            TIME1 = TIME1 + 1
                                            If TIME1 > TenaTBL1(0).DDx Then
                                                ' Only the TenaTBL1 wrap rebuilds with the
                                                ' course-specific TenaTBLMakeS. A TenaTBL2 wrap uses
                                                ' the general rebuild.
                                                TenaTBLMakeS(n)
                                                TIME1 = 1
                                                TIME2 = 1
                                            End If
                                        Else
                                            intTDAY = TenaTBL2(TIME2).DDx
                                            intTHH = TenaTBL2(TIME2).HHx
                                            TIME2 = TIME2 + 1
                                            If TIME2 > TenaTBL2(0).DDx Then
                                                TenaTBLMake()
                                                TIME1 = 1
                                                TIME2 = 1
                                            End If
                                        End If
                                        sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                        intI = intI + 1
                                    Loop

                                    ' A move does not change gintNOKORI, since the lesson already
                                    ' had a day.
                                    If intTENPEN > 0 Then
                                        If intTENPEN > 1 Then
                                            intRnd2 = -(VB.Rnd() > 0.5)
                                        Else
                                            intRnd2 = 0
                                        End If
                                        intTENAMOT = 0
                                        intTEBAN = 0
                                        rndid = 0
                                        intX1 = TeNAMAX
                                        For i = 1 To intX1
                                            If TeNA(i).intLeveL > intTENAMOT Then
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            Else
                                                If rndid = intRnd2 Then
                                                    intTEBAN = intTENAMOT
                                                    Exit For
                                                End If
                                                rndid = rndid + 1
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            End If
                                        Next i
                                        If intTEBAN = 0 Then
                                            intTEBAN = intTENAMOT
                                        End If
                                        intX1 = intTEBAN
                                        For i = 1 To intX1
                                            If tNTEMP(i).intSDD > 0 And tNTEMP(i).intSHH > 0 Then
                                                intCtrl = tNTEMP(i).intSHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                If tNTEMP(i).intSJ = 1 Then
                                                    sJOutTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                ElseIf tNTEMP(i).intSJ = 2 Then
                                                    sJOutTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                End If
                                            End If
                                            intX1 = tNTEMP(i).intJnum
                                            intX2 = tNTEMP(i).intJnum + tNTEMP(i).intLEN - 1
                                            For intTNQ = intX1 To intX2
                                                If tNTEMP(i).intSJ = 1 Then
                                                    JUGYO(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    JUGYO(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                Else
                                                    Sentaku(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    Sentaku(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                End If
                                            Next intTNQ
                                            If tNTEMP(i).intDDD > 0 And tNTEMP(i).intDHH > 0 Then
                                                intCtrl = tNTEMP(i).intDHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                If tNTEMP(i).intSJ = 1 Then
                                                    sJSetTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl, tNTEMP(i).intKnum)
                                                ElseIf tNTEMP(i).intSJ = 2 Then
                                                    sJSetTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl)
                                                End If
                                            End If
                                        Next i
                                    End If
                                    A = (A + intTKOQ) - 1
                                End If
                            Next A
                        End If
                    End If


                Next B
                ' The whole timetable is refreshed only when the remainder changed since the last
                ' recorded value.
                If gintNOKORI <> intNoChk Then
                    Call sJSSETALL(False)
                End If
                ' The value is recorded whether or not a refresh ran, so the end of the second
                ' phase compares against the value the first phase left.
                intNoChk = gintNOKORI
            End If

            ' The second phase runs whether or not sGoFlg was set, and starts from fresh cursors
            ' with gintSIKO set to 4.
            TeachTeNaMode = 5
            gintSIKO = 4
            TIME1 = 1
            TIME2 = 1

            intX1 = gintSJyugyo
            ' This course loop has no Exit For on gintCHUDAN, which is what lets every listed
            ' course reach the count at its end.
            For B = 1 To intX1
                n = setSentaku(0, B)
                '########################################################
                ' 科目指定 2010/04/10
                '########################################################
                If gintKamokuLL > 0 Then
                    ' The same subject filter and flag filters as in the first phase decide
                    ' whether this course is placed.
                    intr = gintKamokuLL
                    maxid = Sentaku(n).intCRLTMAX '科目数
                    For ind = 1 To maxid
                        If gintKamokuLL = Sentaku(n).CRLT(ind).intL Then
                            intr = 0
                            Exit For
                        End If
                    Next
                Else
                    intr = 0
                End If
                If gintShiteFLG = 1 Then
                    If fSMatch(n) = 0 Then
                        intr = 1
                    End If
                ElseIf gintShiteFLG = 2 Then
                    If gintPrnOptSen(n).FLG = 0 Then
                        intr = 1
                    End If
                End If
                If gintCHUDAN = 0 Then
                    If intr = 0 Then
                        intX1 = Sentaku(n).JYU.numMAX
                        For A = 1 To intX1
                            A = A
                            ' This also catches lessons that have a day but no period. Their
                            ' existing day is passed as the source slot.
                            If Sentaku(n).JYU.intDnum(A) = 0 OrElse Sentaku(n).JYU.intHnum(A) = 0 Then
                                intTKOQ = 0
                                intTKNum = Sentaku(n).JYU.intJnum(A)
                                intX2 = Sentaku(n).JYU.numMAX
                                For i = 1 To intX2
                                    If intTKNum = Sentaku(n).JYU.intJnum(i) Then
                                        intTKOQ = intTKOQ + 1
                                    End If
                                Next i
                                If Sentaku(n).JYU.intDnum(A) <> 0 AndAlso Sentaku(n).JYU.intHnum(A) <> 0 Then
                                Else
                                    tblTEIAN.intTEIAN = 0
                                    tblTEIAN.intSJ = 2
                                    tblTEIAN.intNum = n
                                    tblTEIAN.intJnum = intTKNum
                                    tblTEIAN.intKnum = intTKNum
                                    tblTEIAN.intLEN = intTKOQ
                                    ' At least one of the two is 0 on this path. This source slot
                                    ' therefore never passes the release test in the apply loop,
                                    ' which needs both above 0.
                                    tblTEIAN.intSDD = Sentaku(n).JYU.intDnum(A)
                                    tblTEIAN.intSHH = Sentaku(n).JYU.intHnum(A)
                                    If tblTEIAN.intSDD <> Sentaku(n).JYU.intDnum(A) Then
                                        tblTEIAN.intSDD = Sentaku(n).JYU.intDnum(A)
                                    End If
                                    tblTEIAN.intDDD = 0
                                    tblTEIAN.intDHH = 0
                                    intTENPEN = 0
                                    intPDEL = 0
                                    intI = 1
                                    ' Unlike the first phase, intPDEL does not end the search
                                    ' here, only a proposal, the try limit or an interrupt.
                                    Do While intTENPEN = 0 And intI <= TenaTBL1(0).DDx And gintCHUDAN = 0
                                        If intTKOQ = 1 Then
                                            intTDAY = TenaTBL1(TIME1).DDx
                                            intTHH = TenaTBL1(TIME1).HHx
                                            TIME1 = TIME1 + 1
                                            If TIME1 > TenaTBL1(0).DDx Then
                                                TenaTBLMakeS(n)
                                                TIME1 = 1
                                                TIME2 = 1
                                            End If
                                        Else
                                            intTDAY = TenaTBL2(TIME2).DDx
                                            intTHH = TenaTBL2(TIME2).HHx
                                            TIME2 = TIME2 + 1
                                            If TIME2 > TenaTBL2(0).DDx Then
                                                TenaTBLMake()
                                                TIME1 = 1
                                                TIME2 = 1
                                            End If
                                        End If

                                        If intTKOQ = 1 Then
                                            If Sentaku(n).JYU.numMAX = 2 Then
                                                If intTKNum = 2 Then
                                                    If Sentaku(n).JYU.intDnum(1) > 0 Then
                                                        If System.Math.Abs(Sentaku(n).JYU.intDnum(1) - intTDAY) > 1 Then
                                                            sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                        ElseIf gintGOGOflg <> 0 Then
                                                            sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                        End If
                                                    Else
                                                        sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                    End If
                                                Else
                                                    sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                                End If
                                            Else
                                                sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                            End If
                                        Else
                                            sMakeGO(tblTEIAN, intTENPEN, intPDEL, intTDAY, intTHH)
                                        End If
                                        intI = intI + 1
                                    Loop

                                    If intTENPEN > 0 Then
                                        If intTENPEN > 1 Then
                                            ' True converts to -1, so this gives 1 or 0 at random.
                                            ' Index 0 takes the first chain in TeNA and 1 the
                                            ' second. With a single chain the fallback applies it.
                                            intRnd2 = -(VB.Rnd() > 0.5)
                                        Else
                                            ' Unlike the first phase, a single proposal selects
                                            ' index 1. If TeNA holds a second chain, that chain is
                                            ' applied.
                                            intRnd2 = 1
                                        End If
                                        intTENAMOT = 0
                                        intTEBAN = 0
                                        rndid = 0
                                        intX2 = TeNAMAX
                                        For i = 1 To intX2
                                            If TeNA(i).intLeveL > intTENAMOT Then
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            Else
                                                If rndid = intRnd2 Then
                                                    intTEBAN = intTENAMOT
                                                    Exit For
                                                End If
                                                rndid = rndid + 1
                                                intTENAMOT = TeNA(i).intLeveL
                                                tNTEMP(intTENAMOT) = TeNA(i).Clones()
                                            End If
                                        Next i
                                        If intTEBAN = 0 Then
                                            intTEBAN = intTENAMOT
                                        End If
                                        intX2 = intTEBAN
                                        For i = 1 To intX2
                                            If tNTEMP(i).intSDD > 0 And tNTEMP(i).intSHH > 0 Then
                                                intCtrl = tNTEMP(i).intSHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                ' Here any intSJ other than 1 is handled as a
                                                ' Sentaku entry, whereas the first phase calls
                                                ' neither routine for values other than 1 and 2.
                                                If tNTEMP(i).intSJ = 1 Then
                                                    sJOutTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                Else
                                                    sJOutTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intSDD, intCtrl)
                                                End If
                                            End If
                                            intX1 = tNTEMP(i).intJnum
                                            intX2 = tNTEMP(i).intJnum + tNTEMP(i).intLEN - 1
                                            For intTNQ = intX1 To intX2
                                                If tNTEMP(i).intSJ = 1 Then
                                                    JUGYO(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    JUGYO(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                Else
                                                    Sentaku(tNTEMP(i).intNum).JYU.intDnum(intTNQ) = tNTEMP(i).intDDD
                                                    Sentaku(tNTEMP(i).intNum).JYU.intHnum(intTNQ) = CShort(tNTEMP(i).intDHH + intTNQ - tNTEMP(i).intKnum)
                                                End If
                                            Next intTNQ
                                            If tNTEMP(i).intDDD > 0 And tNTEMP(i).intDHH > 0 Then
                                                intCtrl = tNTEMP(i).intDHH + tNTEMP(i).intJnum - tNTEMP(i).intKnum
                                                If tNTEMP(i).intSJ = 1 Then
                                                    sJSetTujyo(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl, tNTEMP(i).intKnum)
                                                Else
                                                    sJSetTujyo2(tNTEMP(i).intNum, tNTEMP(i).intJnum, tNTEMP(i).intLEN, tNTEMP(i).intDDD, intCtrl)
                                                End If
                                            End If
                                        Next i
                                        ' The count drops for every block placed in this phase,
                                        ' including blocks that already had a day and lacked only
                                        ' a period.
                                        gintNOKORI = gintNOKORI - 1
                                    End If
                                    A = (A + intTKOQ) - 1
                                End If
                            End If
                        Next A
                    End If
                End If

                ' Counted for every listed course, including ones skipped by the filters or an
                ' interrupt. Each lesson period without a day counts once, so a two-period block
                ' counts 2.
                intX1 = Sentaku(n).JYU.numMAX
                For A = 1 To intX1
                    ' Only a missing day is counted, so a lesson with a day but no period adds
                    ' nothing.
                    If Sentaku(n).JYU.intDnum(A) = 0 Then
                        fSenGO = fSenGO + 1
                    End If
                Next A
            Next B
            ' The callers' mode values are restored before the final refresh.
            TeachTeNaMode = TIME1s
            gintSIKO = TIME2s

            ' intNoChk holds the value the first phase left. When that phase did not run, it holds
            ' the value recorded at the end of the previous call, or gintNOKORI as it was on the
            ' first call.
            If gintNOKORI <> intNoChk Then
                Call sJSSETALL(False)
            End If
            ' The value is stored for the comparisons on the next call.
            intNoChk = gintNOKORI
        End If

    End Function
End Module
