Module AINext
    ''' <summary>
    ''' Builds the grid for one JUGYO lesson. TenaTEIAN supplies the lesson index (intNum), two
    ''' occurrence numbers (intJnum, intKnum), the block length (intLEN) and the current slot
    ''' (intSDD, intSHH), and the grid ends up in sTenaARI.iNM. The result is the count of cells
    ''' left at 0. The mask branches and the 98 branch fill every cell with one code and return 0.
    ''' </summary>
    Public Function fChkJ2(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer
        'Javaより移植
        Static gotpal As Boolean = True

        ' TenaDt2 is the clone of the proposal from which each day's worker gets a further clone
        ' of its own.
        Dim TenaDt2 As TENAOSI.tblTEIAN
        Dim iJLEN As Integer
        Dim sTenaCopy(,) As Integer
        Dim iJNUM As Integer
        Dim intcopCC As Integer
        Dim intcopRR As Integer
        Dim intcopLL As Integer
        Dim intcopTT As Integer
        Dim iJJLEG As Integer
        Dim iJKNUM As Integer
        Dim intKAM As Integer
        Dim intKL1() As Integer
        Dim intKL2() As Integer

        Dim intCOM As Integer
        Dim intSIME As Integer
        Dim intSIHO As Integer
        Dim intOPT As Integer
        Dim intcopLP As Integer

        '20160115
        Dim sw1 As Stopwatch

        ' AndAlso binds tighter than OrElse, so this reads (gintCores <= gintDay and gotpal) or
        ' gintOBIFLG > 0. gotpal is Static and each branch flips it. With gintCores <= gintDay and
        ' no OBI flag, successive calls therefore alternate: the first goes to AIgogo.fChkJ, the
        ' next to the parallel path below, and so on. A call made with the flag set also leaves
        ' gotpal False, so the next unflagged call takes the parallel path.
        If 定義.gintCores <= 定義.gintDay AndAlso gotpal OrElse prin.gintOBIFLG > 0 Then
            gotpal = False
            fChkJ2 = AIgogo.fChkJ(TenaTEIAN, sTenaARI)
        Else
            gotpal = True

            '20160115
            sw1 = New Stopwatch
            sw1.Start()

            ' Storage for the ABC partner pairs: index 0 is unused and entries 1 to intKAM are
            ' filled, so index 100 is the highest the building loop below can reach before it
            ' stops.
            intKL1 = New Integer(100) {}
            intKL2 = New Integer(100) {}

            ' Every marking step below writes into sTenaCopy, which is taken from sTenaARI.iNM;
            ' all loops here index it (day, period) starting at 1.
            sTenaCopy = sTenaARI.iNM

            ' iJJLEG and iJKNUM are compared below, and when they differ the whole grid becomes
            ' 98. FCJTHR is therefore only called with jnum equal to knum, which makes its
            ' neighbour index iHH2 + jLen + jnum - knum simply iHH2 + jLen.
            iJNUM = TenaTEIAN.intNum
            iJJLEG = TenaTEIAN.intJnum
            iJKNUM = TenaTEIAN.intKnum
            iJLEN = TenaTEIAN.intLEN

            ' Class, room, lesson and teacher of the lesson are read once from its JUGYO entry and
            ' passed by value to every per-day worker.
            intcopCC = 定義.JUGYO(iJNUM).CRLT.intC '20160328
            intcopRR = 定義.JUGYO(iJNUM).CRLT.intR '20160328
            intcopLL = 定義.JUGYO(iJNUM).CRLT.intL '20160328
            intcopTT = 定義.JUGYO(iJNUM).CRLT.intT '20160328

            ' The masks are tested in this order, so a teacher mask wins over a class mask and a
            ' class mask over a lesson mask. Each fills every cell with its own code (52, 53 or
            ' 54), which leaves no cell at 0 and returns 0. On these paths, and on the 98 path,
            ' sTenaARI.iNM is not reassigned at the end.
            If 定義.gintTeachMASK > 0 AndAlso 定義.Teach(intcopTT).optMASK > 0 Then
                'マスク設定時の読込みは拾わない※マスク時はセルカラー化を行わない
                fChkJ2 = 0
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        sTenaCopy(intSIME, intSIHO) = 52
                    Next
                Next
            ElseIf 定義.gintClassMASK > 0 AndAlso 定義.Class_Renamed(intcopCC).optMASK > 0 Then
                fChkJ2 = 0
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        sTenaCopy(intSIME, intSIHO) = 53
                    Next
                Next
            ElseIf 定義.gintLessonMASK > 0 AndAlso 定義.Lesson(intcopLL).optMASK > 0 Then
                fChkJ2 = 0
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        sTenaCopy(intSIME, intSIHO) = 54
                    Next
                Next
            ElseIf iJJLEG <> iJKNUM Then
                '20160222自学習はカラーにしない
                fChkJ2 = 0
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        sTenaCopy(intSIME, intSIHO) = 98
                    Next
                Next
            Else
                ' Reset the grid. A cell becomes 51 only when the global mask is switched on (its
                ' (0, 0) cell is positive) and that cell of the mask is positive; every other cell
                ' becomes 0. The intSIME > 0 and intSIHO > 0 tests always hold inside these loops.
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        '20150924　修正20160219
                        If 定義.gintMASK.iNM(0, 0) > 0 AndAlso 定義.gintMASK.iNM(intSIME, intSIHO) > 0 AndAlso intSIME > 0 AndAlso intSIHO > 0 Then
                            sTenaCopy(intSIME, intSIHO) = 51
                        Else
                            sTenaCopy(intSIME, intSIHO) = 0
                        End If
                    Next
                Next

                ' When the proposal carries no length, count the JYU entries of this lesson whose
                ' intJnum equals iJJLEG. For example, entries 3, 3, 4 with iJJLEG 3 give length 2.
                ' A lesson with no matching entry is treated as length 1, so iJLEN is at least 1
                ' from here on.
                If iJLEN = 0 Then
                    'Javaより移植　ダミーで授業の時間数を取得している模様
                    For intCOM = 1 To 定義.JUGYO(iJNUM).JYU.numMAX
                        If iJJLEG = 定義.JUGYO(iJNUM).JYU.intJnum(intCOM) Then iJLEN = iJLEN + 1
                    Next
                End If
                If iJLEN = 0 Then iJLEN = 1
                ' Write 62 into the lesson's present slots, from (intSDD, intSHH) for iJLEN
                ' periods. A negative day or period marks nothing. Several checks in the worker
                ' leave 62 in place or treat a 62 neighbour differently.
                For intCOM = 1 To iJLEN
                    If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                        sTenaCopy(TenaTEIAN.intSDD, TenaTEIAN.intSHH + intCOM - 1) = 62
                    End If
                Next intCOM

                If prin.gintOBIFLG > 0 Then AIgogo.fChkObi(TenaTEIAN, sTenaARI)

                ' intcopLP is a fresh local holding 0, so the partner list is built whenever the
                ' lesson index is non-zero. Each gintOPTKam column names up to three lessons in
                ' rows 1 to 3. When the current lesson appears in one row, the other rows give a
                ' pair (intKL1, intKL2), with intKL2 0 if only one partner exists. Example: a
                ' column holding 5, 8, 0 with current lesson 8 adds the pair (5, 0) as entry 1.
                If 定義.gintABC = 1 AndAlso intcopLP <> intcopLL Then
                    intKAM = 0
                    intcopLP = intcopLL
                    ' Scan every column up to gintOPTKamMAX; a column is considered only when its
                    ' row 1 is positive.
                    For intOPT = 1 To 定義.gintOPTKamMAX
                        If 定義.gintOPTKam(1, intOPT) > 0 Then
                            If 定義.gintOPTKam(1, intOPT) = intcopLL Then
                                If 定義.gintOPTKam(2, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                    If 定義.gintOPTKam(3, intOPT) > 0 Then
                                        intKL2(intKAM) = 定義.gintOPTKam(3, intOPT)
                                    Else
                                        intKL2(intKAM) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(3, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(3, intOPT)
                                    intKL2(intKAM) = 0
                                End If
                            ElseIf 定義.gintOPTKam(2, intOPT) = intcopLL Then
                                If 定義.gintOPTKam(1, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(1, intOPT)
                                    If 定義.gintOPTKam(3, intOPT) > 0 Then
                                        intKL2(intKAM) = 定義.gintOPTKam(3, intOPT)
                                    Else
                                        intKL2(intKAM) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(2, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                    intKL2(intKAM) = 0
                                End If
                            ElseIf 定義.gintOPTKam(3, intOPT) = intcopLL Then
                                If 定義.gintOPTKam(1, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(1, intOPT)
                                    If 定義.gintOPTKam(2, intOPT) > 0 Then
                                        intKL2(intKAM) = 定義.gintOPTKam(2, intOPT)
                                    Else
                                        intKL2(intKAM) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(2, intOPT) > 0 Then
                                    intKAM = intKAM + 1
                                    intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                    intKL2(intKAM) = 0
                                End If
                            End If
                            ' Stop once 100 pairs are stored, the last index the arrays hold.
                            If intKAM = 100 Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' Each day's call gets the result of its own TenaDt2.Clones call rather than this
                ' one object.
                TenaDt2 = TenaTEIAN.Clones

                ' The upper bound of Parallel.For is exclusive, so days 1 to gintDay run. Each
                ' worker assigns only to row iDD of sTenaCopy, which is what allows the days to
                ' run at the same time. Parallel.For returns only after every day has finished, so
                ' the count below sees all rows.
                Parallel.For(1, 定義.gintDay + 1, Sub(iDD As Integer)
                                                      FCJTHR(TenaDt2.Clones, iDD, iJLEN, sTenaCopy, _
                                                             iJNUM, intcopCC, intcopRR, intcopLL, _
                                                             intcopTT, iJJLEG, iJKNUM, intKAM, _
                                                             intKL1, intKL2)
                                                  End Sub)

                ' Count after re-applying the mask. Here the switch and the cell must equal
                ' exactly 1, whereas the reset above accepted any positive value, so a mask cell
                ' of 2 is 51 from the reset but is left to the workers here.
                fChkJ2 = 0
                For intSIME = 1 To 定義.gintDay Step 1
                    For intSIHO = 1 To 定義.gintHour Step 1
                        'マスク時は拾わない
                        If 定義.gintMASK.iNM(0, 0) = 1 Then
                            If 定義.gintMASK.iNM(intSIME, intSIHO) = 1 Then
                                sTenaCopy(intSIME, intSIHO) = 51
                            End If
                        End If
                        ' Each cell still 0 adds 1. For example, a 5-day, 6-period grid with four
                        ' open starts returns 4.
                        If sTenaCopy(intSIME, intSIHO) = 0 Then fChkJ2 = fChkJ2 + 1
                    Next
                Next
                ' Array.Clone gives a new array, so the stored grid is a separate copy of the one
                ' the workers wrote into.
                sTenaARI.iNM = DirectCast(sTenaCopy.Clone(), Integer(,))
            End If
        End If
    End Function

    ''' <summary>
    ''' Judges every start period of day iDD for a block of jLen periods of lesson JJ (class CC,
    ''' room RR, lesson LL, teacher TT) and writes one code per start into INM(iDD, iHH2). It
    ''' assigns only to row iDD and reads cells of other days only in the branch for prin.gintOBIFLG
    ''' &gt; 0. iABCmax, IabcB and IabcC are the partner pairs built by fChkJ2.
    ''' </summary>
    Public Sub FCJTHR(ByVal TenaTeian As TENAOSI.tblTEIAN, ByVal iDD As Integer, ByVal jLen As Integer, ByRef INM(,) As Integer, _
        ByVal JJ As Integer, ByVal CC As Integer, ByVal RR As Integer, ByVal LL As Integer, ByVal TT As Integer, ByVal jnum As Integer, ByVal knum As Integer, _
        ByVal iABCmax As Integer, ByVal IabcB() As Integer, ByVal IabcC() As Integer)

        ' teachjyu is never reassigned, so each 'BOOL = teachjyu' test below is true exactly when
        ' HOPTsafe returned True.
        Dim teachjyu As Boolean = True

        ' LL0 is the running count in the limit rules and LL5 its morning part. LL1 is the lesson
        ' found at a scanned period. LL2 and LL3 are the period and day cursors of the cross-day
        ' walk.
        Dim JPT, i, LL1, LL2, LL3, kb, jpt2, LL0, iHH3, ka, Lc, Cc2, sJPT, iMaxKoma, LL5, jpt3, iHH2, iHH4 As Integer
        Dim isSourceSlot As Boolean
        Dim BOOL As Boolean

        ' For each start, the ka loop checks every period the block would cover; the day-level
        ' rules after it then settle the start's final code.
        For iHH2 = 1 To 定義.gintHour
            ' ka runs from 1 to jLen, so iHH3 walks from iHH2 to iHH2 + jLen - 1.
            For ka = 1 To jLen
                iHH3 = iHH2 + ka - 1 'I2を起点とした時限
                ' A block that would run past the last period cannot start here. For example, with
                ' 6 periods and jLen 2, start 6 gets 99 when ka reaches 2.
                If iHH3 > 定義.gintHour Then
                    INM(iDD, iHH2) = 99
                    Exit For
                End If
                ' isSourceSlot is computed from the start iHH2, not from iHH3, so it is the same
                ' for every ka. When it is True, the adjacency checks below are skipped unless
                ' TENAOSI.TenaLEVEL > 1.
                isSourceSlot = TenaTeian.IsThis62(jLen, iHH2, iDD)

                '20160315
                If 定義.gintKihon.iNM(iDD, iHH3) = 0 OrElse 定義.gintKihon.iNM(iDD, iHH3) = 17 _
                    OrElse 定義.gintKihon.iNM(iDD, iHH3) = 57 OrElse 定義.Class_Renamed(CC).iOPT.iNM(iDD, iHH3) = 0 Then
                    ' A covered period closed in the base grid gintKihon (0, 17 or 57), or closed
                    ' in class CC's option grid, rejects the start with 99, and the remaining
                    ' covered periods are not checked.
                    INM(iDD, iHH2) = 99
                    Exit For
                End If

                ' Code 11 does not leave the slot loop, so later slots can still overwrite it.
                ' The teacher code 10 does leave the loop.
                If 定義.Lesson(LL).iOPT.iNM(iDD, iHH3) > 89 Then
                    INM(iDD, iHH2) = 11
                ElseIf 定義.Teach(TT).iOPT.iNM(iDD, iHH3) > 89 Then
                    INM(iDD, iHH2) = 10
                    Exit For
                End If

                '■クラス行き来空き■
                If 定義.gintTCLSRen > 0 Then
                    '20160222
                    If iHH2 > 1 AndAlso iHH2 - 1 <> 定義.gintHiruyasumi Then
                        ' Period just before the start, skipped when the start is period 1 or
                        ' directly follows period gintHiruyasumi. If teacher TT has an entry
                        ' there, it can turn the start into 38 depending on its kind, as tested
                        ' below.
                        If 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(0) > 0 AndAlso (Not isSourceSlot OrElse TENAOSI.TenaLEVEL > 1) Then
                            ' The kind of the teacher's first entry there, intHOPT(1), decides the
                            ' lookup: 10–13 and 20–23 in JUGYO, 30–33 and 40–43 in Sentaku; other
                            ' kinds leave the code unchanged.
                            Select Case 定義.InTeach2(TT).DDHH(iDD, iHH2 - 1).intHOPT(1)
                                Case 10 To 13, 20 To 23
                                    '自習室又は学生が一緒になる
                                    If 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(1)).CRLT.intC = CC Then
                                        ' For a JUGYO neighbour of the same class, the start
                                        ' escapes 38 only when that slot already holds lesson JJ
                                        ' with occurrence jnum; any other lesson of class CC there
                                        ' gives 38.
                                        If 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).INumFind(CShort(JJ)) Then
                                            If Not 定義.InTeach2(TT).DDHH(iDD, iHH2 - 1).JnumFind(jnum, 0) Then
                                                INM(iDD, iHH2) = 38
                                            End If
                                        Else
                                            INM(iDD, iHH2) = 38
                                        End If
                                    End If
                                Case 30 To 33, 40 To 43
                                    ' For a Sentaku neighbour, 38 is set as soon as one of its
                                    ' rows has teacher TT and class CC.
                                    jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                        If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                            If 定義.Sentaku(jpt3).CRLT(JPT).intC = CC Then
                                                INM(iDD, iHH2) = 38
                                                Exit For
                                            End If
                                        End If
                                    Next
                            End Select
                        End If
                    End If

                    '20160222
                    If iHH2 + jLen - 1 < 定義.gintHour AndAlso Not iHH2 + jLen + jnum - knum = 定義.gintHiruyasumi + 1 Then
                        ' Same test for the period right after the block. Because jnum equals knum
                        ' when called from fChkJ2, start 3 with jLen 2 looks at period 5. The test
                        ' is skipped when the block ends on the last period or the next period is
                        ' gintHiruyasumi + 1.
                        If 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(0) > 0 AndAlso (Not isSourceSlot OrElse TENAOSI.TenaLEVEL > 1) Then
                            Select Case 定義.InTeach2(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intHOPT(1)
                                Case 10 To 13, 20 To 23
                                    '自習室又は学生が一緒になる
                                    If 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)).CRLT.intC = CC Then
                                        If 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).INumFind(CShort(JJ)) Then
                                            If Not 定義.InTeach2(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).JnumFind(jnum, 0) Then
                                                INM(iDD, iHH2) = 38
                                            End If
                                        Else
                                            INM(iDD, iHH2) = 38
                                        End If
                                    End If
                                Case 30 To 33, 40 To 43
                                    jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                        If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                            If 定義.Sentaku(jpt3).CRLT(JPT).intC = CC Then
                                                INM(iDD, iHH2) = 38
                                                Exit For
                                            End If
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If

                ' Teacher TT's own entries at covered period iHH3, tested only while the start
                ' holds one of the listed codes. A slot without lesson JJ gives 25 for kinds 20–23
                ' and 40–43, and 27 for 30–33 unless the start is already 42. A slot already
                ' holding JJ as a kind below 29 gives 63, unless the start holds 62 or 42.
                If TT > 0 Then
                    Select Case INM(iDD, iHH2)
                        Case 0, 20, 22, 27, 42, 62, 63
                            ' intNum(0) is the number of entries in the slot; INumFind looks for
                            ' JJ among them after converting it with CShort.
                            If 定義.InTeach(TT).DDHH(iDD, iHH3).intNum(0) >= 1 Then
                                If Not 定義.InTeach(TT).DDHH(iDD, iHH3).INumFind(CShort(JJ)) Then
                                    Select Case 定義.InTeach2(TT).DDHH(iDD, iHH3).intHOPT(1)
                                        Case 20 To 23, 40 To 43
                                            INM(iDD, iHH2) = 25
                                        Case 30 To 33
                                            If INM(iDD, iHH2) <> 42 Then INM(iDD, iHH2) = 27
                                    End Select
                                ElseIf 定義.InTeach2(TT).DDHH(iDD, iHH3).intHOPT(1) < 29 AndAlso INM(iDD, iHH2) <> 62 Then
                                    If INM(iDD, iHH2) <> 42 Then INM(iDD, iHH2) = 63
                                End If
                            End If
                    End Select
                End If

                ' With gintNoTndm on and lesson LL having a non-blank strZoku2, class CC's entries
                ' just before and just after the block are compared with LL's strZoku2. A match
                ' sets 42, except that a start holding 62 keeps it.
                If 定義.gintNoTndm > 0 AndAlso 定義.Lesson(LL).strZoku2.Trim() <> "" Then
                    If iHH2 > 1 AndAlso iHH2 - 1 <> 定義.gintHiruyasumi Then
                        ' Starts are judged in increasing order, so INM(iDD, iHH2 - 1) already
                        ' holds the result for the previous start; it is still 62 only if no check
                        ' replaced that code.
                        If 定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(0) > 0 AndAlso (INM(iDD, iHH2 - 1) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                            ' JUGYO neighbours (kinds 10–13, 20–23) are compared by the strZoku2
                            ' of their lesson. Sentaku neighbours (30–33, 40–43) are compared by
                            ' the strZoku2 of each row for class CC, and the first match ends the
                            ' row scan.
                            Select Case 定義.InClass2(CC).DDHH(iDD, iHH2 - 1).intHOPT(1)
                                Case 10 To 13, 20 To 23
                                    '文系・理系が一緒になる
                                    If 定義.Lesson(定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (Not isSourceSlot OrElse TENAOSI.TenaLEVEL > 1) Then
                                        If INM(iDD, iHH2) <> 62 Then INM(iDD, iHH2) = 42
                                    End If
                                Case 30 To 33, 40 To 43
                                    jpt3 = 定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                        If 定義.Sentaku(jpt3).CRLT(JPT).intC = CC Then
                                            If 定義.Lesson(定義.Sentaku(jpt3).CRLT(JPT).intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (Not isSourceSlot OrElse TENAOSI.TenaLEVEL > 1) Then
                                                If INM(iDD, iHH2) <> 62 Then
                                                    INM(iDD, iHH2) = 42
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next
                            End Select
                        End If
                    End If

                    If iHH2 + jLen - 1 < 定義.gintHour AndAlso Not iHH2 + jLen + jnum - knum = 定義.gintHiruyasumi + 1 Then
                        ' The cell after the block has not yet been judged as a start. It normally
                        ' still holds its value from the reset (0, 51 or 62), unless a whole-row
                        ' sweep made for an earlier start has already rewritten it.
                        If 定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(0) > 0 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                            Select Case 定義.InClass2(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intHOPT(1)
                                Case 10 To 13, 20 To 23
                                    If 定義.Lesson(定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                        If INM(iDD, iHH2) <> 62 Then INM(iDD, iHH2) = 42
                                    End If
                                Case 30 To 33, 40 To 43
                                    jpt3 = 定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                        If 定義.Sentaku(jpt3).CRLT(JPT).intC = CC Then
                                            If 定義.Lesson(定義.Sentaku(jpt3).CRLT(JPT).intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                                If INM(iDD, iHH2) <> 62 Then
                                                    INM(iDD, iHH2) = 42
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If

                ' Class CC's own entries at iHH3. When it has any, AIgogo.fTeachMASKCheck
                ' returning 0 leads to the kind-based codes (25 for 20–23 and 40–43, 27 for
                ' 30–33), and any other result gives 52. Kinds such as 10–13 leave the code
                ' unchanged.
                Select Case INM(iDD, iHH2)
                    Case 0, 20, 22, 24, 27, 62, 63
                        If 定義.InClass(CC).DDHH(iDD, iHH3).intNum(0) >= 1 Then
                            If AIgogo.fTeachMASKCheck(定義.InClass(CC).DDHH(iDD, iHH3).intNum(1), _
                                定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1), 0) = 0 Then
                                Select Case 定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1)
                                    Case 20 To 23, 40 To 43
                                        INM(iDD, iHH2) = 25
                                    Case 30 To 33
                                        INM(iDD, iHH2) = 27
                                End Select
                            Else
                                INM(iDD, iHH2) = 52
                            End If
                        End If
                End Select

                ' Room RR at iHH3. Nothing changes when the room's slot holds the entry class CC
                ' has there with the same kind, or when the room is empty. Otherwise the start
                ' becomes 21 once the room's entry count has reached Room(RR).intLEN. Example:
                ' intLEN 1 with one other entry there gives 21.
                If RR > 0 Then
                    Select Case INM(iDD, iHH2)
                        Case 0, 20, 22, 24, 27, 62, 63
                            If 定義.InRoom(RR).DDHH(iDD, iHH3).INumFind(定義.InClass(CC).DDHH(iDD, iHH3).intNum(1)) AndAlso _
                                定義.InRoom2(RR).DDHH(iDD, iHH3).HOPTFind(定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1), 0) Then
                                'OK
                            ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) = 0 Then
                                '空きコマは○をそのままとする。
                            ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) >= 定義.Room(RR).intLEN Then
                                INM(iDD, iHH2) = 21
                            End If
                            ' With gintOSIDASIRoom = 1, a full room is refined by HOPTsafe: False
                            ' gives 25 and True gives 24.
                            If INM(iDD, iHH2) = 21 AndAlso 定義.gintOSIDASIRoom = 1 Then
                                'Javaと異なる部分
                                BOOL = 定義.InRoom2(RR).DDHH(iDD, iHH3).HOPTsafe()
                                If Not BOOL Then
                                    INM(iDD, iHH2) = 25
                                ElseIf BOOL = teachjyu Then
                                    INM(iDD, iHH2) = 24
                                End If
                            End If

                            ' A room closed at iHH3 in its own option grid gives 21 whatever was
                            ' decided above, replacing 24 or 25 as well.
                            If 定義.Room(RR).iOPT.iNM(iDD, iHH3) = 0 Then
                                INM(iDD, iHH2) = 21
                            End If
                    End Select
                End If
            Next ka

            ' Day-level rules, run once per start after the ka loop even when that loop ended
            ' early. A result of 37 from AIgogo.fLLDaysRun, and for starts after period
            ' gintHiruyasumi a result of 40 from AIgogo.fLL2NoAfterNoon, overwrite any code, 62
            ' and 99 included.
            If 定義.JUGYO(JJ).JYU.numMAX = 2 Then
                Select Case AIgogo.fLLDaysRun(LL, CC, iDD, jnum)
                    Case 0
                    Case 37
                        INM(iDD, iHH2) = 37
                End Select
            End If

            '20150909追記
            If iHH2 > 定義.gintHiruyasumi Then
                Select Case AIgogo.fLL2NoAfterNoon(LL, CC, iDD, jnum)
                    Case 0
                    Case 40
                        INM(iDD, iHH2) = 40
                End Select
            End If

            ' ＊＊＊同日、同コマ別クラス最優先＊＊＊
            If 定義.gintONAJI > 0 Then
                '20160316
                If 定義.Lesson(LL).int2PerDay = 1 Then
                    ' For a lesson with int2PerDay = 1, AIgogo.fLLPerDaysJ decides. A result of 30
                    ' or 36 turns the listed codes into 36. Codes 23, 25 and 26, any code outside
                    ' the list, and results 0 and 23 leave the cell as it is.
                    Select Case AIgogo.fLLPerDaysJ(LL, CC, iDD, iHH2, jnum, 0)
                        Case 0
                        Case 23
                        Case 30, 36
                            Select Case INM(iDD, iHH2)
                                Case 0, 20, 21, 22, 24, 27, 63
                                    INM(iDD, iHH2) = 36
                                Case 23
                                Case 25
                                Case 26
                                    '移し元の不可をそのままにする
                            End Select
                    End Select
                Else
                    ' Otherwise, any other occurrence of lesson LL for class CC on this day blocks
                    ' the day. A JUGYO entry of LL that is not this occurrence (JJ, jnum) sets its
                    ' own period to 30, but only if that period holds a listed code. With
                    ' gintONAJIJS = 0, a Sentaku row for LL marked ○ in jFlg at the entry's
                    ' intJnum does the same.
                    Select Case INM(iDD, iHH2)
                        Case 0, 20, 21, 22, 24, 27, 42, 63
                            For iHH4 = 1 To 定義.gintHour
                                If 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0) > 0 Then
                                    For i = 1 To 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0)
                                        If 定義.InClass2(CC).DDHH(iDD, iHH4).intHOPT(i) < 29 Then
                                            If 定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH4).intNum(i)).CRLT.intL = LL AndAlso _
                                                (定義.InClass(CC).DDHH(iDD, iHH4).intNum(i) <> JJ OrElse 定義.InClass2(CC).DDHH(iDD, iHH4).intJnum(i) <> jnum) Then
                                                Select Case INM(iDD, iHH4)
                                                    Case 0, 10, 20, 21, 22, 24, 25, 27, 42, 63
                                                        INM(iDD, iHH4) = 30
                                                        Exit For
                                                End Select
                                            End If
                                        Else
                                            If 定義.gintONAJIJS = 0 Then
                                                ' Mid is 1-based, so an entry with intJnum 2 reads
                                                ' the second character of the row's jFlg.
                                                For jpt2 = 1 To 定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(i)).intCRLTMAX
                                                    If 定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(i)).CRLT(jpt2).intL = LL AndAlso _
                                                        Mid(定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(i)).CRLT(jpt2).jFlg, 定義.InClass2(CC).DDHH(iDD, iHH4).intJnum(i), 1) = "○" Then
                                                        Select Case INM(iDD, iHH4)
                                                            Case 0, 10, 20, 21, 22, 24, 25, 27, 42, 63
                                                                INM(iDD, iHH4) = 30
                                                                Exit For
                                                        End Select
                                                    End If
                                                Next
                                                If INM(iDD, iHH4) = 30 Then Exit For
                                            End If
                                        End If
                                    Next
                                End If
                                ' The first period turned to 30 makes every listed code in the row
                                ' 30, the current start included when its code is listed. For
                                ' example, LL already at period 3 turns all 0, 10, 20, 22… cells
                                ' of the day into 30, while 25, 62, 99 and 11 stay. A period whose
                                ' own code was not listed is not marked, and the scan goes on.
                                If INM(iDD, iHH4) = 30 Then
                                    '自選択の時の教員・クラスのＯＢI
                                    For Lc = 1 To 定義.gintHour
                                        Select Case INM(iDD, Lc)
                                            Case 0, 10, 20, 21, 22, 24, 27, 42, 63
                                                INM(iDD, Lc) = 30
                                        End Select
                                    Next
                                    Exit For
                                End If
                            Next
                    End Select
                End If
            End If

            'ABC差し替え　20160330
            If 定義.gintABC = 1 Then
                ' ABC rule, tested only when the start holds a listed code. A period outside the
                ' block where class CC has a lesson equal to either member of a partner pair
                ' becomes 31 whatever it held, and every listed code in the row follows. Example:
                ' with pair (5, 0) and lesson 5 at period 2, a start at 4 with jLen 1 turns period
                ' 2 and the row's 0, 20, 22… cells into 31.
                Select Case INM(iDD, iHH2)
                    Case 0, 20, 21, 22, 24, 27, 42, 63
                        If iABCmax > 0 Then
                            For iHH4 = 1 To 定義.gintHour
                                For Lc = 1 To iABCmax
                                    ' Periods inside the block are skipped; with start 3 and jLen
                                    ' 2, periods 3 and 4 are not inspected. The period is
                                    ' rescanned once for each pair Lc until one matches.
                                    If 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0) > 0 AndAlso _
                                        (iHH4 < iHH2 OrElse iHH4 > iHH2 + jLen - 1) Then
                                        For i = 1 To 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0)
                                            Cc2 = 定義.InClass(CC).DDHH(iDD, iHH4).intNum(i)
                                            Select Case 定義.InClass2(CC).DDHH(iDD, iHH4).intHOPT(i)
                                                Case 10 To 13, 20 To 23
                                                    kb = 定義.JUGYO(Cc2).CRLT.intL
                                                    If kb = IabcB(Lc) OrElse kb = IabcC(Lc) Then
                                                        INM(iDD, iHH4) = 31
                                                        Exit For
                                                    End If
                                                Case 30 To 33, 40 To 43
                                                    For sJPT = 1 To 定義.Sentaku(Cc2).intCRLTMAX
                                                        kb = 定義.Sentaku(Cc2).CRLT(sJPT).intL
                                                        If kb = IabcB(Lc) OrElse kb = IabcC(Lc) Then
                                                            INM(iDD, iHH4) = 31
                                                            Exit For
                                                        End If
                                                    Next
                                                Case Else
                                            End Select
                                        Next
                                    End If
                                    ' After a match the row is swept. Exit For leaves the pair
                                    ' loop, and the test after it then leaves the period loop.
                                    If INM(iDD, iHH4) = 31 Then
                                        For i = 1 To 定義.gintHour
                                            Select Case INM(iDD, i)
                                                Case 0, 20, 22, 24, 27, 42, 63
                                                    INM(iDD, i) = 31
                                            End Select
                                        Next
                                        Exit For
                                    End If
                                Next

                                If INM(iDD, iHH4) = 31 Then
                                    Exit For
                                End If
                            Next
                        End If
                End Select
            End If

            ' Daily limit: the teacher's optMAX, or gintOPTMAX when optMAX is not positive. A
            ' limit that is still not positive switches the check off.
            iMaxKoma = 定義.Teach(TT).optMAX
            If iMaxKoma <= 0 Then iMaxKoma = 定義.gintOPTMAX
            ' The remaining teacher and capacity rules run only for starts holding a listed code;
            ' a start already at 30, 31, 36, 37 or 40 keeps it.
            Select Case INM(iDD, iHH2)
                Case 0, 20, 21, 22, 24, 27, 62, 63
                    'コマ数を超えていたらすべてペケ
                    If TT > 0 Then
                        ' Teachers whose strZoku5 is 非常勤 and lessons with non-zero intNOCount are
                        ' left out. LL0 counts the teacher's other occupied periods whose lesson
                        ' has intNOCount 0. Example: limit 5 with four such periods and jLen 2
                        ' gives 4 + 2 > 5, so the start becomes 32.
                        If 定義.Teach(TT).strZoku5 <> "非常勤" AndAlso iMaxKoma > 0 AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                            LL0 = 0
                            ' Periods iHH2 to iHH2 + jLen - 1 are skipped here because the block
                            ' itself is added as jLen in the comparison.
                            For iHH4 = 1 To 定義.gintHour Step 1
                                '空時間は数えない
                                If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 AndAlso (iHH4 < iHH2 OrElse _
                                    iHH4 > iHH2 + jLen - 1) Then
                                    ' Kinds below 29 are looked up in JUGYO; for other kinds, the
                                    ' Sentaku row taught by TT supplies the lesson.
                                    If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                        LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                    Else
                                        jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                        For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                            If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    If 定義.Lesson(LL1).intNOCount = 0 Then
                                        If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 AndAlso 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1) = JJ AndAlso 定義.InTeach2(TT).DDHH(iDD, iHH4).intJnum(1) = jnum Then
                                        Else
                                            LL0 = LL0 + 1
                                        End If
                                    End If
                                End If
                            Next

                            ' A slot holding this very occurrence (JJ, jnum) as a kind below 29
                            ' was left out of LL0, so moving the lesson within the day is not
                            ' counted twice.
                            If LL0 + jLen > iMaxKoma Then
                                Select Case INM(iDD, iHH2)
                                    Case 0, 20, 21, 22, 24, 27, 42, 62, 63
                                        INM(iDD, iHH2) = 32
                                End Select
                            End If
                        End If
                    End If

                    ' Capacity of each covered period, tested only while the start is still 0,
                    ' since any positive code skips the rest. Class is tested first (20), then
                    ' teacher (22), then room (21, refined to 25 or 24 by HOPTsafe); each is full
                    ' when its entry count has reached its intLEN. An empty room never counts as
                    ' full here.
                    For ka = 1 To jLen Step 1
                        iHH3 = iHH2 + ka - 1
                        If iHH3 > 定義.gintHour Then Exit For
                        If INM(iDD, iHH2) > 0 Then Continue For
                        If 定義.InClass(CC).DDHH(iDD, iHH3).intNum(0) >= 定義.Class_Renamed(CC).intLEN Then
                            INM(iDD, iHH2) = 20
                        ElseIf 定義.InTeach(TT).DDHH(iDD, iHH3).intNum(0) >= 定義.Teach(TT).intLEN AndAlso TT > 0 Then
                            INM(iDD, iHH2) = 22
                        ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) >= 定義.Room(RR).intLEN AndAlso RR > 0 AndAlso 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) <> 0 Then '20160216
                            INM(iDD, iHH2) = 21
                            BOOL = 定義.InRoom2(RR).DDHH(iDD, iHH3).HOPTsafe()
                            If Not BOOL Then
                                INM(iDD, iHH2) = 25
                            ElseIf BOOL = teachjyu Then
                                INM(iDD, iHH2) = 24
                            End If
                        End If
                    Next

                    ' Only the checks below see this correction; the loops above ran with the
                    ' original value. From fChkJ2, jLen is never 0 anyway.
                    If jLen = 0 Then jLen = 1

                    '教員行制約追加
                    If TT > 0 Then
                        ' Consecutive-lesson limit: counts how many counted periods the teacher
                        ' would teach in a row around the block and sets 33 when the run exceeds
                        ' gintOPTREN. It applies when the teacher's optRENZOK is 0, gintOPTREN is
                        ' positive and this lesson has intNOCount 0.
                        If 定義.Teach(TT).optRENZOK = 0 AndAlso 定義.gintOPTREN > 0 AndAlso _
                            定義.Lesson(LL).intNOCount = 0 Then
                            ' Without the OBI flag the run is counted within the day. The Else
                            ' branch, which walks across days, needs prin.gintOBIFLG > 0, a case
                            ' fChkJ2 sends to AIgogo.fChkJ before it reaches the parallel loop.
                            If Not prin.gintOBIFLG > 0 Then
                                Select Case INM(iDD, iHH2)
                                    Case 0, 20, 21, 22, 24, 27, 42, 63
                                        LL0 = 0
                                        LL2 = iHH2
                                        LL3 = iHH2 + jLen - 1
                                        '上位への方向　iHH2　含めて
                                        If iHH2 > 0 Then
                                            ' Walk upward from the start through the day. Each
                                            ' earlier occupied period whose lesson has intNOCount
                                            ' 0 adds 1. The walk stops at an empty period or a
                                            ' lesson with non-zero intNOCount.
                                            For iHH4 = iHH2 To 1 Step -1
                                                ' The start period is entered even when the teacher
                                                ' has nothing there, and when counted it contributes
                                                ' jLen instead of 1.
                                                If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 OrElse iHH4 = iHH2 Then
                                                    If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                                        LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                                    Else
                                                        jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                                        For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                                            If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                                LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    ' When TeachTeNaMode is 2 and gintSIKO is 1, the
                                                    ' slot held by TENAOSI.TEACHTeNA ends the walk
                                                    ' before it is counted, even when it is the start
                                                    ' itself.
                                                    If TENAOSI.TeachTeNaMode = 2 And 定義.gintSIKO = 1 And TENAOSI.TEACHTeNA.intSDD = iDD And TENAOSI.TEACHTeNA.intSHH = iHH4 Then
                                                        Exit For
                                                    End If
                                                    If 定義.Lesson(LL1).intNOCount = 0 Then
                                                        If iHH4 = iHH2 Then
                                                            LL0 = LL0 + jLen
                                                        Else
                                                            LL0 = LL0 + 1
                                                        End If
                                                    Else
                                                        Exit For
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                                LL2 = iHH4
                                                ' With gintOPTRENBRK 0 and a start after
                                                ' gintHiruyasumi, the upward walk stops after
                                                ' counting period gintHiruyasumi + 1. For
                                                ' example, with gintHiruyasumi 4 and a start at 6,
                                                ' periods 6 and 5 are counted.
                                                If 定義.gintOPTRENBRK = 0 AndAlso iHH2 > 定義.gintHiruyasumi AndAlso iHH4 = 定義.gintHiruyasumi + 1 Then
                                                    Exit For
                                                End If
                                            Next
                                        End If

                                        ' With gintOPTRENBRK 0 and a block that starts at or
                                        ' before gintHiruyasumi and ends after it, the morning run
                                        ' is judged on its own and LL0 restarts at 0 for the
                                        ' downward part. Example: gintHiruyasumi 3, gintOPTREN 3,
                                        ' teacher busy at 1 and 2, start 3 with jLen 2: 2 + 1 + 1
                                        ' = 4 > 3 gives 33.
                                        If 定義.gintOPTRENBRK = 0 AndAlso iHH2 <= 定義.gintHiruyasumi AndAlso iHH2 + jLen > 定義.gintHiruyasumi Then
                                            If LL0 > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                                                INM(iDD, iHH2) = 33
                                            End If
                                            LL0 = 0
                                        End If

                                        '下位方向はもとよりiHH2を含まない。
                                        If iHH2 + jLen <= 定義.gintHour Then
                                            ' Walk downward from the period after the block,
                                            ' adding 1 for each occupied period with a counted
                                            ' lesson, under the same stopping rules as the upward
                                            ' walk.
                                            For iHH4 = iHH2 + jLen To 定義.gintHour Step 1
                                                If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 Then
                                                    If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                                        LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                                    Else
                                                        jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                                        For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                                            If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                                LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    If TENAOSI.TeachTeNaMode = 2 And 定義.gintSIKO = 1 And TENAOSI.TEACHTeNA.intSDD = iDD And TENAOSI.TEACHTeNA.intSHH = iHH4 Then
                                                        Exit For
                                                    End If
                                                    If 定義.Lesson(LL1).intNOCount = 0 Then
                                                        LL0 = LL0 + 1
                                                    Else
                                                        Exit For
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                                LL3 = iHH4
                                                ' For a start at or before gintHiruyasumi, the
                                                ' downward walk counts period gintHiruyasumi and
                                                ' stops there. With gintHiruyasumi 4, start 2 and
                                                ' the teacher busy at 3, 4 and 5, only 3 and 4 are
                                                ' counted.
                                                If 定義.gintOPTRENBRK = 0 AndAlso iHH2 <= 定義.gintHiruyasumi AndAlso iHH4 = 定義.gintHiruyasumi Then
                                                    Exit For
                                                End If
                                            Next
                                        End If

                                        ' Example: gintOPTREN 3, gintHiruyasumi 4, teacher busy at
                                        ' 1, 2 and 4, start 3 with jLen 1. Upward gives 1 + 1 + 1
                                        ' = 3, downward adds period 4, and 4 > 3 makes the start
                                        ' 33.
                                        If LL0 > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                                            INM(iDD, iHH2) = 33
                                        End If
                                End Select
                            Else
                                ' Cross-day run: LL0 starts at jLen for the block itself. The walk
                                ' goes forward from the block's end and backward from its start,
                                ' at most gintOPTREN - jLen + 1 steps each way, reading INM cells
                                ' of other days as it goes.
                                LL0 = jLen
                                LL2 = iHH2 + jLen - 1
                                LL3 = iDD
                                For ka = 1 To 定義.gintOPTREN - jLen + 1 Step 1
                                    LL2 = LL2 + 1
                                    If LL2 > 定義.gintHour Then
                                        ' Passing the last period moves to period 1 of the next
                                        ' day, and after the last day back to day 1.
                                        LL2 = 1
                                        LL3 = LL3 + 1
                                        If LL3 > 定義.gintDay Then LL3 = 1
                                    End If
                                    ' Cells closed in the base grid (0, 17 or 57) are stepped over
                                    ' without counting, so a closed period does not break the run.
                                    Do While 定義.gintKihon.iNM(LL3, LL2) = 0 OrElse 定義.gintKihon.iNM(LL3, LL2) = 17 OrElse 定義.gintKihon.iNM(LL3, LL2) = 57
                                        LL2 = LL2 + 1
                                        If LL2 > 定義.gintHour Then
                                            LL2 = 1
                                            LL3 = LL3 + 1
                                            If LL3 > 定義.gintDay Then LL3 = 1
                                        End If
                                    Loop
                                    ' The walk goes on only through periods where the teacher has
                                    ' an entry, or through the start itself, and only while the
                                    ' lesson found there has intNOCount 0.
                                    If 定義.InTeach(TT).DDHH(LL3, LL2).intNum(0) > 0 OrElse (LL2 = iHH2 AndAlso LL3 = iDD) Then
                                        If 定義.InTeach2(TT).DDHH(LL3, LL2).intHOPT(1) < 29 Then
                                            LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)).CRLT.intL
                                        Else
                                            jpt3 = 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)
                                            For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                                If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                    LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        If 定義.Lesson(LL1).intNOCount = 0 Then
                                            ' A cell still holding 62 counts when TenaLEVEL > 1 or
                                            ' when the teacher's entry there has an intKnum other
                                            ' than knum; a 62 cell with this same knum ends the
                                            ' walk.
                                            If INM(LL3, LL2) = 62 Then
                                                If TENAOSI.TenaLEVEL > 1 Then
                                                    LL0 = LL0 + 1
                                                ElseIf 定義.InTeach(TT).DDHH(LL3, LL2).intKnum(1) <> knum Then
                                                    LL0 = LL0 + 1
                                                Else
                                                    Exit For
                                                End If
                                            ElseIf LL2 = iHH2 AndAlso LL3 = iDD Then
                                                ' The start cell, reachable here only by wrapping
                                                ' round, adds jLen like the block itself.
                                                LL0 = LL0 + jLen
                                            ElseIf INM(LL3, LL2) <> 62 OrElse 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1) <> JJ Then
                                                LL0 = LL0 + 1
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Next

                                ' Backward walk from the start under the same rules, adding to the
                                ' same LL0.
                                LL2 = iHH2
                                LL3 = iDD
                                For ka = 1 To 定義.gintOPTREN - jLen + 1 Step 1
                                    ' Stepping back from period 1 goes to the last period of the
                                    ' previous day, and from day 1 to the last day.
                                    LL2 = LL2 - 1
                                    If LL2 < 1 Then
                                        LL2 = 定義.gintHour
                                        LL3 = LL3 - 1
                                        If LL3 < 1 Then LL3 = 定義.gintDay
                                    End If
                                    Do While 定義.gintKihon.iNM(LL3, LL2) = 0 OrElse 定義.gintKihon.iNM(LL3, LL2) = 17 OrElse 定義.gintKihon.iNM(LL3, LL2) = 57
                                        LL2 = LL2 - 1
                                        If LL2 < 1 Then
                                            LL2 = 定義.gintHour
                                            LL3 = LL3 - 1
                                            If LL3 < 1 Then LL3 = 定義.gintDay
                                        End If
                                    Loop
                                    If 定義.InTeach(TT).DDHH(LL3, LL2).intNum(0) > 0 OrElse (LL2 = iHH2 AndAlso LL3 = iDD) Then
                                        If 定義.InTeach2(TT).DDHH(LL3, LL2).intHOPT(1) < 29 Then
                                            LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)).CRLT.intL
                                        Else
                                            jpt3 = 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)
                                            For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                                If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                    LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        If 定義.Lesson(LL1).intNOCount = 0 Then
                                            If INM(LL3, LL2) = 62 Then
                                                If TENAOSI.TenaLEVEL > 1 Then
                                                    LL0 = LL0 + 1
                                                ElseIf 定義.InTeach(TT).DDHH(LL3, LL2).intKnum(1) <> knum Then
                                                    LL0 = LL0 + 1
                                                Else
                                                    Exit For
                                                End If
                                            ElseIf LL2 = iHH2 AndAlso LL3 = iDD Then
                                                LL0 = LL0 + jLen
                                            ElseIf INM(LL3, LL2) <> 62 OrElse 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1) <> JJ Then
                                                LL0 = LL0 + 1
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Next
                                ' Example: gintOPTREN 4 and jLen 2, with two counted periods found
                                ' forward and one backward, gives 2 + 2 + 1 = 5 > 4, so 33.
                                If LL0 > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                                    INM(iDD, iHH2) = 33
                                End If
                            End If
                        End If

                        ' Minimum free periods. The rule applies when the global gintOPT1JKN is on
                        ' for a teacher without opt1JKN, or when the teacher has its own optNJKN,
                        ' and this lesson has intNOCount 0. LL0 counts the teacher's free periods
                        ' of the day and LL5 the morning ones among them.
                        If (定義.gintOPT1JKN > 0 AndAlso 定義.Teach(TT).opt1JKN = 0 OrElse 定義.Teach(TT).optNJKN > 0) _
                            AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                            LL0 = 0
                            LL5 = 0
                            For iHH4 = 1 To 定義.gintHour
                                '自コマ以外でまたぎ以外
                                If iHH4 = iHH2 OrElse (iHH4 = iHH2 + 1 AndAlso jLen = 2) _
                                    OrElse (iHH4 = iHH2 + 1 AndAlso jLen = 3) OrElse (iHH4 = iHH2 + 2 AndAlso jLen = 3) Then
                                    ' Skipped periods are iHH2, plus iHH2 + 1 when jLen is 2 or 3,
                                    ' plus iHH2 + 2 when jLen is 3.
                                    Continue For
                                End If
                                ' A period counts as free when the teacher has nothing there and
                                ' its option value is between 1 and 88 (any positive value with
                                ' gintOPT1JKI = 1), or when it holds only a lesson with intNOCount
                                ' 1.
                                If iHH4 <> iHH2 AndAlso INM(iDD, iHH4) <> 62 Then
                                    If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) = 0 AndAlso 定義.Teach(TT).iOPT.iNM(iDD, iHH4) > 0 Then
                                        If 定義.Teach(TT).iOPT.iNM(iDD, iHH4) < 89 OrElse 定義.gintOPT1JKI = 1 Then
                                            LL0 = LL0 + 1
                                            ' Morning means at or before period gintHiruyasumi;
                                            ' when gintHiruyasumi is not positive, periods 1 to 4
                                            ' count as morning.
                                            If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                                '4コマまでの日は午後がない
                                                LL5 = LL5 + 1
                                            End If
                                        End If
                                    Else
                                        If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                            LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                        Else
                                            jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                            For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                                If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                                    LL1 = 定義.Sentaku(jpt3).CRLT(JPT).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        If 定義.Lesson(LL1).intNOCount = 1 Then
                                            LL0 = LL0 + 1
                                            If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                                LL5 = LL5 + 1
                                            End If
                                        End If
                                    End If
                                ElseIf 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) = 0 AndAlso INM(iDD, iHH4) = 62 Then
                                    LL0 = LL0 + 1
                                    If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                        LL5 = LL5 + 1
                                    End If
                                ElseIf TENAOSI.TeachTeNaMode = 2 AndAlso INM(iDD, iHH4) = 62 Then
                                    LL0 = LL0 + 1
                                    If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                        LL5 = LL5 + 1
                                    End If
                                End If
                            Next
                            ' Under the global rule, fewer than gintOPT1JKN free periods (LL0 <=
                            ' gintOPT1JKN - 1) turns the listed codes, 33 included, into 35.
                            ' Example: gintOPT1JKN 1 with no free period left gives 35.
                            If 定義.gintOPT1JKN > 0 AndAlso 定義.Teach(TT).opt1JKN = 0 AndAlso Not 定義.Teach(TT).optNJKN > 0 Then
                                '20151102
                                If LL0 <= 定義.gintOPT1JKN - 1 AndAlso (INM(iDD, iHH2) = 0 OrElse INM(iDD, iHH2) = 20 OrElse INM(iDD, iHH2) = 21 OrElse INM(iDD, iHH2) = 22 _
                                    OrElse INM(iDD, iHH2) = 24 OrElse INM(iDD, iHH2) = 25 OrElse INM(iDD, iHH2) = 27 OrElse INM(iDD, iHH2) = 33) Then
                                    INM(iDD, iHH2) = 35
                                End If
                            ElseIf 定義.Teach(TT).optNJKN > 0 Then
                                ' A teacher's own optNJKN takes over from the global minimum:
                                ' optNJKN 2 with one free period gives 1 <= 1, so 35.
                                If LL0 <= 定義.Teach(TT).optNJKN - 1 AndAlso (INM(iDD, iHH2) = 0 OrElse INM(iDD, iHH2) = 20 OrElse INM(iDD, iHH2) = 21 OrElse INM(iDD, iHH2) = 22 _
                                    OrElse INM(iDD, iHH2) = 24 OrElse INM(iDD, iHH2) = 25 OrElse INM(iDD, iHH2) = 27 OrElse INM(iDD, iHH2) = 33) Then
                                    INM(iDD, iHH2) = 35
                                End If
                            End If

                            ' With gintOPTGOZEN on, the global rule also needs a free morning
                            ' period: LL5 0 sets 35 over whatever code the steps above wrote, 32
                            ' and 33 included.
                            If 定義.gintOPTGOZEN > 0 Then
                                If LL5 = 0 AndAlso 定義.gintOPT1JKN > 0 AndAlso Not 定義.Teach(TT).opt1JKN > 0 Then
                                    INM(iDD, iHH2) = 35
                                End If
                            End If
                        End If
                    End If

                    '教員行制約追加　20160228
                    If 定義.Teach(TT).optONAJ = 1 AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                        ' With the teacher's optONAJ = 1 and a counted lesson, another period of
                        ' the day where the teacher already has a counted lesson for class CC sets
                        ' 39. Cells still 62 are ignored unless TenaLEVEL > 1.
                        For iHH4 = 1 To 定義.gintHour Step 1
                            If iHH4 <> iHH2 AndAlso 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 AndAlso _
                                (INM(iDD, iHH4) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                    If CC = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intC AndAlso _
                                        定義.Lesson(定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL).intNOCount <> 1 Then
                                        INM(iDD, iHH2) = 39
                                    End If
                                Else
                                    jpt3 = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(jpt3).intCRLTMAX
                                        If 定義.Sentaku(jpt3).CRLT(JPT).intT = TT Then
                                            If CC = 定義.Sentaku(jpt3).CRLT(JPT).intC AndAlso 定義.Lesson(定義.Sentaku(jpt3).CRLT(JPT).intL).intNOCount <> 1 Then
                                                INM(iDD, iHH2) = 39
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
            End Select

            ' Last, a start still holding a listed code is tested against the start period's own
            ' lesson and teacher option values: above 89 gives 11 or 10.
            Select Case INM(iDD, iHH2)
                Case 0, 20, 21, 22, 24, 27, 42, 63
                    If 定義.Lesson(LL).iOPT.iNM(iDD, iHH2) > 89 Then
                        INM(iDD, iHH2) = 11
                    ElseIf 定義.Teach(TT).iOPT.iNM(iDD, iHH2) > 89 Then
                        INM(iDD, iHH2) = 10
                    End If
            End Select
        Next iHH2
    End Sub

    ''' <summary>
    ''' Sentaku counterpart of fChkJ2, returning the count of 0 cells. It returns 99 when a
    ''' taking-part row has a bad class, room, lesson or teacher index, and 0 when a mask applies.
    ''' Each row of the group that takes part in this occurrence is evaluated in turn, all writing
    ''' into the same grid.
    ''' </summary>
    Public Function fChkS2(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As 定義.tbl1416) As Integer
        Dim iJLEN As Integer
        Dim sTenaCopy(,) As Integer
        Dim iJNUM As Integer
        Dim intJCNT As Integer
        Dim intRUN As Integer
        Dim intcopCC As Integer
        Dim intcopRR As Integer
        Dim intcopLL As Integer
        Dim intcopTT As Integer
        Dim iJJLEG As Integer
        Dim iJKNUM As Integer
        Dim intKAM As Integer
        Dim intKL1() As Integer
        Dim intKL2() As Integer

        Dim intcopLP As Integer
        Dim intCOM As Integer
        Dim intSIME As Integer
        Dim intSIHO As Integer
        Dim intOPT As Integer
        Dim intFLG As Integer
        Dim intLP As Integer
        Dim intRR1 As Integer
        Dim intRR2 As Integer

        ' There is no alternation here. With at most 4 cores and fewer cores than days, or with
        ' the OBI flag, every call goes to AIgogo.fChkS. For example, 4 cores with 5 days uses
        ' fChkS, while 4 cores with 4 days or 8 cores with 5 days uses the parallel path.
        If 定義.gintCores <= 4 AndAlso 定義.gintCores < 定義.gintDay OrElse prin.gintOBIFLG > 0 Then
            fChkS2 = AIgogo.fChkS(TenaTEIAN, sTenaARI)
        Else
            intKL1 = New Integer(100) {}
            intKL2 = New Integer(100) {}

            sTenaCopy = sTenaARI.iNM

            iJNUM = TenaTEIAN.intNum
            iJJLEG = TenaTEIAN.intJnum
            iJKNUM = TenaTEIAN.intKnum
            iJLEN = TenaTEIAN.intLEN

            ' Reset as in fChkJ2: 51 for cells the enabled global mask marks, 0 elsewhere.
            For intSIME = 1 To 定義.gintDay Step 1
                For intSIHO = 1 To 定義.gintHour Step 1
                    '20150924　20160219　20160414
                    If 定義.gintMASK.iNM(0, 0) > 0 AndAlso 定義.gintMASK.iNM(intSIME, intSIHO) > 0 AndAlso intSIME > 0 AndAlso intSIHO > 0 Then
                        sTenaCopy(intSIME, intSIHO) = 51
                    Else
                        sTenaCopy(intSIME, intSIHO) = 0
                    End If
                Next
            Next

            '20160414
            If prin.gintOBIFLG > 0 Then AIgogo.fChkObi(TenaTEIAN, sTenaARI)

            ' With no length given, the length is the number of the group's JYU entries whose
            ' intJnum equals iJJLEG. It is not raised to 1, so with no match no cell becomes 62
            ' and each FCSTHR call runs none of its per-period checks.
            If iJLEN = 0 Then
                'Javaより移植　ダミーで授業の時間数を取得している模様
                For intCOM = 1 To 定義.Sentaku(iJNUM).JYU.numMAX
                    If iJJLEG = 定義.Sentaku(iJNUM).JYU.intJnum(intCOM) Then iJLEN = iJLEN + 1
                Next
            End If
            For intCOM = 1 To iJLEN
                If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                    sTenaCopy(TenaTEIAN.intSDD, TenaTEIAN.intSHH - 1 + intCOM) = 62
                End If
            Next intCOM

            ' A row takes part only when its jFlg has ○ at one of the positions iJKNUM to iJKNUM +
            ' iJLEN - 1. For example, iJKNUM 2 with iJLEN 2 reads characters 2 and 3, since Mid is
            ' 1-based.
            For intJCNT = 1 To 定義.Sentaku(iJNUM).intCRLTMAX Step 1
                intFLG = 0
                For intCOM = 1 To iJLEN
                    If Mid(定義.Sentaku(iJNUM).CRLT(intJCNT).jFlg, iJKNUM + intCOM - 1, 1) = "○" Then intFLG = 1
                Next

                If intFLG = 1 Then
                    Dim TenaDt2 As TENAOSI.tblTEIAN

                    '20160117　VBA表記
                    intcopCC = 定義.Sentaku(iJNUM).CRLT(intJCNT).intC
                    intcopRR = 定義.Sentaku(iJNUM).CRLT(intJCNT).intR
                    intcopLL = 定義.Sentaku(iJNUM).CRLT(intJCNT).intL
                    intcopTT = 定義.Sentaku(iJNUM).CRLT(intJCNT).intT
                    ' A taking-part row with class or lesson not positive, or room or teacher
                    ' negative, ends the call with 99 without storing the grid. Room and teacher
                    ' may be 0, which turns off the checks guarded by RR > 0 and TT > 0.
                    If intcopCC <= 0 OrElse intcopRR < 0 OrElse intcopLL <= 0 OrElse _
                        intcopTT < 0 Then
                        fChkS2 = 99
                        Exit Function
                    End If

                    'マスク型判断前に実行 20150814
                    If 定義.gintTeachMASK > 0 AndAlso 定義.Teach(intcopTT).optMASK > 0 Then
                        'マスク設定時の読込みは拾わない※マスク時はセルカラー化を行わない
                        fChkS2 = 0
                        ' Masks are tested per row, so the first taking-part row whose teacher,
                        ' class or lesson is masked fills the grid with 52, 53 or 54 and returns 0
                        ' at once. This overwrites earlier rows' results, and sTenaARI.iNM is not
                        ' reassigned.
                        For intSIME = 1 To 定義.gintDay Step 1
                            For intSIHO = 1 To 定義.gintHour Step 1
                                sTenaCopy(intSIME, intSIHO) = 52
                            Next
                        Next
                        Exit Function
                    End If
                    If 定義.gintClassMASK > 0 AndAlso 定義.Class_Renamed(intcopCC).optMASK > 0 Then
                        fChkS2 = 0
                        For intSIME = 1 To 定義.gintDay Step 1
                            For intSIHO = 1 To 定義.gintHour Step 1
                                sTenaCopy(intSIME, intSIHO) = 53
                            Next
                        Next
                        Exit Function
                    End If
                    If 定義.gintLessonMASK > 0 AndAlso 定義.Lesson(intcopLL).optMASK > 0 Then
                        fChkS2 = 0
                        For intSIME = 1 To 定義.gintDay Step 1
                            For intSIHO = 1 To 定義.gintHour Step 1
                                sTenaCopy(intSIME, intSIHO) = 54
                            Next
                        Next
                        Exit Function
                    End If

                    '部屋数カウント
                    intRUN = 0
                    ' intRUN counts the rows that use this row's room. A row counts only when no
                    ' earlier row of the whole group, in any room, shares its class or teacher,
                    ' and the total is at least 1. Example: (class 2, teacher 4, room 7), (class
                    ' 3, teacher 4, room 7), (class 5, teacher 6, room 7) give 1 + 0 + 1 = 2.
                    ' FCSTHR adds it to a room's current count.
                    For intRR1 = 1 To 定義.Sentaku(iJNUM).intCRLTMAX
                        If intcopRR = 定義.Sentaku(iJNUM).CRLT(intRR1).intR Then
                            intLP = 1
                            If intRR1 > 1 Then
                                For intRR2 = 1 To intRR1 - 1
                                    If 定義.Sentaku(iJNUM).CRLT(intRR1).intC = 定義.Sentaku(iJNUM).CRLT(intRR2).intC OrElse 定義.Sentaku(iJNUM).CRLT(intRR1).intT = 定義.Sentaku(iJNUM).CRLT(intRR2).intT Then
                                        intLP = 0
                                        Exit For
                                    End If
                                Next
                            End If
                            intRUN = intRUN + intLP
                        End If
                    Next
                    If intRUN = 0 Then intRUN = 1

                    ' intcopLP keeps the lesson of the last partner list built in this call, so
                    ' the list is rebuilt only when a taking-part row has a different lesson;
                    ' consecutive rows with the same lesson reuse intKAM, intKL1 and intKL2.
                    If 定義.gintABC = 1 AndAlso intcopLP <> intcopLL Then
                        intKAM = 0
                        intcopLP = intcopLL
                        For intOPT = 1 To 定義.gintOPTKamMAX
                            If 定義.gintOPTKam(1, intOPT) > 0 Then
                                If 定義.gintOPTKam(1, intOPT) = intcopLL Then
                                    If 定義.gintOPTKam(2, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                        If 定義.gintOPTKam(3, intOPT) > 0 Then
                                            intKL2(intKAM) = 定義.gintOPTKam(3, intOPT)
                                        Else
                                            intKL2(intKAM) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(3, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(3, intOPT)
                                        intKL2(intKAM) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(2, intOPT) = intcopLL Then
                                    If 定義.gintOPTKam(1, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(1, intOPT)
                                        If 定義.gintOPTKam(3, intOPT) > 0 Then
                                            intKL2(intKAM) = 定義.gintOPTKam(3, intOPT)
                                        Else
                                            intKL2(intKAM) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(2, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                        intKL2(intKAM) = 0
                                    End If
                                ElseIf 定義.gintOPTKam(3, intOPT) = intcopLL Then
                                    If 定義.gintOPTKam(1, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(1, intOPT)
                                        If 定義.gintOPTKam(2, intOPT) > 0 Then
                                            intKL2(intKAM) = 定義.gintOPTKam(2, intOPT)
                                        Else
                                            intKL2(intKAM) = 0
                                        End If
                                    ElseIf 定義.gintOPTKam(2, intOPT) > 0 Then
                                        intKAM = intKAM + 1
                                        intKL1(intKAM) = 定義.gintOPTKam(2, intOPT)
                                        intKL2(intKAM) = 0
                                    End If
                                End If
                                If intKAM = 100 Then
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Every day of this row is handed the same TenaDt2 object, whereas fChkJ2
                    ' gives each day its own clone.
                    TenaDt2 = TenaTEIAN.Clones

                    ' Rows run one after another, and Parallel.For returns only when all days are
                    ' done. Each row's workers therefore start from the codes the previous rows
                    ' left, and a cell already holding a code outside a rule's list is passed over
                    ' by that rule.
                    Parallel.For(1, 定義.gintDay + 1, Sub(iDD As Integer)
                                                          FCSTHR(TenaDt2, iDD, iJLEN, sTenaCopy, _
                                                                 iJNUM, intJCNT, intRUN, intcopCC, intcopRR, _
                                                                 intcopLL, intcopTT, iJJLEG, iJKNUM, intKAM, _
                                                                 intKL1, intKL2)
                                                      End Sub)
                End If
            Next intJCNT

            '20150814
            fChkS2 = 0
            ' The result is the number of cells still 0 after every taking-part row and the mask
            ' have been applied.
            For intSIME = 1 To 定義.gintDay Step 1
                For intSIHO = 1 To 定義.gintHour Step 1
                    'マスク時は拾わない　20160121
                    If 定義.gintMASK.iNM(0, 0) = 1 Then
                        If 定義.gintMASK.iNM(intSIME, intSIHO) = 1 Then
                            sTenaCopy(intSIME, intSIHO) = 51
                            ' A masked cell is set to 51 and so is not counted.
                        End If
                    End If
                    If sTenaCopy(intSIME, intSIHO) = 0 Then fChkS2 = fChkS2 + 1
                Next
            Next
            ' Array.Clone gives a new array, so the stored grid is a separate copy of the one the
            ' workers wrote into.
            sTenaARI.iNM = DirectCast(sTenaCopy.Clone(), Integer(,))
        End If
    End Function

    ''' <summary>
    ''' Per-day worker for row SX of group SS; like FCJTHR, it writes one code per start into
    ''' INM(iDD, iHH2) and assigns only to row iDD. It checks only block periods the row's jFlg
    ''' marks with ○, counting from position jnum, and adds iRR_Renamed to a room's entry count. Its
    ''' ABC rule scans the classes of every row of the group. Many code lists and conditions differ
    ''' in detail from FCJTHR.
    ''' </summary>
    Public Sub FCSTHR(ByVal TenaTeian As TENAOSI.tblTEIAN, ByVal iDD As Integer, ByVal jLen As Integer, ByRef INM(,) As Integer, _
        ByVal SS As Integer, ByVal SX As Integer, ByVal iRR_Renamed As Integer, ByVal CC As Integer, ByVal RR As Integer, ByVal LL As Integer, ByVal TT As Integer, _
        ByVal jnum As Integer, ByVal knum As Integer, _
        ByVal iABCmax As Integer, ByVal IabcB() As Integer, ByVal IabcC() As Integer)

        Dim teachjyu As Boolean = True

        ' LL0, LL5, LL1, LL2 and LL3 play the same parts as in FCJTHR; sJPT and jpt3 index Sentaku
        ' rows or entries being scanned.
        Dim LL1, jmmJJ, CS, JPT, j, LL2, LL3, iCRLT, kb, JPT2, LL0, iHH3, ka, Lc, Cc2, jpt3, iMaxKoma, LL5, sJPT, iHH2, iHH4 As Integer
        Dim POBGF As Boolean
        Dim BOOL As Boolean

        For iHH2 = 1 To 定義.gintHour
            For ka = 1 To jLen
                ' Unmarked positions skip every per-period check, the range check below included.
                ' A row with ○ at position jnum but not at jnum + 1 and jLen 2 therefore checks
                ' only the first covered period.
                If Mid(定義.Sentaku(SS).CRLT(SX).jFlg, jnum + ka - 1, 1) = "○" Then

                    iHH3 = iHH2 + ka - 1 'I2を起点とした時限
                    POBGF = TenaTeian.IsThis62(jLen, iHH2, iDD) '20160327一回で済まそう。

                    ' A marked period past the last one rejects the start with 99 and ends the
                    ' loop.
                    If iHH3 > 定義.gintHour Then
                        INM(iDD, iHH2) = 99
                        Exit For
                    End If
                    ' Unlike in FCJTHR, 99, 11 and 10 do not end the loop here, so later covered
                    ' periods and later checks such as 38 and 42 can still overwrite them.
                    If 定義.gintKihon.iNM(iDD, iHH3) = 0 OrElse 定義.gintKihon.iNM(iDD, iHH3) = 17 _
                        OrElse 定義.gintKihon.iNM(iDD, iHH3) = 57 OrElse 定義.Class_Renamed(CC).iOPT.iNM(iDD, iHH3) = 0 Then
                        INM(iDD, iHH2) = 99
                    ElseIf 定義.Lesson(LL).iOPT.iNM(iDD, iHH3) > 89 Then
                        INM(iDD, iHH2) = 11
                    ElseIf 定義.Teach(TT).iOPT.iNM(iDD, iHH3) > 89 Then
                        INM(iDD, iHH2) = 10
                    End If

                    ' Teacher TT's entries at iHH3. A slot without SS gives 25 for kinds 20–23 and
                    ' 40–43, and 27 for 30–33. A slot already holding SS as a kind above 29 gives
                    ' 63 unless the start is 62; FCJTHR's version of this test looks for kinds
                    ' below 29.
                    If TT > 0 Then
                        Select Case INM(iDD, iHH2)
                            Case 0, 20, 22, 24, 27, 62, 63
                                If 定義.InTeach(TT).DDHH(iDD, iHH3).intNum(0) >= 1 Then
                                    If Not 定義.InTeach(TT).DDHH(iDD, iHH3).INumFind(CShort(SS)) Then
                                        Select Case 定義.InTeach2(TT).DDHH(iDD, iHH3).intHOPT(1)
                                            Case 20 To 23, 40 To 43
                                                INM(iDD, iHH2) = 25
                                            Case 30 To 33
                                                INM(iDD, iHH2) = 27
                                        End Select
                                    ElseIf 定義.InTeach2(TT).DDHH(iDD, iHH3).intHOPT(1) > 29 AndAlso INM(iDD, iHH2) <> 62 Then
                                        INM(iDD, iHH2) = 63
                                    End If
                                End If
                        End Select
                    End If

                    ' Class check as in FCJTHR, except that kinds 30–33 give 27 only when the
                    ' covered cell INM(iDD, iHH3) is neither 62 nor 63.
                    Select Case INM(iDD, iHH2)
                        Case 0, 20, 22, 24, 27, 62, 63
                            If 定義.InClass(CC).DDHH(iDD, iHH3).intNum(0) >= 1 Then
                                If AIgogo.fTeachMASKCheck(定義.InClass(CC).DDHH(iDD, iHH3).intNum(1), _
                                    定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1), 0) = 0 Then
                                    Select Case 定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1)
                                        Case 20 To 23, 40 To 43
                                            INM(iDD, iHH2) = 25
                                        Case 30 To 33
                                            If INM(iDD, iHH3) <> 62 AndAlso INM(iDD, iHH3) <> 63 Then INM(iDD, iHH2) = 27
                                    End Select
                                Else
                                    INM(iDD, iHH2) = 52
                                End If
                            End If
                    End Select

                    ' Neighbours before and after the block as in FCJTHR. A JUGYO neighbour of
                    ' class CC gives 38 whatever lesson it holds. A Sentaku neighbour pairing TT
                    ' with CC gives 38 unless the teacher's slot there holds SS with occurrence
                    ' jnum.
                    If 定義.gintTCLSRen > 0 Then
                        '20160222
                        If iHH2 > 1 AndAlso iHH2 - 1 <> 定義.gintHiruyasumi Then
                            If 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(0) > 0 AndAlso (Not POBGF OrElse TENAOSI.TenaLEVEL > 1) Then
                                Select Case 定義.InTeach2(TT).DDHH(iDD, iHH2 - 1).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        '自習室又は学生が一緒になる
                                        If 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(1)).CRLT.intC = CC Then
                                            INM(iDD, iHH2) = 38
                                        End If
                                    Case 30 To 33, 40 To 43
                                        sJPT = 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).intNum(1)
                                        For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                            If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                                If 定義.Sentaku(sJPT).CRLT(JPT).intC = CC AndAlso _
                                                    (Not 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH2 - 1).JnumFind(jnum, 0)) Then
                                                    INM(iDD, iHH2) = 38
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                End Select
                            End If
                        End If

                        If iHH2 + jLen - 1 < 定義.gintHour AndAlso Not iHH2 + jLen + jnum - knum = 定義.gintHiruyasumi + 1 Then
                            '20160222
                            If 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(0) > 0 AndAlso (Not POBGF OrElse TENAOSI.TenaLEVEL > 1) Then
                                Select Case 定義.InTeach2(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        '自習室又は学生が一緒になる
                                        If 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)).CRLT.intC = CC Then
                                            INM(iDD, iHH2) = 38
                                        End If
                                    Case 30 To 33, 40 To 43
                                        sJPT = 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)
                                        For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                            If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                                If 定義.Sentaku(sJPT).CRLT(JPT).intC = CC AndAlso _
                                                    (Not 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).JnumFind(jnum, 0)) Then
                                                    INM(iDD, iHH2) = 38
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    End If

                    '20160108生徒クラスでの同日同一科目
                    If 定義.gintNoTndm > 0 AndAlso 定義.Lesson(LL).strZoku2.Trim() <> "" Then
                        '20160222
                        If iHH2 > 1 AndAlso iHH2 - 1 <> 定義.gintHiruyasumi Then
                            ' Same strZoku2 test as in FCJTHR, except that 63 is kept as well as
                            ' 62. A matching Sentaku neighbour gives 42 only when the teacher's
                            ' slot there does not hold SS with occurrence jnum.
                            If 定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(0) > 0 AndAlso (INM(iDD, iHH2 - 1) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                Select Case 定義.InClass2(CC).DDHH(iDD, iHH2 - 1).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        '文系・理系が一緒になる
                                        If 定義.Lesson(定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (Not POBGF OrElse TENAOSI.TenaLEVEL > 1) Then
                                            If INM(iDD, iHH2) <> 62 AndAlso INM(iDD, iHH2) <> 63 Then
                                                INM(iDD, iHH2) = 42
                                            End If
                                        End If
                                    Case 30 To 33, 40 To 43
                                        sJPT = 定義.InClass(CC).DDHH(iDD, iHH2 - 1).intNum(1)
                                        For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                            If 定義.Sentaku(sJPT).CRLT(JPT).intC = CC Then
                                                If 定義.Lesson(定義.Sentaku(sJPT).CRLT(JPT).intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (Not POBGF OrElse TENAOSI.TenaLEVEL > 1) Then
                                                    If INM(iDD, iHH2) <> 62 AndAlso INM(iDD, iHH2) <> 63 AndAlso _
                                                        (Not 定義.InTeach(TT).DDHH(iDD, iHH2 - 1).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH2 - 1).JnumFind(jnum, 0)) Then
                                                        INM(iDD, iHH2) = 42
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                End Select
                            End If
                        End If

                        '教員行き来ＲＥＮ・同科目ＲＥＮ
                        If iHH2 + jLen - 1 < 定義.gintHour AndAlso Not iHH2 + jLen + jnum - knum = 定義.gintHiruyasumi + 1 Then
                            If 定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(0) > 0 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                Select Case 定義.InClass2(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intHOPT(1)
                                    Case 10 To 13, 20 To 23
                                        If 定義.Lesson(定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)).CRLT.intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                            If INM(iDD, iHH2) <> 62 AndAlso INM(iDD, iHH2) <> 63 Then
                                                INM(iDD, iHH2) = 42
                                            End If
                                        End If
                                    Case 30 To 33, 40 To 43
                                        sJPT = 定義.InClass(CC).DDHH(iDD, iHH2 + jLen + jnum - knum).intNum(1)
                                        For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                            If 定義.Sentaku(sJPT).CRLT(JPT).intC = CC Then
                                                If 定義.Lesson(定義.Sentaku(sJPT).CRLT(JPT).intL).strZoku2 = 定義.Lesson(LL).strZoku2 AndAlso (INM(iDD, iHH2 + jLen + jnum - knum) <> 62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                                    If INM(iDD, iHH2) <> 62 AndAlso INM(iDD, iHH2) <> 63 AndAlso _
                                                        (Not 定義.InTeach(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH2 + jLen + jnum - knum).JnumFind(jnum, 0)) Then
                                                        INM(iDD, iHH2) = 42
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    End If

                    ' Room checks as in FCJTHR with one more case: a room that is neither empty
                    ' nor full still gives 21 when its entry count plus iRR_Renamed exceeds
                    ' intLEN. Example: intLEN 3, two entries and iRR_Renamed 2 give 4 > 3, so 21.
                    If RR > 0 Then
                        Select Case INM(iDD, iHH2)
                            Case 0, 20, 22, 24, 27, 62, 63
                                If 定義.InRoom(RR).DDHH(iDD, iHH3).INumFind(定義.InClass(CC).DDHH(iDD, iHH3).intNum(1)) AndAlso _
                                    定義.InRoom2(RR).DDHH(iDD, iHH3).HOPTFind(定義.InClass2(CC).DDHH(iDD, iHH3).intHOPT(1), 0) Then
                                    'OK
                                ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) = 0 Then
                                    '空きコマは○をそのままとする。
                                ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) >= 定義.Room(RR).intLEN Then
                                    '20150710空室不足
                                    INM(iDD, iHH2) = 21
                                ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) + iRR_Renamed > 定義.Room(RR).intLEN Then
                                    INM(iDD, iHH2) = 21
                                End If
                                If INM(iDD, iHH2) = 21 AndAlso 定義.gintOSIDASIRoom = 1 Then
                                    BOOL = 定義.InRoom2(RR).DDHH(iDD, iHH3).HOPTsafe()
                                    If Not BOOL Then
                                        INM(iDD, iHH2) = 25
                                    ElseIf BOOL = teachjyu Then
                                        INM(iDD, iHH2) = 24
                                    End If
                                End If
                                If 定義.Room(RR).iOPT.iNM(iDD, iHH3) = 0 Then
                                    INM(iDD, iHH2) = 21
                                End If
                        End Select
                    End If
                End If
            Next ka

            ' As in FCJTHR, 37 and 40 from these calls overwrite any code, 62 and 99 included.
            If 定義.Sentaku(SS).JYU.numMAX = 2 Then
                Select Case AIgogo.fLLDaysRun(LL, CC, iDD, jnum)
                    Case 0
                    Case 37
                        INM(iDD, iHH2) = 37
                End Select
            End If

            '20150909追記
            If iHH2 > 定義.gintHiruyasumi Then
                Select Case AIgogo.fLL2NoAfterNoon(LL, CC, iDD, jnum)
                    Case 0
                    Case 40
                        INM(iDD, iHH2) = 40
                End Select
            End If

            ' ＊＊＊同日、同コマ別クラス最優先＊＊＊
            If 定義.gintONAJI > 0 Then
                '20160316
                If 定義.Lesson(LL).int2PerDay = 1 Then
                    ' AIgogo.fLLPerDaysS decides here. Its list of codes turned into 36 also takes
                    ' in 25 and 42.
                    Select Case AIgogo.fLLPerDaysS(LL, CC, iDD, iHH2, jnum, 0)
                        Case 0
                        Case 23
                        Case 30, 36
                            Select Case INM(iDD, iHH2)
                                Case 0, 20, 21, 22, 24, 25, 27, 42, 63
                                    INM(iDD, iHH2) = 36
                            End Select
                    End Select
                Else
                    ' JUGYO entries of lesson LL count only with gintONAJIJS = 0, and they count
                    ' even when they are this occurrence. A Sentaku entry counts when its row has
                    ' ○ in jFlg at the entry's intKnum, teaches LL, and is not this occurrence
                    ' (SS, jnum).
                    Select Case INM(iDD, iHH2)
                        Case 0, 20, 21, 22, 24, 25, 27, 42
                            For iHH4 = 1 To 定義.gintHour
                                If 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0) > 0 Then
                                    For j = 1 To 定義.InClass(CC).DDHH(iDD, iHH4).intNum(0) Step 1
                                        If 定義.InClass2(CC).DDHH(iDD, iHH4).intHOPT(j) < 29 Then
                                            If 定義.gintONAJIJS = 0 Then
                                                If 定義.JUGYO(定義.InClass(CC).DDHH(iDD, iHH4).intNum(j)).CRLT.intL = LL Then
                                                    Select Case INM(iDD, iHH4)
                                                        Case 0, 20, 21, 22, 24, 25, 27, 42, 63
                                                            INM(iDD, iHH4) = 30
                                                            Exit For
                                                    End Select
                                                End If
                                            End If
                                        Else
                                            For JPT2 = 1 To 定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(j)).intCRLTMAX
                                                '20160511
                                                If Mid(定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(j)).CRLT(JPT2).jFlg, 定義.InClass(CC).DDHH(iDD, iHH4).intKnum(j), 1) = "○" Then
                                                    If 定義.Sentaku(定義.InClass(CC).DDHH(iDD, iHH4).intNum(j)).CRLT(JPT2).intL = LL AndAlso _
                                                        (定義.InClass(CC).DDHH(iDD, iHH4).intNum(j) <> SS OrElse 定義.InClass2(CC).DDHH(iDD, iHH4).intJnum(j) <> jnum) Then
                                                        '科目数複数によるMai〇があるなら同じインデックス
                                                        If 定義.gintONAJIJSEN = 1 Then
                                                            ' With gintONAJIJSEN = 1, only other occurrences of
                                                            ' SS itself mark a period 30; entries of other
                                                            ' groups are passed over.
                                                            If 定義.InClass(CC).DDHH(iDD, iHH4).intNum(j) = SS Then
                                                                Select Case INM(iDD, iHH4)
                                                                    Case 0, 20, 21, 22, 24, 25, 27, 42, 63
                                                                        INM(iDD, iHH4) = 30
                                                                        Exit For
                                                                End Select
                                                            End If
                                                        Else
                                                            Select Case INM(iDD, iHH4)
                                                                Case 0, 20, 21, 22, 24, 25, 27, 42, 63
                                                                    INM(iDD, iHH4) = 30
                                                                    Exit For
                                                            End Select
                                                        End If
                                                    End If
                                                End If
                                            Next

                                            If INM(iDD, iHH4) = 30 Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                ' As in FCJTHR, the first period marked 30 turns every listed code
                                ' in the row into 30; this list includes 25 but not 10.
                                If INM(iDD, iHH4) = 30 Then
                                    '自選択時の教員・クラスの不備
                                    For Lc = 1 To 定義.gintHour
                                        Select Case INM(iDD, Lc)
                                            Case 0, 20, 21, 22, 24, 25, 27, 42, 63
                                                INM(iDD, Lc) = 30
                                        End Select
                                    Next
                                    Exit For
                                End If
                            Next
                        Case 23
                        Case 26
                    End Select
                End If
            End If

            ' ABC rule run for the class CS of every row of the group, whatever the start's
            ' current code. A period outside the block holding a partner lesson becomes 31, and
            ' the row's listed codes follow. Sentaku entries are passed over at periods already
            ' holding 62, and the row loop goes on after a match.
            If 定義.gintABC = 1 Then
                For iCRLT = 1 To 定義.Sentaku(SS).intCRLTMAX Step 1
                    CS = 定義.Sentaku(SS).CRLT(iCRLT).intC
                    If iABCmax > 0 Then
                        For iHH4 = 1 To 定義.gintHour
                            For Lc = 1 To iABCmax
                                If 定義.InClass(CS).DDHH(iDD, iHH4).intNum(0) > 0 _
                                    AndAlso (iHH4 < iHH2 OrElse iHH4 > iHH2 + jLen - 1) Then
                                    For j = 1 To 定義.InClass(CS).DDHH(iDD, iHH4).intNum(0) Step 1
                                        Cc2 = 定義.InClass(CS).DDHH(iDD, iHH4).intNum(j)
                                        Select Case 定義.InClass2(CS).DDHH(iDD, iHH4).intHOPT(j)
                                            Case 10 To 13, 20 To 23
                                                kb = 定義.JUGYO(Cc2).CRLT.intL
                                                If kb = IabcB(Lc) OrElse kb = IabcC(Lc) Then
                                                    INM(iDD, iHH4) = 31
                                                    Exit For
                                                End If
                                            Case 30 To 33, 40 To 43
                                                ' A Sentaku entry at a period still holding 62 is
                                                ' not compared, so it cannot set 31.
                                                If INM(iDD, iHH4) <> 62 Then
                                                    For jpt3 = 1 To 定義.Sentaku(Cc2).intCRLTMAX
                                                        kb = 定義.Sentaku(Cc2).CRLT(jpt3).intL
                                                        If kb = IabcB(Lc) OrElse kb = IabcC(Lc) Then
                                                            INM(iDD, iHH4) = 31
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Case Else
                                        End Select
                                    Next
                                End If
                                If INM(iDD, iHH4) = 31 Then
                                    For j = 1 To 定義.gintHour
                                        Select Case INM(iDD, j)
                                            Case 0, 20, 22, 24, 25, 27, 42, 63
                                                INM(iDD, j) = 31
                                        End Select
                                    Next
                                    Exit For
                                End If
                            Next
                            If INM(iDD, iHH4) = 31 Then
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            ' Daily limit as in FCJTHR, but LL0 is counted whatever the start's code, and only the
            ' 32 assignment tests the code; its list includes 25 but not 21. The slot left out is
            ' SS with occurrence jnum held as a kind above 29.
            iMaxKoma = 定義.Teach(TT).optMAX
            If iMaxKoma <= 0 Then iMaxKoma = 定義.gintOPTMAX
            If TT > 0 Then
                If 定義.Teach(TT).strZoku5 <> "非常勤" AndAlso iMaxKoma > 0 AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                    LL0 = 0
                    For iHH4 = 1 To 定義.gintHour Step 1
                        If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 AndAlso (iHH4 < iHH2 OrElse _
                            iHH4 > iHH2 + jLen - 1) Then
                            If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                            Else
                                sJPT = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                    If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                        LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                        Exit For
                                    End If
                                Next
                            End If
                            If 定義.Lesson(LL1).intNOCount = 0 Then
                                If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) > 29 AndAlso 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1) = SS AndAlso 定義.InTeach2(TT).DDHH(iDD, iHH4).intJnum(1) = jnum Then
                                Else
                                    LL0 = LL0 + 1
                                End If
                            End If
                        End If
                    Next
                    If LL0 + jLen > iMaxKoma Then
                        Select Case INM(iDD, iHH2)
                            Case 0, 20, 22, 24, 25, 27, 42, 62, 63
                                INM(iDD, iHH2) = 32
                        End Select
                    End If
                End If
            End If

            ' Capacity per covered period for starts still 0. Teacher is tested first (22), then
            ' class (20), then room. A full room, or one whose count plus iRR_Renamed exceeds
            ' intLEN, gives 21; with gintOSIDASIRoom = 1 it becomes 24 when any entry there has
            ' kind 10–13 or 30–33.
            For ka = 1 To jLen
                iHH3 = iHH2 + ka - 1
                If INM(iDD, iHH2) > 0 Then Continue For
                If 定義.InTeach(TT).DDHH(iDD, iHH3).intNum(0) >= 定義.Teach(TT).intLEN AndAlso TT > 0 Then
                    INM(iDD, iHH2) = 22
                ElseIf 定義.InClass(CC).DDHH(iDD, iHH3).intNum(0) >= 定義.Class_Renamed(CC).intLEN Then
                    INM(iDD, iHH2) = 20
                ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) >= 定義.Room(RR).intLEN AndAlso RR > 0 Then
                    INM(iDD, iHH2) = 21
                    If INM(iDD, iHH2) = 21 AndAlso 定義.gintOSIDASIRoom = 1 Then
                        For j = 1 To 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0)
                            Select Case 定義.InRoom2(RR).DDHH(iDD, iHH3).intHOPT(j)
                                Case 10 To 13, 30 To 33
                                    INM(iDD, iHH2) = 24
                                    Exit For
                            End Select
                        Next
                    End If
                ElseIf 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) <> 0 AndAlso 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0) + iRR_Renamed > 定義.Room(RR).intLEN AndAlso RR > 0 Then
                    INM(iDD, iHH2) = 21
                    If INM(iDD, iHH2) = 21 AndAlso 定義.gintOSIDASIRoom = 1 Then
                        For j = 1 To 定義.InRoom(RR).DDHH(iDD, iHH3).intNum(0)
                            Select Case 定義.InRoom2(RR).DDHH(iDD, iHH3).intHOPT(j)
                                Case 10 To 13, 30 To 33
                                    INM(iDD, iHH2) = 24
                                    Exit For
                            End Select
                        Next
                    End If
                End If
            Next

            '教員行制約追加
            If TT > 0 Then
                ' Run-length rule as in FCJTHR, with these differences: the listed codes include
                ' 25 but not 21. A period where the teacher holds SS with occurrence jnum as a
                ' kind above 29 ends a walk instead of counting. A block spanning the lunch
                ' boundary gets no separate morning check.
                If 定義.Teach(TT).optRENZOK = 0 AndAlso 定義.gintOPTREN > 0 AndAlso _
                    定義.Lesson(LL).intNOCount = 0 Then
                    If Not prin.gintOBIFLG > 0 Then
                        Select Case INM(iDD, iHH2)
                            Case 0, 20, 22, 24, 25, 27, 42, 63
                                LL0 = 0
                                LL2 = iHH2
                                LL3 = iHH2 + jLen - 1
                                If iHH2 > 0 Then
                                    For iHH4 = iHH2 To 1 Step -1
                                        If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 OrElse iHH4 = iHH2 Then
                                            If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                                LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                            Else
                                                sJPT = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                                For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                                    If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                                        LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            ' This test also applies at the start itself, so a
                                            ' start slot holding SS with jnum as a kind above 29
                                            ' stops the upward walk without adding jLen.
                                            If 定義.Lesson(LL1).intNOCount = 0 AndAlso _
                                                (Not 定義.InTeach(TT).DDHH(iDD, iHH4).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH4).JnumFind(jnum, 0) _
                                                 OrElse 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) <= 29) Then
                                                If iHH4 = iHH2 Then
                                                    LL0 = LL0 + jLen
                                                Else
                                                    LL0 = LL0 + 1
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                        LL2 = iHH4
                                        ' With gintOPTRENBRK 0 the upward walk stops after
                                        ' counting period gintHiruyasumi + 1.
                                        If iHH4 = 定義.gintHiruyasumi + 1 AndAlso 定義.gintOPTRENBRK = 0 Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' The downward walk is skipped when the block ends on the last
                                ' period, or, with gintOPTRENBRK 0, when it ends on period
                                ' gintHiruyasumi; e.g. gintHiruyasumi 4, start 3 and jLen 2.
                                If iHH2 + jLen <= 定義.gintHour AndAlso (iHH2 + jLen <> 定義.gintHiruyasumi + 1 OrElse 定義.gintOPTRENBRK <> 0) Then
                                    For iHH4 = iHH2 + jLen To 定義.gintHour Step 1
                                        If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 Then
                                            If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                                LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                            Else
                                                sJPT = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                                For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                                    If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                                        LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            ' With TeachTeNaMode 2 and gintSIKO 1, the slot held
                                            ' by TENAOSI.TEACHTeNA ends the downward walk before
                                            ' it is counted.
                                            If TENAOSI.TeachTeNaMode = 2 And 定義.gintSIKO = 1 And TENAOSI.TEACHTeNA.intSDD = iDD And TENAOSI.TEACHTeNA.intSHH = iHH4 Then
                                                Exit For
                                            End If
                                            If 定義.Lesson(LL1).intNOCount = 0 AndAlso _
                                                (Not 定義.InTeach(TT).DDHH(iDD, iHH4).INumFind(CShort(SS)) OrElse Not 定義.InTeach2(TT).DDHH(iDD, iHH4).JnumFind(jnum, 0) _
                                                 OrElse 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) <= 29) Then
                                                LL0 = LL0 + 1
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                        LL3 = iHH4
                                        If iHH4 = 定義.gintHiruyasumi AndAlso 定義.gintOPTRENBRK = 0 Then
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' When that slot is the start itself, the jLen added for the start
                                ' by the upward walk is taken off again.
                                If TENAOSI.TeachTeNaMode = 2 AndAlso 定義.gintSIKO = 1 AndAlso TENAOSI.TEACHTeNA.intSDD = iDD AndAlso TENAOSI.TEACHTeNA.intSHH = iHH2 Then
                                    LL0 = LL0 - jLen
                                End If
                                If LL0 > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                                    INM(iDD, iHH2) = 33
                                End If
                        End Select
                    Else
                        ' Cross-day run as in FCJTHR; it is reached only when prin.gintOBIFLG is
                        ' positive.
                        LL0 = jLen
                        LL2 = iHH2 + jLen - 1
                        LL3 = iDD
                        For ka = 1 To 定義.gintOPTREN - jLen + 1 Step 1
                            LL2 = LL2 + 1
                            If LL2 > 定義.gintHour Then
                                LL2 = 1
                                LL3 = LL3 + 1
                                If LL3 > 定義.gintDay Then LL3 = 1
                            End If
                            Do While 定義.gintKihon.iNM(LL3, LL2) = 0 OrElse 定義.gintKihon.iNM(LL3, LL2) = 17 OrElse 定義.gintKihon.iNM(LL3, LL2) = 57
                                LL2 = LL2 + 1
                                If LL2 > 定義.gintHour Then
                                    LL2 = 1
                                    LL3 = LL3 + 1
                                    If LL3 > 定義.gintDay Then LL3 = 1
                                End If
                            Loop
                            If 定義.InTeach(TT).DDHH(LL3, LL2).intNum(0) > 0 OrElse (LL2 = iHH2 AndAlso LL3 = iDD) Then
                                If 定義.InTeach2(TT).DDHH(LL3, LL2).intHOPT(1) < 29 Then
                                    LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)).CRLT.intL
                                Else
                                    sJPT = 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                        If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                            LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                            Exit For
                                        End If
                                    Next
                                End If
                                If 定義.Lesson(LL1).intNOCount = 0 Then '教科数標準コマ数不要科目でない場合
                                    ' A cell still holding 62 counts when TenaLEVEL > 1 or when
                                    ' the teacher's entry there has an intKnum other than knum;
                                    ' otherwise it ends the walk.
                                    If INM(LL3, LL2) = 62 Then
                                        If TENAOSI.TenaLEVEL > 1 Then
                                            LL0 = LL0 + 1
                                        ElseIf 定義.InTeach(TT).DDHH(LL3, LL2).intKnum(1) <> knum Then
                                            LL0 = LL0 + 1 '同じ科目行き来但し、動かされている場合は繋がる。
                                        Else
                                            Exit For
                                        End If
                                    ElseIf LL2 = iHH2 AndAlso LL3 = iDD Then
                                        LL0 = LL0 + jLen
                                    ElseIf INM(LL3, LL2) <> 62 OrElse Not 定義.InTeach(TT).DDHH(LL3, LL2).INumFind(CShort(jmmJJ)) Then
                                        LL0 = LL0 + 1
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next

                        LL2 = iHH2
                        LL3 = iDD
                        For ka = 1 To 定義.gintOPTREN - jLen + 1 Step 1
                            LL2 = LL2 - 1
                            If LL2 < 1 Then
                                LL2 = 定義.gintHour
                                LL3 = LL3 - 1
                                If LL3 < 1 Then LL3 = 定義.gintDay
                            End If
                            Do While 定義.gintKihon.iNM(LL3, LL2) = 0 OrElse 定義.gintKihon.iNM(LL3, LL2) = 17 OrElse 定義.gintKihon.iNM(LL3, LL2) = 57
                                LL2 = LL2 - 1
                                If LL2 < 1 Then
                                    LL2 = 定義.gintHour
                                    LL3 = LL3 - 1
                                    If LL3 < 1 Then LL3 = 定義.gintDay
                                End If
                            Loop
                            If 定義.InTeach(TT).DDHH(LL3, LL2).intNum(0) > 0 OrElse (LL2 = iHH2 AndAlso LL3 = iDD) Then
                                If 定義.InTeach2(TT).DDHH(LL3, LL2).intHOPT(1) < 29 Then
                                    LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)).CRLT.intL
                                Else
                                    sJPT = 定義.InTeach(TT).DDHH(LL3, LL2).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                        If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                            LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                            Exit For
                                        End If
                                    Next
                                End If
                                If 定義.Lesson(LL1).intNOCount = 0 Then '教科数標準コマ数不要科目でない場合
                                    If INM(LL3, LL2) = 62 Then
                                        If TENAOSI.TenaLEVEL > 1 Then
                                            LL0 = LL0 + 1
                                        ElseIf 定義.InTeach(TT).DDHH(LL3, LL2).intKnum(1) <> knum Then
                                            LL0 = LL0 + 1 '同じ科目行き来但し、動かされている場合は繋がる。
                                        Else
                                            Exit For
                                        End If
                                    ElseIf LL2 = iHH2 AndAlso LL3 = iDD Then
                                        LL0 = LL0 + jLen
                                    ElseIf INM(LL3, LL2) <> 62 OrElse Not 定義.InTeach(TT).DDHH(LL3, LL2).INumFind(CShort(jmmJJ)) Then
                                        LL0 = LL0 + 1
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next
                        If LL0 > 定義.gintOPTREN AndAlso 定義.gintOPTREN > 0 Then
                            INM(iDD, iHH2) = 33
                        End If
                    End If
                End If

                ' Free-period rule as in FCJTHR, with two differences. Every period from iHH2 to
                ' iHH2 + jLen - 1 is left out whatever jLen is. TenaTeian.IsThis62, not an INM
                ' value of 62, picks the periods handled by the last two branches.
                If (定義.gintOPT1JKN > 0 AndAlso 定義.Teach(TT).opt1JKN = 0 OrElse 定義.Teach(TT).optNJKN > 0) _
                    AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                    LL0 = 0
                    LL5 = 0
                    For iHH4 = 1 To 定義.gintHour
                        If iHH4 <> iHH2 AndAlso (iHH4 < iHH2 OrElse iHH4 > iHH2 + jLen - 1) AndAlso Not TenaTeian.IsThis62(jLen, iHH4, iDD) Then
                            If 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) = 0 AndAlso 定義.Teach(TT).iOPT.iNM(iDD, iHH4) > 0 Then
                                If 定義.Teach(TT).iOPT.iNM(iDD, iHH4) < 89 OrElse 定義.gintOPT1JKI = 1 Then
                                    LL0 = LL0 + 1
                                    If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                        '4コマまでの日は午後がない
                                        LL5 = LL5 + 1
                                    End If
                                End If
                            Else
                                If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                    LL1 = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL
                                Else
                                    sJPT = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                    For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                        If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                            LL1 = 定義.Sentaku(sJPT).CRLT(JPT).intL
                                            Exit For
                                        End If
                                    Next
                                End If
                                If 定義.Lesson(LL1).intNOCount = 1 Then
                                    LL0 = LL0 + 1
                                    If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                        LL5 = LL5 + 1
                                    End If
                                End If
                            End If
                        ElseIf 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) = 0 AndAlso TenaTeian.IsThis62(jLen, iHH4, iDD) Then
                            ' Such a period counts as free when the teacher has nothing there, and
                            ' in TeachTeNaMode 2 whatever the teacher holds.
                            LL0 = LL0 + 1
                            If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                LL5 = LL5 + 1
                            End If
                        ElseIf TENAOSI.TeachTeNaMode = 2 AndAlso TenaTeian.IsThis62(jLen, iHH4, iDD) Then
                            LL0 = LL0 + 1
                            If iHH4 <= 定義.gintHiruyasumi OrElse (iHH4 <= 4 AndAlso Not 定義.gintHiruyasumi > 0) Then
                                LL5 = LL5 + 1
                            End If
                        End If
                    Next
                    If 定義.gintOPT1JKN > 0 AndAlso 定義.Teach(TT).opt1JKN = 0 AndAlso Not 定義.Teach(TT).optNJKN > 0 Then
                        If LL0 <= 定義.gintOPT1JKN - 1 AndAlso (INM(iDD, iHH2) = 0 OrElse INM(iDD, iHH2) = 20 OrElse INM(iDD, iHH2) = 21 OrElse INM(iDD, iHH2) = 22 _
                            OrElse INM(iDD, iHH2) = 24 OrElse INM(iDD, iHH2) = 25 OrElse INM(iDD, iHH2) = 27 OrElse INM(iDD, iHH2) = 33) Then
                            INM(iDD, iHH2) = 35
                        End If
                    ElseIf 定義.Teach(TT).optNJKN > 0 Then
                        If LL0 <= 定義.Teach(TT).optNJKN - 1 AndAlso (INM(iDD, iHH2) = 0 OrElse INM(iDD, iHH2) = 20 OrElse INM(iDD, iHH2) = 21 OrElse INM(iDD, iHH2) = 22 _
                            OrElse INM(iDD, iHH2) = 24 OrElse INM(iDD, iHH2) = 25 OrElse INM(iDD, iHH2) = 27 OrElse INM(iDD, iHH2) = 33) Then
                            INM(iDD, iHH2) = 35
                        End If
                    End If
                    If 定義.gintOPTGOZEN > 0 Then
                        If LL5 = 0 AndAlso 定義.gintOPT1JKN > 0 AndAlso Not 定義.Teach(TT).opt1JKN > 0 Then
                            INM(iDD, iHH2) = 35
                        End If
                    End If
                End If

                ' Same-class rule as in FCJTHR, but cells still 62 are always passed over,
                ' whatever TenaLEVEL is.
                If 定義.Teach(TT).optONAJ = 1 AndAlso 定義.Lesson(LL).intNOCount = 0 Then
                    For iHH4 = 1 To 定義.gintHour Step 1
                        If iHH4 <> iHH2 AndAlso 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(0) > 0 AndAlso INM(iDD, iHH4) <> 62 Then
                            If 定義.InTeach2(TT).DDHH(iDD, iHH4).intHOPT(1) < 29 Then
                                If CC = 定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intC AndAlso _
                                    定義.Lesson(定義.JUGYO(定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)).CRLT.intL).intNOCount <> 1 Then
                                    INM(iDD, iHH2) = 39
                                End If
                            Else
                                sJPT = 定義.InTeach(TT).DDHH(iDD, iHH4).intNum(1)
                                For JPT = 1 To 定義.Sentaku(sJPT).intCRLTMAX
                                    If 定義.Sentaku(sJPT).CRLT(JPT).intT = TT Then
                                        If CC = 定義.Sentaku(sJPT).CRLT(JPT).intC AndAlso 定義.Lesson(定義.Sentaku(sJPT).CRLT(JPT).intL).intNOCount <> 1 Then
                                            INM(iDD, iHH2) = 39
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If

            ' As in FCJTHR, a start still holding a listed code is rechecked against the start
            ' period's own lesson and teacher option values, giving 11 or 10 above 89.
            Select Case INM(iDD, iHH2)
                Case 0, 20, 21, 22, 24, 27, 42, 63
                    If 定義.Lesson(LL).iOPT.iNM(iDD, iHH2) > 89 Then
                        INM(iDD, iHH2) = 11
                    ElseIf 定義.Teach(TT).iOPT.iNM(iDD, iHH2) > 89 Then
                        INM(iDD, iHH2) = 10
                    End If
            End Select
        Next iHH2
    End Sub
End Module
