' Decides whether one proposed placement of a lesson pattern, passed as a TENAOSI.tblTEIAN, can
' start at day iD and hour iH, and returns 0 when no rule objects or else a numeric code for the
' rule that fired. It reads the shared per-day, per-hour occupancy tables for teachers, classes
' and rooms (InTeach/InTeach2, InClass/InClass2, InRoom/InRoom2), resolves single placements
' through JUGYO and multi-entry placements through Sentaku, and applies many global option
' switches. It writes none of those tables, and it hands three sub-rules to fChkTObi, fLLDaysRun
' and fLL2NoAfterNoon. Some codes return at once, while others are only stored in Ps. Later checks
' are gated by Select Case on Ps, so a stored code lets some checks keep running and can be
' replaced later. Rnd draws make some outcomes vary between calls with identical inputs.
Partial Module AIgogo


    ''' <summary>
    ''' TenaTEIAN supplies the placement: intNum is the JUGYO index T, intJnum and intKnum are
    ''' compared with each other, and intLEN is the number of consecutive hours L. iD and iH are the
    ''' day and starting hour used to index every DDHH and iNM table. For example, L = 2 and iH = 3
    ''' tests hours 3 and 4 of day iD.
    ''' </summary>
    Function fChkTJ(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef iD As Integer, ByRef iH As Integer) As Integer

        'TenaTEIANの時に、その時間に入れるかどうか？

        Dim T As Integer     'TeianTenaNoのTのPtnCNT
        Dim J As Integer    'TeianTenaNoのJのPtnCNT
        Dim k As Integer    'TeianTenaNoのkのPtnCNT
        Dim L As Integer   'TeianTenaNoのLEN

        Dim c As Integer    'Cのcnt
        Dim r As Integer    'Rのcnt
        Dim p As Integer    '時間数Pカウンター
        Dim sS As Integer    'wSENTAKUの数
        Dim i As Integer
        Dim q As Integer

        Dim chkOMT As Integer
        Dim ITmaxOMT As Integer
        Dim cb As Integer
        Dim CC As Integer
        Dim DC As Integer

        Dim TT As Integer
        Dim JJ As Integer    'TeianTenaNoのJ
        Dim KK As Integer    'TeianTenaNoのK
        Dim LL As Integer    'TeianTenaNoのL

        Dim n As Integer
        Dim S As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim Ptn1 As Integer
        Dim iLes As Integer
        Dim pPrv As Integer

        ' Per call these hold the lesson numbers paired with lesson p in gintOPTKam, filled from
        ' index 1. They are used by the later check that returns 31. Index 0 is never written, and
        ' each array has 101 slots, so the fill loop stops at iCnt = 100.
        Dim OMTRL(100) As Integer
        Dim OMTRL1(100) As Integer
        Dim iCnt As Integer
        Dim Ps As Integer

        ' gfNO is True and serves only as a Case label, so the HOPTsafe test further down reads as
        ' False versus True.
        Dim gfNO As Boolean
        gfNO = True

        Array.Clear(OMTRL, 0, OMTRL.Length)
        Array.Clear(OMTRL1, 0, OMTRL1.Length)


        ' The class c, room r, lesson p and teacher i are all taken from the JUGYO record of T, so
        ' every later lookup concerns the one pattern being placed.
        T = TenaTEIAN.intNum
        J = TenaTEIAN.intJnum
        k = TenaTEIAN.intKnum 'SWAP元
        L = TenaTEIAN.intLEN

        c = JUGYO(T).CRLT.intC
        r = JUGYO(T).CRLT.intR
        p = JUGYO(T).CRLT.intL
        i = JUGYO(T).CRLT.intT


        ' When intJnum and intKnum differ, every check is skipped and the function ends with 98 at
        ' the final Return.
        If J <> k Then
            Ps = 98 '98にしておく
        Else
            ' Each mask rule needs both the global switch and the entity's own optMASK, and
            ' returns 52, 53 or 54 before Ps is reset to 0.
            If gintTeachMASK > 0 Then
                If Teach(i).optMASK > 0 Then Ps = 52 : Return Ps
            End If
            If gintClassMASK > 0 Then
                If Class_Renamed(c).optMASK > 0 Then Ps = 53 : Return Ps
            End If
            If gintLessonMASK > 0 Then
                If Lesson(p).optMASK > 0 Then Ps = 54 : Return Ps
            End If
            Ps = 0

            ' gintMASK.iNM(0,0) acts as the switch for the whole mask grid. The starting cell is
            ' rejected with 51 only when both iD and iH are positive.
            If gintMASK.iNM(0, 0) > 0 Then
                If gintMASK.iNM(iD, iH) > 0 Then
                    If iD > 0 Then
                        If iH > 0 Then Ps = 51 : Return Ps
                    End If
                End If
            End If

            ' When the global flag is on, fChkTObi's result is returned if it is positive. A
            ' result of 0 lets the remaining checks run with Ps still 0.
            If prin.gintOBIFLG > 0 Then
                Ps = fChkTObi(TenaTEIAN, iD, iH)
                If Ps > 0 Then Return Ps
            End If

            If gintABC = 1 Then
                ' pPrv is a local that starts at 0 on every call, so this block runs whenever p is
                ' nonzero.
                If pPrv <> p Then
                    iCnt = 0
                    pPrv = p
                    ITmaxOMT = gintOPTKamMAX
                    For n = 1 To ITmaxOMT
                        ' Only entries whose first column is positive are examined. When p appears
                        ' in column 1, 2 or 3 of an entry, the other positive columns are stored
                        ' as a pair in OMTRL/OMTRL1, with 0 when there is no second partner. For
                        ' example, entry (5, 8, 12) with p = 8 stores OMTRL = 5 and OMTRL1 = 12.
                        If gintOPTKam(1, n) > 0 Then
                            If gintOPTKam(1, n) = p Then
                                If gintOPTKam(2, n) > 0 Then
                                    iCnt = iCnt + 1
                                    OMTRL(iCnt) = gintOPTKam(2, n)
                                    If gintOPTKam(3, n) > 0 Then
                                        OMTRL1(iCnt) = gintOPTKam(3, n)
                                    Else
                                        OMTRL1(iCnt) = 0
                                    End If
                                Else
                                    If gintOPTKam(3, n) > 0 Then
                                        iCnt = iCnt + 1
                                        OMTRL(iCnt) = gintOPTKam(3, n)
                                        OMTRL1(iCnt) = 0
                                    End If
                                End If
                            Else
                                If gintOPTKam(2, n) = p Then
                                    If gintOPTKam(1, n) > 0 Then
                                        iCnt = iCnt + 1
                                        OMTRL(iCnt) = gintOPTKam(1, n)
                                        If gintOPTKam(3, n) > 0 Then
                                            OMTRL1(iCnt) = gintOPTKam(3, n)
                                        Else
                                            OMTRL1(iCnt) = 0
                                        End If
                                    Else
                                        If gintOPTKam(2, n) > 0 Then
                                            iCnt = iCnt + 1
                                            OMTRL(iCnt) = gintOPTKam(2, n)
                                            OMTRL1(iCnt) = 0
                                        End If
                                    End If
                                Else
                                    If gintOPTKam(3, n) = p Then
                                        If gintOPTKam(1, n) > 0 Then
                                            iCnt = iCnt + 1
                                            OMTRL(iCnt) = gintOPTKam(1, n)
                                            If gintOPTKam(2, n) > 0 Then
                                                OMTRL1(iCnt) = gintOPTKam(2, n)
                                            Else
                                                OMTRL1(iCnt) = 0
                                            End If
                                        Else
                                            If gintOPTKam(2, n) > 0 Then
                                                iCnt = iCnt + 1
                                                OMTRL(iCnt) = gintOPTKam(2, n)
                                                OMTRL1(iCnt) = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' This stops the scan before iCnt could go past the upper bound of 100
                            ' on the arrays.
                            If iCnt = 100 Then Exit For
                        End If
                    Next
                End If
            End If


            ' Each pass checks hour cb = iH + q - 1. Any pass can return straight away, while soft
            ' codes stored in Ps change which Select Case blocks run on later passes.
            For q = 1 To L  'TeianTenaNoのLまで
                cb = iH + q - 1

                If gintMASK.iNM(0, 0) = 1 Then
                    ' Unlike the earlier starting-cell test, this test requires the mask value to
                    ' be exactly 1. It leaves the loop instead of returning, so the checks after
                    ' the loop still run and some of them can replace 51.
                    If gintMASK.iNM(iD, cb) = 1 Then Ps = 51 : Exit For
                End If

                ' A block that would run past the last hour of the day is rejected before any
                ' table is indexed with cb.
                If cb > gintHour Then Ps = 99 : Return Ps

                ' Base grid values 0, 17 or 57, or a class option of 0, make the hour unusable.
                ' These same three values are skipped later when the consecutive-hour walk crosses
                ' days.
                If gintKihon.iNM(iD, cb) = 0 Or gintKihon.iNM(iD, cb) = 17 Or gintKihon.iNM(iD, cb) = 57 _
                 Or Class_Renamed(c).iOPT.iNM(iD, cb) = 0 Then Ps = 99 : Return Ps
                If cb > gintHour Then Ps = 99 : Return Ps

                ' Option values above 89 block the hour: a lesson block returns 11 and a teacher
                ' block returns 10.
                If Lesson(p).iOPT.iNM(iD, cb) > 89 Then Ps = 11 : Return Ps '担当不可時間

                ' Lesson or teacher option values above 89 mark the slot as unavailable.
                If Teach(i).iOPT.iNM(iD, cb) > 89 Then
                    Ps = 10 : Return Ps
                End If

                ' These neighbour checks depend only on iH and L, not on cb, so they give the same
                ' result on every pass. They return 38 when the teacher's hour just before the
                ' block or just after it already serves class c. A neighbour is skipped if it lies
                ' across gintHiruyasumi.
                If gintTCLSRen > 0 Then
                    If iH > 1 Then
                        If iH - 1 <> gintHiruyasumi Then
                            ' Codes 10–13 and 20–23 are handled as single placements through
                            ' JUGYO. Codes 30–33 and 40–43 are handled as Sentaku groups, where
                            ' only the group entries taught by teacher i are compared.
                            If InTeach(i).DDHH(iD, iH - 1).intNum(0) > 0 Then
                                Select Case InTeach2(i).DDHH(iD, iH - 1).intHOPT(1)
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        If JUGYO(InTeach(i).DDHH(iD, iH - 1).intNum(1)).CRLT.intC = c Then Ps = 38 : Return Ps
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        S = InTeach(i).DDHH(iD, iH - 1).intNum(1)
                                        For ii = 1 To Sentaku(S).intCRLTMAX
                                            If Sentaku(S).CRLT(ii).intT = i Then
                                                If Sentaku(S).CRLT(ii).intC = c Then Ps = 38 : Return Ps
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    End If
                    ' In this branch J equals k, so iH + L + J - k is simply iH + L, the hour
                    ' right after the block. The guard iH + L - 1 < gintHour keeps that index
                    ' within the day.
                    If iH + L - 1 < gintHour Then  '授業の終わりが時間割数を越えてしまわないか
                        If Not iH + L + J - k = gintHiruyasumi + 1 Then
                            If InTeach(i).DDHH(iD, iH + L + J - k).intNum(0) > 0 Then
                                Select Case InTeach2(i).DDHH(iD, iH + L + J - k).intHOPT(1)
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        If JUGYO(InTeach(i).DDHH(iD, iH + L + J - k).intNum(1)).CRLT.intC = c Then Ps = 38 : Return Ps
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        S = InTeach(i).DDHH(iD, iH + L + J - k).intNum(1)
                                        For ii = 1 To Sentaku(S).intCRLTMAX
                                            If Sentaku(S).CRLT(ii).intT = i Then
                                                If Sentaku(S).CRLT(ii).intC = c Then Ps = 38 : Return Ps
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    End If
                End If

                ' Runs only when lesson p has a non-blank strZoku2. It returns 42 when the class's
                ' neighbouring hour holds a lesson with the same strZoku2.
                If gintNoTndm > 0 Then

                    If Trim(Lesson(p).strZoku2) <> "" Then
                        If iH > 1 Then
                            If iH - 1 <> gintHiruyasumi Then
                                If InClass(c).DDHH(iD, iH - 1).intNum(0) > 0 Then
                                    ' A neighbour that is this same placement, with T found in the
                                    ' teacher's slot and J in its Jnum list, is not compared.
                                    ' Otherwise a block could clash with itself.
                                    If InTeach(i).DDHH(iD, iH - 1).INumFind(CShort(T)) = False OrElse InTeach2(i).DDHH(iD, iH - 1).JnumFind(J) = False Then
                                        Select Case InClass2(c).DDHH(iD, iH - 1).intHOPT(1)
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Lesson(JUGYO(InClass(c).DDHH(iD, iH - 1).intNum(1)).CRLT.intL).strZoku2 = Lesson(p).strZoku2 Then Ps = 42 : Return Ps
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                S = InClass(c).DDHH(iD, iH - 1).intNum(1)
                                                For ii = 1 To Sentaku(S).intCRLTMAX
                                                    If Sentaku(S).CRLT(ii).intC = c Then
                                                        If Lesson(Sentaku(S).CRLT(ii).intL).strZoku2 = Lesson(p).strZoku2 Then Ps = 42 : Return Ps
                                                    End If
                                                Next
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                        If iH + L - 1 < gintHour Then
                            If Not iH + L + J - k = gintHiruyasumi + 1 Then
                                If InClass(c).DDHH(iD, iH + L + J - k).intNum(0) > 0 Then
                                    If InTeach(i).DDHH(iD, iH + L + J - k).INumFind(CShort(T)) = False OrElse InTeach2(i).DDHH(iD, iH + L + J - k).JnumFind(J) = False Then
                                        Select Case InClass2(c).DDHH(iD, iH + L + J - k).intHOPT(1)
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Lesson(JUGYO(InClass(c).DDHH(iD, iH + L + J - k).intNum(1)).CRLT.intL).strZoku2 = Lesson(p).strZoku2 Then Ps = 42 : Return Ps
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                S = InClass(c).DDHH(iD, iH + L + J - k).intNum(1)
                                                For ii = 1 To Sentaku(S).intCRLTMAX
                                                    If Sentaku(S).CRLT(ii).intC = c Then
                                                        If Lesson(Sentaku(S).CRLT(ii).intL).strZoku2 = Lesson(p).strZoku2 Then Ps = 42 : Return Ps
                                                    End If
                                                Next
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                ' Teacher occupancy at cb. If another placement is there, codes 20–23 return 25 at
                ' once, while Sentaku codes only store 27. If T itself is already there with a
                ' code below 29, 63 is returned unless Ps was already 62, which is then kept.
                Select Case Ps
                    Case 0, 20, 22, 27, 62, 63
                        If Not InTeach(i).DDHH(iD, cb).intNum(0) < 1 Then
                            If Not InTeach(i).DDHH(iD, cb).INumFind(CShort(T)) Then
                                Select Case InTeach2(i).DDHH(iD, cb).intHOPT(1)
                                    Case 20, 21, 22, 23
                                        Ps = 25 : Return Ps
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        Ps = 27
                                End Select
                            Else
                                '授業実施ONのものは優先
                                If InTeach2(i).DDHH(iD, cb).intHOPT(1) < 29 Then
                                    If Ps <> 62 Then Ps = 63 : Return Ps
                                End If
                                If InTeach2(i).DDHH(iD, cb).intHOPT(1) < 29 Then Ps = 62
                            End If
                        End If
                End Select
                ' For one-hour blocks only: the teacher's busy days at hour cb are counted across
                ' the week. For example, with gintDay = 5 and the teacher busy at that hour on 4
                ' days, chkOMT = 4 = gintDay - 1, and the call returns 28 with about 90% chance
                ' when gintGOGOflg is 0.
                If L = 1 Then
                    chkOMT = 0
                    Select Case Ps
                        Case 0, 20, 22, 27
                            For KK = 1 To gintDay
                                If Not InTeach(i).DDHH(KK, cb).intNum(0) < 1 Then chkOMT = chkOMT + 1
                            Next
                            ' With one free day left, the threshold is Rnd() > 0.1. With two free
                            ' days left, it is Rnd() > 0.2, so the rejection becomes somewhat less
                            ' likely.
                            If chkOMT = gintDay - 1 Then
                                If Rnd() > 0.1 Then
                                    If gintGOGOflg = 0 Then Ps = 28 : Return Ps
                                End If
                            End If
                            If chkOMT = gintDay - 2 Then
                                If Rnd() > 0.2 Then
                                    If gintGOGOflg = 0 Then Ps = 28 : Return Ps
                                End If
                            End If
                    End Select
                End If


                ' Class occupancy at cb does not check whether the existing entry is T itself.
                ' Codes 20–23 return 25, and Sentaku codes store 27. Code 24 from an earlier pass
                ' keeps this check active.
                Select Case Ps
                    Case 0, 20, 22, 24, 27, 62, 63
                        If Not InClass(c).DDHH(iD, cb).intNum(0) < 1 Then
                            Select Case InClass2(c).DDHH(iD, cb).intHOPT(1)

                                Case 20, 21, 22, 23
                                    Ps = 25 : Return Ps
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    Ps = 27
                            End Select
                        End If
                End Select
                If L = 1 Then
                    ' The branch that is left empty skips the spreading rule when gintDay is 11
                    ' and J is even.
                    If gintDay = 11 AndAlso J Mod 2 = 0 Then '園児チェック:隔週ならＯＫ （偶数）
                    Else
                        chkOMT = 0
                        Select Case Ps
                            Case 0, 20, 22, 27
                                For KK = 1 To gintDay
                                    ' Counts the days on which T itself already sits at hour cb
                                    ' for this teacher. One such day returns 29 with about 80%
                                    ' chance, and two such days return 29 with about 90% chance,
                                    ' in both cases only when gintGOGOflg is 0.
                                    If InTeach(i).DDHH(KK, cb).INumFind(CShort(T)) Then
                                        chkOMT = chkOMT + 1
                                    End If
                                Next
                                If chkOMT = 1 Then
                                    If Rnd() > 0.2 Then
                                        If gintGOGOflg = 0 Then Ps = 29 : Return Ps
                                    End If
                                End If

                                If chkOMT = 2 Then
                                    If Rnd() > 0.1 Then
                                        If gintGOGOflg = 0 Then Ps = 29 : Return Ps
                                    End If
                                End If

                        End Select
                    End If

                End If

                ' The room check passes when the room already holds the class's first placement
                ' with a matching code. Otherwise an occupied room at or above Room(r).intLEN
                ' gives 21.
                Select Case Ps
                    Case 0, 20, 22, 27, 62, 63
                        '部屋が空いているか
                        If InRoom(r).DDHH(iD, cb).INumFind(InClass(c).DDHH(iD, cb).intNum(1)) = True AndAlso InRoom2(r).DDHH(iD, cb).HOPTFind(InClass2(c).DDHH(iD, cb).intHOPT(1)) = True Then
                        Else
                            If Not InRoom(r).DDHH(iD, cb).intNum(0) = 0 Then
                                '上限チェック
                                If Not InRoom(r).DDHH(iD, cb).intNum(0) < Room(r).intLEN Then Ps = 21
                            End If
                        End If

                        ' With gintOSIDASIRoom = 1, a 21 is split by HOPTsafe: False gives 25 and
                        ' True gives 24.
                        If Ps = 21 Then
                            If gintOSIDASIRoom = 1 Then
                                Select Case InRoom2(r).DDHH(iD, cb).HOPTsafe
                                    Case False
                                        Ps = 25
                                    Case gfNO
                                        Ps = 24
                                End Select
                            End If
                        End If

                        ' A room option of 0 gives 21 even when Ps was 24 or 25 just before.
                        ' Because 21 is not listed in the teacher Select Case above, later passes
                        ' skip the teacher occupancy test.
                        If Room(r).iOPT.iNM(iD, cb) = 0 Then Ps = 21
                End Select

            Next

            '2日連続授業
            If JUGYO(T).JYU.numMAX = 2 Then
                ' Only JUGYO records with numMAX = 2 are checked by fLLDaysRun. A result of 37 is
                ' returned, and any other result leaves Ps unchanged.
                Select Case fLLDaysRun(p, c, iD, J)
                    Case 0
                        'チェックのみ戻り値ではOKとする
                    Case 37 '2日連続授業使えない
                        Ps = 37
                        Return Ps
                End Select
            End If

            '2日連続授業の
            If iH > gintHiruyasumi Then
                ' fLL2NoAfterNoon is consulted only for blocks that start after gintHiruyasumi.
                ' Its 40 is returned, and other results are ignored.
                Select Case fLL2NoAfterNoon(p, c, iD, J)
                    Case 0
                        'チェックのみ戻り値ではOKとする
                    Case 40 '2日連続授業の2校時目にアサインさせない
                        Ps = 40
                        Return Ps
                End Select
            End If

            '合同モードの場合 合同の場合選択した授業のクラスが空いているか
            If gintONAJI > 0 Then
                ' Scans every hour of class c on day iD. A single placement of the same lesson p
                ' returns 30 unless it is this same T with this same Jnum.
                Select Case Ps
                    Case 0, 20, 21, 22, 24, 25, 27, 63

                        For q = 1 To gintHour
                            If InClass(c).DDHH(iD, q).intNum(0) > 0 Then

                                For n = 1 To InClass(c).DDHH(iD, q).intNum(0)
                                    ' Codes of 29 and above are read as Sentaku groups. When
                                    ' gintONAJIJS is 0, a group entry for lesson p returns 30 if
                                    ' its jFlg string has the marker character at the 1-based
                                    ' position given by the slot's intJnum.
                                    If InClass2(c).DDHH(iD, q).intHOPT(n) < 29 Then
                                        If JUGYO(InClass(c).DDHH(iD, q).intNum(n)).CRLT.intL = p Then
                                            If InClass(c).DDHH(iD, q).intNum(n) = T Then
                                                If InClass2(c).DDHH(iD, q).intJnum(n) = J Then
                                                    'OK
                                                Else
                                                    Ps = 30 : Return Ps
                                                End If
                                            Else
                                                Ps = 30 : Return Ps
                                            End If
                                        End If
                                    Else
                                        If gintONAJIJS = 0 Then
                                            For ii = 1 To Sentaku(InClass(c).DDHH(iD, q).intNum(n)).intCRLTMAX
                                                If Sentaku(InClass(c).DDHH(iD, q).intNum(n)).CRLT(ii).intL = p Then
                                                    If Mid(CStr(Sentaku(InClass(c).DDHH(iD, q).intNum(n)).CRLT(ii).jFlg), InClass2(c).DDHH(iD, q).intJnum(n), 1) = "○" Then
                                                        Ps = 30 : Return Ps
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        Next
                End Select
            End If

            '同じ科目は同時に行わない
            If gintABC = 1 Then
                Select Case Ps
                    Case 0, 20, 21, 22, 24, 27
                        ' iCnt is 0 when gintOPTKam has no partners for p, and then this scan is
                        ' skipped.
                        If iCnt > 0 Then
                            For q = 1 To gintHour
                                For n = 1 To iCnt
                                    If InClass(c).DDHH(iD, q).intNum(0) > 0 Then
                                        For ii = 1 To InClass(c).DDHH(iD, q).intNum(0)
                                            Ptn1 = InClass(c).DDHH(iD, q).intNum(ii)
                                            Select Case InClass2(c).DDHH(iD, q).intHOPT(ii)
                                                Case 10, 11, 12, 13
                                                    iLes = JUGYO(Ptn1).CRLT.intL
                                                    ' Only codes 10–13 and 30–33 are compared here;
                                                    ' codes 20–23 and 40–43 are ignored. Any lesson on
                                                    ' day iD for class c that matches either partner of
                                                    ' a pair returns 31.
                                                    If iLes = OMTRL(n) Or iLes = OMTRL1(n) Then Ps = 31 : Return Ps
                                                Case 30, 31, 32, 33
                                                    For iii = 1 To Sentaku(Ptn1).intCRLTMAX
                                                        iLes = Sentaku(Ptn1).CRLT(iii).intL
                                                        If iLes = OMTRL(n) Or iLes = OMTRL1(n) Then
                                                            Ps = 31
                                                            Return Ps
                                                        End If
                                                    Next

                                            End Select
                                        Next
                                    End If
                                Next
                            Next
                        End If
                End Select
            End If

            'Teachの最大数
            sS = Teach(i).optMAX
            ' The teacher's own optMAX wins when it is positive. Otherwise the global gintOPTMAX
            ' applies, and 0 from both turns the limit off.
            If Not sS > 0 Then sS = gintOPTMAX

            ' Teachers whose strZoku5 equals this literal are exempt from the daily limit.
            If Not Teach(i).strZoku5 = "非常勤" Then
                If sS > 0 Then
                    TT = 0

                    For q = 1 To gintHour

                        If InTeach(i).DDHH(iD, q).intNum(0) > 0 Then
                            ' Hours inside the proposed block are excluded so they are not counted
                            ' twice. The block's L hours are added in the comparison below.
                            If q < iH Or q > iH + L - 1 Then

                                If InTeach2(i).DDHH(iD, q).intHOPT(1) < 29 Then
                                    JJ = JUGYO(InTeach(i).DDHH(iD, q).intNum(1)).CRLT.intL
                                Else
                                    S = InTeach(i).DDHH(iD, q).intNum(1)
                                    For ii = 1 To Sentaku(S).intCRLTMAX
                                        If Sentaku(S).CRLT(ii).intT = i Then
                                            JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                        End If
                                    Next
                                End If
                                ' Only lessons with intNOCount = 0 count toward the daily load, so
                                ' hours with intNOCount set to any other value are free.
                                If Lesson(JJ).intNOCount = 0 Then
                                    TT = TT + 1
                                End If
                            End If
                        End If
                    Next

                    ' For example, with sS = 4, three counted hours already taken and L = 2, 3 + 2
                    ' > 4 returns 32 when Ps is in the listed set.
                    If TT + L > sS Then
                        Select Case Ps
                            Case 0, 20, 22, 24, 27, 62, 63
                                Ps = 32 : Return Ps '時数偏り
                        End Select
                    End If
                End If
            End If

            '重複チェックここでOK=0にしておく
            If Ps = 0 Then
                ' Runs only when every earlier check left Ps at 0. For each hour it checks the
                ' teacher, then the class, then the room against their intLEN capacity. A later
                ' hour can overwrite the code from an earlier one, and Ps is never reset to 0.
                For q = 1 To L
                    cb = iH + q - 1
                    ' Earlier passes already return 99 for any cb past gintHour, and this jump
                    ' reaches the label that follows the capacity checks.
                    If cb > gintHour Then GoTo Exit_subチェック
                    If Not InTeach(i).DDHH(iD, cb).intNum(0) < Teach(i).intLEN Then
                        '上限チェック
                        Ps = 22
                    Else
                        If Not InClass(c).DDHH(iD, cb).intNum(0) < Class_Renamed(c).intLEN Then
                            '上限チェック
                            Ps = 20
                        Else
                            If Not InRoom(r).DDHH(iD, cb).intNum(0) < Room(r).intLEN Then
                                Ps = 21
                                If Ps = 21 Then
                                    If gintOSIDASIRoom = 1 Then
                                        ' With gintOSIDASIRoom = 1, a full room gives 24 as soon
                                        ' as one of its entries has a code of 10–13 or 30–33. The
                                        ' jump to TB leaves only the inner loop.
                                        For n = 1 To InRoom(r).DDHH(iD, cb).intNum(0)
                                            Select Case InRoom2(r).DDHH(iD, cb).intHOPT(n)
                                                Case 10, 11, 12, 13, 30, 31, 32, 33
                                                    Ps = 24 : GoTo TB
                                            End Select
                                        Next
