' Scores one proposed placement of a lesson session at a given day and start hour, returning a
' code and setting the flags in Hyouka. TenaTEIAN names the JUGYO entry, its session and its slot.
' CRLT of that entry gives the class, room, lesson and teacher indexes used to look up
' Class_Renamed, Room, Lesson and Teach and the per-slot grids InClass/InClass2, InTeach/InTeach2
' and InRoom, which the body reads without writing. After resetting Hyouka and optionally running
' fWatchObi, it measures the session length, walks the block's hours until the first blocked one,
' and then runs a series of independent rule checks. Each check folds a penalty of 7 or 4 into
' both Hyouka.StatFLG and the returned code through fHyoukaADD. The grids may already hold the
' candidate itself, so several checks skip the entry whose intNum and intJnum match it.
Option Strict Off
Option Explicit On

Partial Module AIgogo
    ''' <summary>
    ''' Both arguments are ByRef. TenaTEIAN is only read in this body, while Hyouka is reset and
    ''' then filled with one flag per rule that fired and the running total in StatFLG.
    ''' </summary>
    Public Function fWatchJ(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        '授業チェック（最終版）
        '自動時間割作成プログラム'96/01/14
        '                       JUGYOU.BASの授業チェック系【原クラス】
        Dim AddL(100), AndL(100) As Integer '相手の科目ＬＮｏ、複数科目のAND指定科目相手はNo
        Dim intNum1, intJnum1, intKnum1, intLEN1 As Integer
        Dim intnewLEN As Integer
        Dim intTCLFLG As Integer
        Dim intLesLN As Integer
        Dim name As Integer
        Dim intSooCML As Integer
        Dim intCRLTNO As Integer
        Dim intCRLTC1 As Integer
        Dim intCRLTR1 As Integer
        Dim intCRLTL1 As Integer
        Dim intCRLTT1 As Integer
        Dim intKamNUMBER As Integer
        Dim intKam As Integer
        Dim intHHH As Integer
        Dim intYYY As Integer
        Dim intTEIDDD As Integer
        Dim intTEIHHH As Integer
        Dim intZenLN As Integer
        Dim intSooNIT As Integer
        Dim intNIT As Integer
        Dim intNIT2 As Integer
        Dim intNum As Integer
        Dim intAndLN As Integer
        Dim intCRLTNO2 As Integer
        Dim intOptTOTAL As Integer
        Dim intLesTLN As Integer
        Dim intSooCRLTNO As Integer
        Dim intSooCTCHML As Integer
        Dim strCRLTNO As Integer
        Dim strCRLTNO2 As Integer

        '講師に空き時間をチェックする！
        '教師をセットするのではありません

        '初期のレッスンセット
        intNum1 = TenaTEIAN.intNum
        ' intJnum1 selects which session of the JUGYO entry is being placed. intJnum1 - intKnum1
        ' is used later as an hour offset when the adjacent teacher and class slots are read, and
        ' is 0 when the two are equal.
        intJnum1 = TenaTEIAN.intJnum
        intKnum1 = TenaTEIAN.intKnum
        intLEN1 = TenaTEIAN.intLEN

        ' These four CRLT values are the indexes used throughout: intC for Class_Renamed, InClass
        ' and InClass2, intR for Room and InRoom, intL for Lesson, and intT for Teach, InTeach and
        ' InTeach2.
        intCRLTC1 = JUGYO(intNum1).CRLT.intC
        intCRLTR1 = JUGYO(intNum1).CRLT.intR
        intCRLTL1 = JUGYO(intNum1).CRLT.intL
        intCRLTT1 = JUGYO(intNum1).CRLT.intT
        ' name is the return code, not a string; 99 means no hour of the block was hard-blocked.
        name = 99
        ' All flags are cleared first so a reused Hyouka keeps nothing from an earlier call;
        ' fWatchObi runs after this reset.
        Hyouka.StatFLG = 0
        Hyouka.i1JIKANFLG = 0
        Hyouka.iABCFLG = 0
        Hyouka.iAKIFLG = 0
        Hyouka.iDMAXFLG = 0
        Hyouka.iOBIFLG = 0
        Hyouka.iOnajiFLG = 0
        Hyouka.iRMAXFLG = 0
        Hyouka.iYOKOFLG = 0
        ' fWatchObi gets the same ByRef arguments. If it leaves iOnajiFLG or iABCFLG set, the
        ' same-lesson and AND scans below are skipped, because they only run while those flags are
        ' 0.
        If gintOBIFLG > 0 Then
            fWatchObi(TenaTEIAN, Hyouka)
        End If

        '同一レッスンの場合の連続時間数を算定
        intnewLEN = 0
        For intKam = 1 To JUGYO(intNum1).JYU.numMAX
            If intJnum1 = JUGYO(intNum1).JYU.intJnum(intKam) Then
                intnewLEN = intnewLEN + 1
            End If
        Next intKam

        ' intZenLN is a local that starts at 0 on every call, so the partner list is rebuilt on
        ' each call whenever gintABC is 1 and the lesson index is not 0.
        If gintABC = 1 AndAlso intZenLN <> intCRLTL1 Then
            '授業の相手の条件をセットする
            intKamNUMBER = 0
            intZenLN = intCRLTL1
            ' Each column of gintOPTKam is a group of up to three lesson numbers in rows 1 to 3,
            ' and columns with row 1 at 0 are skipped. When the current lesson is in a row (row 1
            ' tested first), the first other nonzero row becomes AddL, and if both other rows are
            ' nonzero the last becomes AndL. Example: column (5, 8, 9) with lesson 5 gives AddL 8
            ' and AndL 9; with lesson 9 it gives AddL 5 and AndL 8. Column (5, 8, 0) with lesson 8
            ' gives AddL 5 and AndL 0.
            For intKam = 1 To gintOPTKamMAX
                If gintOPTKam(1, intKam) > 0 Then
                    If gintOPTKam(1, intKam) = intCRLTL1 Then
                        If gintOPTKam(2, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(2, intKam)
                            If gintOPTKam(3, intKam) > 0 Then
                                AndL(intKamNUMBER) = gintOPTKam(3, intKam)
                            Else
                                AndL(intKamNUMBER) = 0
                            End If
                        ElseIf gintOPTKam(3, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(3, intKam)
                            AndL(intKamNUMBER) = 0
                        End If
                    ElseIf gintOPTKam(2, intKam) = intCRLTL1 Then
                        If gintOPTKam(1, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(1, intKam)
                            If gintOPTKam(3, intKam) > 0 Then
                                AndL(intKamNUMBER) = gintOPTKam(3, intKam)
                            Else
                                AndL(intKamNUMBER) = 0
                            End If
                        ElseIf gintOPTKam(2, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(2, intKam)
                            AndL(intKamNUMBER) = 0
                        End If
                    ElseIf gintOPTKam(3, intKam) = intCRLTL1 Then
                        If gintOPTKam(1, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(1, intKam)
                            If gintOPTKam(2, intKam) > 0 Then
                                AndL(intKamNUMBER) = gintOPTKam(2, intKam)
                            Else
                                AndL(intKamNUMBER) = 0
                            End If
                        ElseIf gintOPTKam(2, intKam) > 0 Then
                            intKamNUMBER = intKamNUMBER + 1
                            AddL(intKamNUMBER) = gintOPTKam(2, intKam)
                            AndL(intKamNUMBER) = 0
                        End If
                    End If
                    ' The list is capped at 100 entries to stay inside the bounds of AddL and
                    ' AndL.
                    If intKamNUMBER = 100 Then
                        Exit For
                    End If
                End If
            Next intKam
        End If
        ' intTEIDDD is the day index and intTEIHHH the start hour. Together with intnewLEN they
        ' fix the slots intTEIHHH to intTEIHHH + intnewLEN - 1 on that day.
        intTEIDDD = TenaTEIAN.intDDD
        intTEIHHH = TenaTEIAN.intDHH
        ' Walks the block hour by hour and stops at the first hour that fails; for example, start
        ' 3 and length 2 test hours 3 and 4. An hour past gintHour, a base grid value of 0, 17 or
        ' 57, or a class option of 0 ends the walk silently. A lesson option above 89 sets the
        ' code to 11 and a teacher option above 89 sets it to 10; the lesson test comes first, so
        ' 11 wins when both hold. These plain assignments happen before any fHyoukaADD call, so
        ' later penalties build on 11 or 10 instead of 99.
        For intHHH = 1 To intnewLEN
            intYYY = intTEIHHH + intHHH - 1
            '午後のチェックもあり
            If intYYY > gintHour OrElse intYYY < 0 Then
                Exit For
            End If
            If gintKihon.iNM(intTEIDDD, intYYY) = 0 OrElse _
                    gintKihon.iNM(intTEIDDD, intYYY) = 17 OrElse _
                    gintKihon.iNM(intTEIDDD, intYYY) = 57 OrElse _
                    Class_Renamed(intCRLTC1).iOPT.iNM(intTEIDDD, intYYY) = 0 Then
                Exit For
            End If
            If Lesson(intCRLTL1).iOPT.iNM(intTEIDDD, intYYY) > 89 Then
                name = 11
                Exit For
            End If
            If Teach(intCRLTT1).iOPT.iNM(intTEIDDD, intYYY) > 89 Then
                name = 10
                Exit For
            End If
        Next intHHH

        ' Only lessons with exactly two JYU entries are checked for their day pattern. An
        ' fLLDaysRun result of 37 adds 7; 0 or any other result adds nothing.
        If JUGYO(intNum1).JYU.numMAX = 2 Then
            Select Case fLLDaysRun(intCRLTL1, intCRLTC1, intTEIDDD, intJnum1)
                Case 0
                Case 37
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    name = fHyoukaADD(name, 7)
            End Select
        End If

        ' The afternoon rule applies only when the block starts after hour gintHiruyasumi. An
        ' fLL2NoAfterNoon result of 40 adds 7; other results add nothing.
        If intTEIHHH > gintHiruyasumi Then
            Select Case fLL2NoAfterNoon(intCRLTL1, intCRLTC1, intTEIDDD, intJnum1)
                Case 0
                Case 40
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    name = fHyoukaADD(name, 7)
            End Select
        End If

        ' Lessons with int2PerDay = 1 leave the same-day count to fLLPerDaysJ, where results 30
        ' and 36 add 7 and 0, 23 or other results add nothing. All other lessons get the manual
        ' same-day scan of the class grid in the Else branch.
        If Lesson(intCRLTL1).int2PerDay = 1 Then
            Select Case fLLPerDaysJ(intCRLTL1, intCRLTC1, intTEIDDD, intTEIHHH, intJnum1, 1)
                Case 0
                Case 23
                Case 30, 36
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    name = fHyoukaADD(name, 7)
            End Select
        Else
            ' In the class grid, intNum(0) of a slot is its entry count and the entries sit at 1
            ' to that count, with InClass2 holding the matching intHOPT and intJnum. Every hour of
            ' the day is scanned until iOnajiFLG is set. Entries with intHOPT below 29 index
            ' JUGYO; the others index Sentaku.
            For intHHH = 1 To gintHour
                If InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 AndAlso Hyouka.iOnajiFLG = 0 Then
                    intSooNIT = InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(0)
                    For intNIT = 1 To intSooNIT
                        If InClass2(intCRLTC1).DDHH(intTEIDDD, intHHH).intHOPT(intNIT) < 29 Then
                            If JUGYO(InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(intNIT)).CRLT.intL = intCRLTL1 Then
                                ' Another session of the same lesson counts, but the candidate
                                ' itself, with the same intNum and intJnum, does not. The penalty
                                ' is 7 when gintONAJI is positive, nothing beyond the flag when
                                ' gintOBIFLG is positive, and 4 otherwise.
                                If InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(intNIT) <> intNum1 OrElse InClass2(intCRLTC1).DDHH(intTEIDDD, intHHH).intJnum(intNIT) <> intJnum1 Then
                                    Hyouka.iOnajiFLG = 1
                                    If gintONAJI > 0 Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        name = fHyoukaADD(name, 7)
                                    ElseIf gintOBIFLG > 0 Then
                                    Else
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                        name = fHyoukaADD(name, 4)
                                    End If
                                    ' This Exit For leaves only the entry loop; the hour loop goes
                                    ' on but skips every later hour because the flag is now set.
                                    Exit For
                                End If
                            End If
                        Else
                            ' Selection entries are searched for the same lesson only when
                            ' gintONAJIJS is 0; with any other value they never raise iOnajiFLG
                            ' here.
                            If gintONAJIJS = 0 Then
                                '選択科目内なし
                                With Sentaku(InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(intNIT))
                                    For intNIT2 = 1 To .intCRLTMAX
                                        If .CRLT(intNIT2).intL = intCRLTL1 Then
                                            Hyouka.iOnajiFLG = 1
                                            If gintONAJI > 0 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                name = fHyoukaADD(name, 7)
                                            ElseIf gintOBIFLG > 0 Then
                                            Else
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                name = fHyoukaADD(name, 4)
                                            End If
                                            ' Leaves only the member loop; the remaining entries
                                            ' of the same hour are still examined.
                                            Exit For
                                        End If
                                    Next intNIT2
                                End With
                            End If
                        End If
                    Next intNIT
                End If
            Next intHHH
        End If

        'AND指定の場合
        If intKamNUMBER > 0 Then
            ' Looks at every class slot outside the candidate block for a lesson listed in AddL or
            ' AndL at any partner index. A match sets iABCFLG and adds a penalty, and later hours
            ' are skipped because of the flag test.
            For intHHH = 1 To gintHour
                If Hyouka.iABCFLG = 0 Then
                    For intKam = 1 To intKamNUMBER
                        If InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 Then
                            ' Hours of the candidate block itself are skipped; for example, start
                            ' 3 and length 2 skip hours 3 and 4 and check the rest of the day.
                            If intHHH < intTEIHHH OrElse intHHH > (intTEIHHH + intnewLEN - 1) Then
                                intSooNIT = InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(0)
                                For intNIT = 1 To intSooNIT
                                    intNum = InClass(intCRLTC1).DDHH(intTEIDDD, intHHH).intNum(intNIT)
                                    ' Only these two groups of intHOPT codes are looked at. In the
                                    ' first group intNum holds a JUGYO index; in the second it
                                    ' holds a Sentaku index, and each of its members is compared.
                                    ' Other codes are ignored.
                                    Select Case InClass2(intCRLTC1).DDHH(intTEIDDD, intHHH).intHOPT(intNIT)
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            intAndLN = JUGYO(intNum).CRLT.intL
                                            If intAndLN = AddL(intKam) OrElse intAndLN = AndL(intKam) Then
                                                Hyouka.iABCFLG = 1
                                                If gintABC = 1 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    name = fHyoukaADD(name, 7)
                                                Else
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                    name = fHyoukaADD(name, 4)
                                                End If
                                                ' Leaves the entry loop only; the partner loop
                                                ' continues within the same hour.
                                                Exit For
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            '複数選択との二重戦
                                            '選択戦
                                            With Sentaku(intNum)
                                                For intCRLTNO2 = 1 To .intCRLTMAX
                                                    intAndLN = .CRLT(intCRLTNO2).intL
                                                    If intAndLN = AddL(intKam) OrElse intAndLN = AndL(intKam) Then
                                                        Hyouka.iABCFLG = 1
                                                        If gintABC = 1 Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            name = fHyoukaADD(name, 7)
                                                        Else
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                            name = fHyoukaADD(name, 4)
                                                        End If
                                                        Exit For
                                                    End If
                                                Next intCRLTNO2
                                            End With
                                        Case Else
                                    End Select
                                Next intNIT
                            End If
                        End If
                    Next intKam
                End If
            Next intHHH
        End If
        ' The teacher's own daily limit optMAX is used when positive; otherwise the global
        ' gintOPTMAX applies. The daily total check further down compares against it.
        intOptTOTAL = Teach(intCRLTT1).optMAX
        If intOptTOTAL <= 0 Then
            intOptTOTAL = gintOPTMAX
        End If
        '連続授業、同一組み合わせ禁止の科目チェック
        If gintTCLSRen > 0 Then
            ' Occupancy is tested at hour intTEIHHH - 1, while the entry is read at intTEIHHH - 1
            ' + intJnum1 - intKnum1; when intJnum1 equals intKnum1 both are the previous hour, so
            ' start 3 reads hour 2. Start hour 1 has no predecessor. A previous hour equal to
            ' gintHiruyasumi is not treated as adjacent, as with a break after hour 4 and start 5.
            If intTEIHHH > 1 Then
                If intTEIHHH - 1 <> gintHiruyasumi Then
                    If InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH - 1).intNum(0) > 0 Then
                        Select Case InTeach2(intCRLTT1).DDHH(intTEIDDD, intTEIHHH - 1 + intJnum1 - intKnum1).intHOPT(1)
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                intLesTLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH - 1 + intJnum1 - intKnum1).intNum(1)).CRLT.intC
                                If intLesTLN = intCRLTC1 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    name = fHyoukaADD(name, 7)
                                End If
                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH - 1 + intJnum1 - intKnum1).intNum(1)
                                intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                For intCRLTNO = 1 To intSooCTCHML
                                    If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intC = intCRLTC1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            name = fHyoukaADD(name, 7)
                                            Exit For
                                        End If
                                    End If
                                Next intCRLTNO
                        End Select
                    End If
                End If
            End If
            ' The following slot is checked only when the block ends before gintHour and not right
            ' at the break. For example, start 3, length 2 and gintHiruyasumi 4 give next hour 5 =
            ' 4 + 1, which is skipped. As before, the hour read is shifted by intJnum1 - intKnum1.
            If intTEIHHH + intnewLEN - 1 < gintHour Then
                If intTEIHHH + intnewLEN + intJnum1 - intKnum1 <> gintHiruyasumi + 1 Then
                    If InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(0) > 0 Then
                        Select Case InTeach2(intCRLTT1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intHOPT(1)
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                intLesTLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(1)).CRLT.intC
                                If intLesTLN = intCRLTC1 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    name = fHyoukaADD(name, 7)
                                End If
                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(1)
                                intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                For intCRLTNO = 1 To intSooCTCHML
                                    If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intC = intCRLTC1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            name = fHyoukaADD(name, 7)
                                            Exit For
                                        End If
                                    End If
                                Next intCRLTNO
                        End Select
                    End If
                End If
            End If
        End If
        ' With gintNoTndm positive and a nonblank strZoku2 on the lesson, the class slots just
        ' before and after the block are compared by strZoku2. A neighbour lesson with the same
        ' value, whether direct or inside a selection for this class, adds 7. The same break and
        ' boundary rules as in the teacher check apply.
        If gintNoTndm > 0 Then
            ' Trim is applied only to the blank test; the later comparisons use the strZoku2
            ' values as stored.
            If Trim(Lesson(intCRLTL1).strZoku2) <> "" Then
                If intTEIHHH > 1 Then
                    If intTEIHHH - 1 <> gintHiruyasumi Then
                        If InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH - 1).intNum(0) > 0 Then
                            ' On this side codes 10 to 13, 20 to 23 and 30 to 33, 40 to 43 are
                            ' matched, as after the block. Other codes pass without a penalty.
                            Select Case InClass2(intCRLTC1).DDHH(intTEIDDD, intTEIHHH - 1).intHOPT(1)
                                Case 10 To 13, 20 To 23
                                    intLesTLN = JUGYO(InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH - 1).intNum(1)).CRLT.intL
                                    If Lesson(intLesTLN).strZoku2 = Lesson(intCRLTL1).strZoku2 Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        name = fHyoukaADD(name, 7)
                                    End If
                                Case 30 To 33, 40 To 43
                                    intSooCRLTNO = InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH - 1).intNum(1)
                                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                    For intCRLTNO = 1 To intSooCTCHML
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intC = intCRLTC1 Then
                                            If Lesson(Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL).strZoku2 = Lesson(intCRLTL1).strZoku2 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                name = fHyoukaADD(name, 7)
                                                Exit For
                                            End If
                                        End If
                                    Next intCRLTNO
                            End Select
                        End If
                    End If
                End If
                ' Same boundary test as in the teacher check: the block must end before gintHour
                ' and not right at the break.
                If intTEIHHH + intnewLEN - 1 < gintHour Then
                    If intTEIHHH + intnewLEN + intJnum1 - intKnum1 <> gintHiruyasumi + 1 Then
                        If InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(0) > 0 Then
                            Select Case InClass2(intCRLTC1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intHOPT(1)
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLesTLN = JUGYO(InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(1)).CRLT.intL
                                    If Lesson(intLesTLN).strZoku2 = Lesson(intCRLTL1).strZoku2 Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        name = fHyoukaADD(name, 7)
                                    End If
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    intSooCRLTNO = InClass(intCRLTC1).DDHH(intTEIDDD, intTEIHHH + intnewLEN + intJnum1 - intKnum1).intNum(1)
                                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                    For intCRLTNO = 1 To intSooCTCHML
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intC = intCRLTC1 Then
                                            If Lesson(Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL).strZoku2 = Lesson(intCRLTL1).strZoku2 Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                name = fHyoukaADD(name, 7)
                                                Exit For
                                            End If
                                        End If
                                    Next intCRLTNO
                            End Select
                        End If
                    End If
                End If
            End If
        End If

        ' The daily limit applies to every teacher whose strZoku5 differs from the literal shown,
        ' only when a positive limit exists, and only to lessons with intNOCount 0.
        If Teach(intCRLTT1).strZoku5 <> "非常勤" Then
            If intOptTOTAL > 0 Then
                If Lesson(intCRLTL1).intNOCount = 0 Then
                    intSooCML = 0
                    ' Counts the teacher's busy hours that day whose lesson has intNOCount 0,
                    ' leaving out the candidate's own entry, and then adds the block length.
                    ' Example: limit 4, three other counted hours and a block of 2 give 5 > 4, so
                    ' iDMAXFLG is set and 7 is added.
                    For intHHH = 1 To gintHour
                        If InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 Then
                            ' Only hours strictly inside a block of three or more hours are
                            ' skipped; for blocks of one or two hours every hour passes this test.
                            If intHHH <= intTEIHHH OrElse intHHH >= intTEIHHH + intnewLEN - 1 Then
                                If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 Then
                                    intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intL
                                Else
                                    intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)
                                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                    For intCRLTNO = 1 To intSooCTCHML
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                            intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                                            Exit For
                                        End If
                                    Next intCRLTNO
                                End If
                                If Lesson(intLesLN).intNOCount = 0 Then
                                    ' The candidate's own single entry, identified by intNum and
                                    ' intJnum, is not counted, since its hours come in through
                                    ' intnewLEN.
                                    If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 AndAlso InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1) = intNum1 AndAlso _
                                       InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intJnum(1) = intJnum1 Then
                                    Else
                                        intSooCML = intSooCML + 1
                                    End If
                                End If
                            End If
                        End If
                    Next intHHH
                    If intSooCML + intnewLEN > intOptTOTAL Then
                        Hyouka.iDMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        name = fHyoukaADD(name, 7)
                    End If
                End If
            End If
        End If
        '科目に連続のセットがある場合
        If Teach(intCRLTT1).optRENZOK = 0 Then
            If gintOPTREN > 0 Then
                If gintOBIFLG <= 0 Then
                    intSooCML = 0
                    strCRLTNO = intTEIHHH
                    strCRLTNO2 = intTEIHHH + intnewLEN - 1
                    ' Counts backward from the start hour, which is included, while each slot is
                    ' busy (or is the start hour) and its lesson has intNOCount 0. A free slot or
                    ' a lesson with another intNOCount ends the run, and counting stops once the
                    ' count exceeds gintOPTREN.
                    If intTEIHHH > 0 Then
                        For intHHH = intTEIHHH To 1 Step -1
                            If InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 OrElse intHHH = intTEIHHH Then
                                If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 Then
                                    intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intL
                                Else
                                    intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)
                                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                    For intCRLTNO = 1 To intSooCTCHML
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                            intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                                            Exit For
                                        End If
                                    Next intCRLTNO
                                End If
                                If Lesson(intLesLN).intNOCount = 0 Then
                                    intSooCML = intSooCML + 1
                                    If intSooCML > gintOPTREN Then
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                            ' Stepping back across the break ends the run unless gintOPTRENBRK is
                            ' nonzero, so with it at 0 the morning and afternoon are counted
                            ' separately.
                            If intHHH - 1 = gintHiruyasumi Then
                                If gintOPTRENBRK = 0 Then
                                    Exit For
                                End If
                            End If
                        Next intHHH
                        ' Continues forward from the hour after the start with the same rules and
                        ' the same counter. Example: gintOPTREN 3, busy hours 1, 2 and 4, the
                        ' candidate at 3 and a break after 4. The backward walk counts 3, 2 and 1
                        ' and the forward walk counts 4, for a total of 4 > 3, so iRMAXFLG is set
                        ' and 7 is added.
                        For intHHH = intTEIHHH + 1 To gintHour
                            If intHHH - 1 = gintHiruyasumi Then
                                If gintOPTRENBRK = 0 Then
                                    Exit For
                                End If
                            End If
                            If InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 OrElse intHHH = intTEIHHH Then
                                If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 Then
                                    intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intL
                                Else
                                    intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)
                                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                    For intCRLTNO = 1 To intSooCTCHML
                                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                            intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                                            Exit For
                                        End If
                                    Next intCRLTNO
                                End If
                                If Lesson(intLesLN).intNOCount = 0 Then
                                    intSooCML = intSooCML + 1
                                    If intSooCML > gintOPTREN Then
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next intHHH
                    End If
                    If intSooCML > gintOPTREN AndAlso gintOPTREN > 0 Then
                        Hyouka.iRMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        name = fHyoukaADD(name, 7)
                    End If
                Else
                    ' In wrapping mode the count starts at the block length and walks up to
                    ' gintOPTREN - intnewLEN + 1 slots forward from the block end, then the same
                    ' number backward from the start. The walk rolls from gintHour to hour 1 of
                    ' the next day and from gintDay to day 1. Example: gintOPTREN 4 and a 2-hour
                    ' block allow 3 steps each way; 2 + 2 forward + 1 backward = 5 > 4 sets
                    ' iRMAXFLG and adds 7.
                    intSooCML = intnewLEN
                    strCRLTNO = intTEIHHH + intnewLEN - 1
                    strCRLTNO2 = intTEIDDD
                    For intHHH = 1 To gintOPTREN - intnewLEN + 1
                        strCRLTNO = strCRLTNO + 1
                        If strCRLTNO > gintHour Then
                            strCRLTNO = 1
                            strCRLTNO2 = strCRLTNO2 + 1
                            If strCRLTNO2 > gintDay Then strCRLTNO2 = 1
                        End If
                        ' Slots whose base grid value is 0, 17 or 57 are skipped without ending
                        ' the run. This loop only ends if the base grid holds at least one slot
                        ' with another value.
                        Do While gintKihon.iNM(strCRLTNO2, strCRLTNO) = 0 OrElse gintKihon.iNM(strCRLTNO2, strCRLTNO) = 17 OrElse gintKihon.iNM(strCRLTNO2, strCRLTNO) = 57
                            strCRLTNO = strCRLTNO + 1
                            If strCRLTNO > gintHour Then
                                strCRLTNO = 1
                                strCRLTNO2 = strCRLTNO2 + 1
                                If strCRLTNO2 > gintDay Then strCRLTNO2 = 1
                            End If
                        Loop
                        ' A busy slot, or the candidate slot itself, extends the run when its
                        ' lesson has intNOCount 0; any other slot ends the walk in that direction.
                        If InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(0) > 0 OrElse (strCRLTNO = intTEIHHH AndAlso strCRLTNO2 = intTEIDDD) Then
                            If InTeach2(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intHOPT(1) < 29 Then
                                intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(1)).CRLT.intL
                            Else
                                intSooCRLTNO = InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(1)
                                intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                For intCRLTNO = 1 To intSooCTCHML
                                    If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                        intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                                        Exit For
                                    End If
                                Next intCRLTNO
                            End If
                            If Lesson(intLesLN).intNOCount = 0 Then
                                intSooCML = intSooCML + 1
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next intHHH
                    ' The cursors restart at the block's first slot for the backward walk.
                    strCRLTNO = intTEIHHH
                    strCRLTNO2 = intTEIDDD
                    For intHHH = 1 To gintOPTREN - intnewLEN + 1
                        strCRLTNO = strCRLTNO - 1
                        If strCRLTNO < 1 Then
                            strCRLTNO = gintHour
                            strCRLTNO2 = strCRLTNO2 - 1
                            If strCRLTNO2 < 1 Then strCRLTNO2 = gintDay
                        End If
                        Do While gintKihon.iNM(strCRLTNO2, strCRLTNO) = 0 OrElse gintKihon.iNM(strCRLTNO2, strCRLTNO) = 17 OrElse gintKihon.iNM(strCRLTNO2, strCRLTNO) = 57
                            strCRLTNO = strCRLTNO - 1
                            If strCRLTNO < 1 Then
                                strCRLTNO = gintHour
                                strCRLTNO2 = strCRLTNO2 - 1
                                If strCRLTNO2 < 1 Then strCRLTNO2 = gintDay
                            End If
                        Loop
                        If InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(0) > 0 OrElse (strCRLTNO = intTEIHHH AndAlso strCRLTNO2 = intTEIDDD) Then
                            If InTeach2(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intHOPT(1) < 29 Then
                                intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(1)).CRLT.intL
                            Else
                                intSooCRLTNO = InTeach(intCRLTT1).DDHH(strCRLTNO2, strCRLTNO).intNum(1)
                                intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                For intCRLTNO = 1 To intSooCTCHML
                                    If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                        intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                                        Exit For
                                    End If
                                Next intCRLTNO
                            End If
                            If Lesson(intLesLN).intNOCount = 0 Then
                                intSooCML = intSooCML + 1
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Next intHHH
                    If intSooCML > gintOPTREN AndAlso gintOPTREN > 0 Then
                        Hyouka.iRMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        name = fHyoukaADD(name, 7)
                    End If
                End If
            End If
        End If
        '講師の授業時間数
        intSooCML = 0
        intTCLFLG = 0
        For intHHH = 1 To gintHour
            If intCRLTT1 = 2 AndAlso intTEIDDD = 4 Then
                intHHH = intHHH
            End If
            If InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(0) = 0 AndAlso Teach(intCRLTT1).iOPT.iNM(intTEIDDD, intHHH) > 0 Then
                If Teach(intCRLTT1).iOPT.iNM(intTEIDDD, intHHH) < 89 OrElse gintOPT1JKI = 1 Then
                    intSooCML = intSooCML + 1
                    ' Morning means up to gintHiruyasumi, or hours 1 to 4 when gintHiruyasumi is 0
                    ' or less.
                    If intHHH <= gintHiruyasumi OrElse (intHHH <= 4 AndAlso gintHiruyasumi <= 0) Then
                        intTCLFLG = intTCLFLG + 1
                    End If
                End If
            Else
                If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 Then
                    intLesLN = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intL
                Else
                    intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)
                    intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                    For intCRLTNO = 1 To intSooCTCHML
                        If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                            intLesLN = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL
                            Exit For
                        End If
                    Next intCRLTNO
                End If
                If Lesson(intLesLN).intNOCount = 1 Then
                    intSooCML = intSooCML + 1
                    If intHHH <= gintHiruyasumi OrElse (intHHH <= 4 AndAlso gintHiruyasumi <= 0) Then
                        intTCLFLG = intTCLFLG + 1
                    End If
                End If
            End If
        Next intHHH
        ' Fewer usable hours than gintOPT1JKN set i1JIKANFLG, for example gintOPT1JKN 2 with one
        ' usable hour. The 7 is added only when the teacher has neither opt1JKN nor a positive
        ' optNJKN of their own.
        If intSooCML <= gintOPT1JKN - 1 Then
            Hyouka.i1JIKANFLG = 1
            If gintOPT1JKN > 0 AndAlso Teach(intCRLTT1).opt1JKN = 0 AndAlso Teach(intCRLTT1).optNJKN <= 0 Then
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                name = fHyoukaADD(name, 7)
            End If
        End If
        ' The teacher's own minimum optNJKN works the same way. With optNJKN at 0 or below, the
        ' test would need a negative count, so it never fires.
        If intSooCML <= Teach(intCRLTT1).optNJKN - 1 Then
            Hyouka.i1JIKANFLG = 1
            If Teach(intCRLTT1).optNJKN > 0 Then
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                name = fHyoukaADD(name, 7)
            End If
        End If
        ' With gintOPTGOZEN positive, a teacher left with no usable morning hour gets 7, but only
        ' when gintOPT1JKN is positive and the teacher's opt1JKN is 0 or less.
        If gintOPTGOZEN > 0 Then
            If gintOPT1JKN > 0 AndAlso Teach(intCRLTT1).opt1JKN <= 0 Then
                If intTCLFLG = 0 Then
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    name = fHyoukaADD(name, 7)
                End If
            End If
        End If
        ' A two-entry lesson whose intDnum values differ by exactly 1, such as 2 and 3, sets
        ' iAKIFLG and adds 4.
        If JUGYO(intNum1).JYU.numMAX = 2 Then
            If Math.Abs(JUGYO(intNum1).JYU.intDnum(1) - JUGYO(intNum1).JYU.intDnum(2)) = 1 Then
                Hyouka.iAKIFLG = 1
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                name = fHyoukaADD(name, 4)
            End If
        End If
        ' Counts entries of the lesson whose intHnum equals the start hour; more than one, and
        ' more than half of numMAX, sets iYOKOFLG and adds 4. Example: numMAX 3 with two at the
        ' start hour gives 4 > 3 and fires, while numMAX 4 with two gives 4 > 4 and does not.
        intSooCML = 0
        For intKam = 1 To JUGYO(intNum1).JYU.numMAX
            If JUGYO(intNum1).JYU.intHnum(intKam) = intTEIHHH Then
                intSooCML = intSooCML + 1
            End If
        Next intKam
        If intSooCML > 1 AndAlso intSooCML * 2 > JUGYO(intNum1).JYU.numMAX Then
            Hyouka.iYOKOFLG = 1
            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
            name = fHyoukaADD(name, 4)
        End If
        ' For teachers with optONAJ 1 and lessons with intNOCount 0, each other busy hour of that
        ' day that holds a different entry for the same class, whose lesson's intNOCount is not 1,
        ' adds 7 per hour found.
        If Teach(intCRLTT1).optONAJ = 1 Then
            If Lesson(intCRLTL1).intNOCount = 0 Then
                For intHHH = 1 To gintHour
                    If intHHH <> intTEIHHH AndAlso InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(0) > 0 Then
                        ' An hour counts as the same entry as the one stored at the start hour
                        ' when intNum, intJnum and the intHOPT tens group agree. CShort rounds, so
                        ' codes 10 to 13 give 1 and 20 to 23 give 2. This reads the teacher grid
                        ' at the candidate's own start hour.
                        If InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1) = InTeach(intCRLTT1).DDHH(intTEIDDD, intTEIHHH).intNum(1) AndAlso _
                           InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intJnum(1) = InTeach2(intCRLTT1).DDHH(intTEIDDD, intTEIHHH).intJnum(1) AndAlso _
                           CShort(InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) / 10) = CShort(InTeach2(intCRLTT1).DDHH(intTEIDDD, intTEIHHH).intHOPT(1) / 10) Then
                        Else
                            If InTeach2(intCRLTT1).DDHH(intTEIDDD, intHHH).intHOPT(1) < 29 Then
                                If intCRLTC1 = JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intC _
                                   AndAlso Lesson(JUGYO(InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)).CRLT.intL).intNOCount <> 1 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    name = fHyoukaADD(name, 7)
                                End If
                            Else
                                intSooCRLTNO = InTeach(intCRLTT1).DDHH(intTEIDDD, intHHH).intNum(1)
                                intSooCTCHML = Sentaku(intSooCRLTNO).intCRLTMAX
                                ' For a selection, only members taught by this teacher are
                                ' compared, and the first qualifying one ends the search.
                                For intCRLTNO = 1 To intSooCTCHML
                                    If Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intT = intCRLTT1 Then
                                        If intCRLTC1 = Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intC _
                                           AndAlso Lesson(Sentaku(intSooCRLTNO).CRLT(intCRLTNO).intL).intNOCount <> 1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            name = fHyoukaADD(name, 7)
                                            Exit For
                                        End If
                                    End If
                                Next intCRLTNO
                            End If
                        End If
                    End If
                Next intHHH
            End If
        End If
        'ここではLESSON・CLASSの戦はチェックしない　タ点チェックで
        If Room(intCRLTR1).intLEN < InRoom(intCRLTR1).DDHH(intTEIDDD, intTEIHHH).intNum(0) Then
            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
            name = fHyoukaADD(name, 7)
        End If

        ' The code reflects the hard-block result of the hour walk, combined with every penalty
        ' added after it.
        Return name
    End Function

End Module