TB:
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

' The fine-tuning rules below run regardless of Ps and can overwrite it with 33, 39 or 35. Only a
' teacher whose optRENZOK is 0 gets the consecutive-hours rule.
Exit_subチェック:
            '微調整
            If Teach(i).optRENZOK = 0 Then 'ALL0の時
                If gintOPTREN > 0 Then  '先生の連続時間OPT > 0

                    ' Same-day walk. It moves backward from iH and forward from iH + L, and it
                    ' stops at the first free hour, at a lesson whose intNOCount is nonzero, or at
                    ' this same T/J. The start hour counts as L hours.
                    If Not prin.gintOBIFLG > 0 Then
                        TT = 0  '連続数
                        CC = iH  'この最初だけはここ
                        DC = iH + L - 1
                        If iH > 0 Then
                            '連続チェック
                            For q = iH To 1 Step -1 '狭まる
                                If InTeach(i).DDHH(iD, q).intNum(0) > 0 Or q = iH Then
                                    '連続時間数
                                    If InTeach2(i).DDHH(iD, q).intHOPT(1) < 29 Then
                                        JJ = JUGYO(InTeach(i).DDHH(iD, q).intNum(1)).CRLT.intL
                                    Else
                                        S = InTeach(i).DDHH(iD, q).intNum(1)
                                        For ii = 1 To Sentaku(S).intCRLTMAX
                                            If Sentaku(S).CRLT(ii).intT = i Then
                                                JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                            End If
                                        Next
                                    End If
                                    ' For example, with gintOPTREN = 3, L = 1, the teacher busy at
                                    ' iH - 1 and iH - 2, and busy at iH + 1, TT = 1 + 2 + 1 = 4 >
                                    ' 3, so Ps becomes 33.
                                    If Lesson(JJ).intNOCount = 0 AndAlso (InTeach(i).DDHH(iD, q).INumFind(CShort(T)) = False OrElse InTeach2(i).DDHH(iD, q).JnumFind(J) = False) Then
                                        If q = iH Then
                                            TT = TT + L
                                        Else
                                            TT = TT + 1
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For   '抜ける
                                End If
                                CC = q
                                ' When gintOPTRENBRK is 0, the backward walk stops after counting
                                ' the hour gintHiruyasumi.
                                If q <> iH AndAlso q = gintHiruyasumi AndAlso gintOPTRENBRK = 0 Then Exit For
                            Next
                        End If
                        ' The forward walk stops after counting hour gintHiruyasumi + L when
                        ' gintOPTRENBRK is 0.
                        If iH + L <= gintHour Then
                            For q = iH + L To gintHour Step +1 '狭まる
                                If InTeach(i).DDHH(iD, q).intNum(0) > 0 Then

                                    '連続時間数
                                    If InTeach2(i).DDHH(iD, q).intHOPT(1) < 29 Then
                                        JJ = JUGYO(InTeach(i).DDHH(iD, q).intNum(1)).CRLT.intL
                                    Else
                                        S = InTeach(i).DDHH(iD, q).intNum(1)
                                        For ii = 1 To Sentaku(S).intCRLTMAX
                                            If Sentaku(S).CRLT(ii).intT = i Then
                                                JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                            End If
                                        Next
                                    End If
                                    If Lesson(JJ).intNOCount = 0 AndAlso (InTeach(i).DDHH(iD, q).INumFind(CShort(T)) = False OrElse InTeach2(i).DDHH(iD, q).JnumFind(J) = False) Then
                                        TT = TT + 1
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For   '抜ける
                                End If
                                DC = q
                                If q <> iH + L AndAlso q = gintHiruyasumi + L AndAlso gintOPTRENBRK = 0 Then Exit For
                            Next
                        End If
                        If TT > gintOPTREN Then
                            If gintOPTREN > 0 Then
                                Ps = 33 '連続時間数　i−k
                            End If
                        End If
                    Else
                        '全体の連続時間数を求める

                        TT = L  '連続数
                        ' Cross-day walk, used when the global flag is on. It starts with TT = L,
                        ' takes at most gintOPTREN - L + 1 steps outward in each direction, and
                        ' moves from the last hour of a day to hour 1 of the next. After the last
                        ' day it returns to day 1.
                        CC = iH + L - 1 '最初だけはここ
                        DC = iD
                        '最初の古いものから探す
                        For n = 1 To gintOPTREN - L + 1 '狭まる
                            CC = CC + 1
                            If CC > gintHour Then
                                CC = 1 : DC = DC + 1
                                If DC > gintDay Then DC = 1
                            End If
                            ' Base-grid cells with values 0, 17 or 57 are stepped over and not
                            ' counted, so a run continues across them. This loop needs at least
                            ' one other usable cell to end.
                            Do While gintKihon.iNM(DC, CC) = 0 Or gintKihon.iNM(DC, CC) = 17 Or gintKihon.iNM(DC, CC) = 57
                                CC = CC + 1
                                If CC > gintHour Then
                                    CC = 1 : DC = DC + 1
                                    If DC > gintDay Then DC = 1
                                End If
                            Loop
                            If InTeach(i).DDHH(DC, CC).intNum(0) > 0 Or (CC = iH And DC = iD) Then
                                '連続時間数
                                If InTeach2(i).DDHH(DC, CC).intHOPT(1) < 29 Then
                                    JJ = JUGYO(InTeach(i).DDHH(DC, CC).intNum(1)).CRLT.intL
                                Else
                                    S = InTeach(i).DDHH(DC, CC).intNum(1)
                                    For ii = 1 To Sentaku(S).intCRLTMAX
                                        If Sentaku(S).CRLT(ii).intT = i Then
                                            JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                        End If
                                    Next
                                End If
                                If Lesson(JJ).intNOCount = 0 Then
                                    ' With Ps = 62 and TenaLEVEL of 1 or less, the walk stops at
                                    ' an entry whose first intKnum equals k. Any other countable
                                    ' entry adds 1.
                                    If Ps = 62 Then
                                        If TenaLEVEL > 1 Then
                                            TT = TT + 1
                                        Else
                                            If InTeach(i).DDHH(DC, CC).intKnum(1) = k Then  '移させる　フラグ
                                                Exit For
                                            Else
                                                TT = TT + 1
                                            End If
                                        End If

                                    Else
                                        If CC = iH And DC = iD Then '最初の時は入れる
                                            TT = TT + L
                                        Else
                                            If Not Ps = 62 Then
                                                '重複している場合にTT　＋
                                                TT = TT + 1
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For   '抜ける
                            End If
                        Next

                        ' The backward walk restarts from the block's start, so both directions
                        ' add to the same TT.
                        CC = iH
                        DC = iD
                        For n = 1 To gintOPTREN - L + 1 '狭まる
                            CC = CC - 1
                            If CC < 1 Then
                                CC = gintHour : DC = DC - 1
                                If DC < 1 Then DC = gintDay
                            End If
                            Do While gintKihon.iNM(DC, CC) = 0 Or gintKihon.iNM(DC, CC) = 17 Or gintKihon.iNM(DC, CC) = 57
                                CC = CC - 1
                                If CC < 1 Then
                                    CC = gintHour : DC = DC - 1
                                    If DC < 1 Then DC = gintDay
                                End If
                            Loop


                            If InTeach(i).DDHH(DC, CC).intNum(0) > 0 Or (CC = iH And DC = iD) Then

                                '連続時間数
                                If InTeach2(i).DDHH(DC, CC).intHOPT(1) < 29 Then
                                    JJ = JUGYO(InTeach(i).DDHH(DC, CC).intNum(1)).CRLT.intL
                                Else
                                    S = InTeach(i).DDHH(DC, CC).intNum(1)
                                    For ii = 1 To Sentaku(S).intCRLTMAX
                                        If Sentaku(S).CRLT(ii).intT = i Then
                                            JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                        End If
                                    Next
                                End If
                                If Lesson(JJ).intNOCount = 0 Then
                                    If Ps = 62 Then
                                        If TenaLEVEL > 1 Then
                                            TT = TT + 1
                                        Else
                                            If InTeach(i).DDHH(DC, CC).intKnum(1) = k Then  '移させる　フラグ
                                                Exit For
                                            Else
                                                TT = TT + 1
                                            End If
                                        End If

                                    Else
                                        If CC = iH And DC = iD Then '最初の時は入れる
                                            TT = TT + L
                                        Else
                                            If Not Ps = 62 Then
                                                '重複している場合にTT　＋
                                                TT = TT + 1
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    End If

                                Else
                                    Exit For
                                End If
                            Else
                                Exit For   '抜ける
                            End If
                        Next



                        ' The combined run length from both walks is compared with gintOPTREN.
                        ' Going over it sets 33.
                        If TT > gintOPTREN Then
                            If gintOPTREN > 0 Then
                                Ps = 33 '連続時間数　i−k
                            End If
                        End If
                    End If
                End If
            End If


            ' When the teacher's optONAJ is 1 and lesson p has intNOCount = 0, another hour that
            ' day with the same teacher and class c gives 39, unless that other lesson has
            ' intNOCount = 1. This overwrites any earlier stored code.
            If Teach(i).optONAJ = 1 Then
                If Lesson(p).intNOCount = 0 Then
                    For n = 1 To gintHour
                        If Not n = iH Then  '入れたい時間以外で
                            If InTeach(i).DDHH(iD, n).intNum(0) > 0 Then
                                ' With Ps = 62, the test runs only when TenaLEVEL is above 1.
                                If Not Ps = 62 Or TenaLEVEL > 1 Then
                                    If InTeach2(i).DDHH(iD, n).intHOPT(1) < 29 Then
                                        If c = JUGYO(InTeach(i).DDHH(iD, n).intNum(1)).CRLT.intC Then
                                            If Not Lesson(JUGYO(InTeach(i).DDHH(iD, n).intNum(1)).CRLT.intL).intNOCount = 1 Then
                                                Ps = 39 '同クラス2コマＮＧ
                                            End If
                                        End If
                                    Else
                                        S = InTeach(i).DDHH(iD, n).intNum(1)
                                        For ii = 1 To Sentaku(S).intCRLTMAX
                                            If Sentaku(S).CRLT(ii).intT = i Then
                                                If c = Sentaku(S).CRLT(ii).intC Then
                                                    If Not Lesson(Sentaku(S).CRLT(ii).intL).intNOCount = 1 Then
                                                        Ps = 39 '同クラス2コマＮＧ
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            '午前１コマ　以上
            '午前中１コマのチェック
            If (gintOPT1JKN > 0 And Teach(i).opt1JKN = 0) Or Teach(i).optNJKN > 0 Then
                TT = 0
                LL = 0
                For n = 1 To gintHour
                    ' Because And binds tighter than Or, this skips exactly the hours the block
                    ' will fill: iH, iH + 1 when L is 2 or 3, and iH + 2 when L is 3.
                    If n = iH Or n = iH + 1 And L = 2 Or n = iH + 1 And L = 3 Or n = iH + 2 And L = 3 Then
                        GoTo 1132
                    End If
                    ' TT counts the hours the teacher would still have free. An empty hour counts
                    ' when its teacher option is positive and either below 89 or allowed by
                    ' gintOPT1JKI = 1. An occupied hour counts only when its lesson has intNOCount
                    ' = 1.
                    If InTeach(i).DDHH(iD, n).intNum(0) = 0 AndAlso Teach(i).iOPT.iNM(iD, n) > 0 Then
                        If Teach(i).iOPT.iNM(iD, n) < 89 Or gintOPT1JKI = 1 Then
                            TT = TT + 1
                            ' LL counts the same hours, limited to the morning: up to
                            ' gintHiruyasumi, or up to hour 4 when gintHiruyasumi is not positive.
                            If n <= gintHiruyasumi Or (n <= 4 And Not gintHiruyasumi > 0) Then
                                LL = LL + 1
                            End If
                        End If
                    Else
                        If InTeach2(i).DDHH(iD, n).intHOPT(1) < 29 Then
                            JJ = JUGYO(InTeach(i).DDHH(iD, n).intNum(1)).CRLT.intL
                        Else
                            S = InTeach(i).DDHH(iD, n).intNum(1)
                            For ii = 1 To Sentaku(S).intCRLTMAX
                                If Sentaku(S).CRLT(ii).intT = i Then
                                    JJ = Sentaku(S).CRLT(ii).intL : Exit For
                                End If
                            Next
                        End If

                        If Lesson(JJ).intNOCount = 1 Then
                            TT = TT + 1
                            If n <= gintHiruyasumi Or (n <= 4 And Not gintHiruyasumi > 0) Then
                                LL = LL + 1
                            End If
                        End If
                    End If

1132:
                Next
                '午前中の数
                If gintOPT1JKN > 0 And Teach(i).opt1JKN = 0 And Not Teach(i).optNJKN > 0 Then '先生のオプション
                    ' The global minimum applies only when the teacher has no own setting. For
                    ' example, gintOPT1JKN = 2 and TT = 1 give 1 <= 1, so 35 is set when Ps is 0,
                    ' 20, 21, 22, 25, 27 or 33.
                    If TT <= gintOPT1JKN - 1 AndAlso (Ps = 0 Or Ps = 20 Or Ps = 21 Or Ps = 22 _
                        Or Ps = 25 Or Ps = 27 Or Ps = 33) Then
                        Ps = 35
                    End If
                ElseIf Teach(i).optNJKN > 0 Then
                    If TT <= Teach(i).optNJKN - 1 AndAlso (Ps = 0 Or Ps = 20 Or Ps = 21 Or Ps = 22 Or Ps = 25 Or Ps = 27 Or Ps = 33) Then
                        Ps = 35
                    End If
                End If


                ' When no free morning hour would remain, this sets 35 regardless of the current
                ' Ps, but only when the global minimum is on and the teacher has no own opt1JKN.
                If gintOPTGOZEN > 0 Then
                    If LL = 0 Then
                        If gintOPT1JKN > 0 Then
                            If Not Teach(i).opt1JKN > 0 Then
                                Ps = 35
                            End If
                        End If
                    End If
                End If

            End If
        End If
        ' Returns 0 when the placement passed every rule. Otherwise it returns the last code
        ' stored, or 98 when the J and k values of the placement differ.
        Return Ps
    End Function


End Module
