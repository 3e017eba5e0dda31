Partial Module komaCHK

    '-----------------------------------------------------------------------------------------
    '　　授業配置する時にその授業にある曜と時がNGな設定ではないかのチェック
    '-----------------------------------------------------------------------------------------
    Function fschkCRLT(ByRef JuCRLT As tblCRLT, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)

        ' Scores placing the lesson in JuCRLT at day iD over periods iH to iH + jLen - 1. Returns
        ' 30 when the span leaves the day, when a class, room or teacher cell is coded 0, or when
        ' a class or room cell is coded 90, 91 or 99. Returns 40 when a class or room cell already
        ' holds intLEN entries, or when the teacher cell is coded 20 to 23 or 40 to 43. Returns 20
        ' when the subject is coded 90, 91 or 99 at the first period, and 10 when the teacher cell
        ' is coded 90, 91 or 99. Otherwise the result is a base value plus 0 to 4 for the
        ' teacher's run.
        Dim jC As Integer
        ' chk is the grid period for the current step jC. It runs from iH to iH + jLen - 1 and is
        ' the second index into every iOPT.iNM grid read in the loop.
        Dim chk As Integer
        ' As a plain local Integer, iHight starts at 0 on each call. If no grid code matches a
        ' Case that sets it, the base stays 0 and the result is the run bonus alone.
        Dim iHight As Integer

        ' 30 is the default, so every early Exit Function without its own assignment returns 30.
        fschkCRLT = 30

        ' Example: gintHour = 6, iH = 5 and jLen = 3 end at period 7 and are rejected.
        If iH + jLen - 1 > gintHour Or jLen <= 0 Or iH <= 0 Then
            ' A zero or negative jLen or iH is also rejected here, before any grid is indexed with
            ' it. All three cases return the default 30.
            Exit Function
        End If

        ' At each period the checks run in a fixed order: class, room, subject (first period
        ' only), then teacher. The first blocking code ends the function, so this order decides
        ' which code comes back when several would block. Example: a class cell coded 0 and a
        ' teacher cell coded 90 at the same period return 30, not 10.
        For jC = 1 To jLen

            ' Example: iH = 3 and jC = 2 check period 4.
            chk = iH + jC - 1

            'クラスのチェック
            Select Case Class_Renamed(JuCRLT.intC).iOPT.iNM(iD, chk)
                ' A class cell coded 0 rejects the span with the default 30.
                Case 0
                    Exit Function
                ' iHight is overwritten period by period and grid by grid, so the base comes from
                ' whichever grid set it last. That is 55 for a class or room code 20 to 23 or 40
                ' to 43, and 5 for 10 to 13 or 30 to 33. A teacher cell coded 10 to 13 or 30 to 33
                ' resets it to 5. Codes named in no case leave it unchanged, starting from 0.
                Case 20, 21, 22, 23, 40, 41, 42, 43
                    iHight = 55
                    ' intNum(0) holds the number of entries in the cell; a cell that already holds
                    ' intLEN entries cannot take another one.
                    If Not (InClass(JuCRLT.intC).DDHH(iD, chk).intNum(0) < Class_Renamed(JuCRLT.intC).intLEN) Then
                        ' Example: with intLEN 1 and one entry already in the class cell, 40 is
                        ' returned at once, even if later periods of the span would be free.
                        fschkCRLT = 40
                        Exit Function
                    End If
                ' These codes need no capacity test here and only set the base to 5.
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    iHight = 5
                ' These codes return 30 for a class or room. The same codes return 20 in the
                ' subject grid and 10 in the teacher grid.
                Case 90, 91, 99
                    Exit Function
            End Select

            '教室のチェック
            Select Case Room(JuCRLT.intR).iOPT.iNM(iD, chk)
                ' The room grid is read at the same day and period right after the class grid,
                ' with the same codes. A room code can therefore replace the base that the class
                ' code set a moment earlier.
                Case 0
                    Exit Function
                Case 20, 21, 22, 23, 40, 41, 42, 43
                    iHight = 55
                    ' Room capacity is the count in InRoom against Room.intLEN. A full room cell
                    ' returns 40 before the subject and teacher are looked at.
                    If Not (InRoom(JuCRLT.intR).DDHH(iD, chk).intNum(0) < Room(JuCRLT.intR).intLEN) Then
                        fschkCRLT = 40
                        Exit Function
                    End If
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    iHight = 5
                ' A room cell coded 90, 91 or 99 returns the default 30, the same as the class
                ' grid.
                Case 90, 91, 99
                    Exit Function
            End Select

            ' The subject is checked only at the first period of the span.
            If jC = 1 Then '教科のチェック
                ' In the subject grid only 90, 91 and 99 matter. A 0 or any other code there lets
                ' the span pass.
                Select Case Lesson(JuCRLT.intL).iOPT.iNM(iD, chk)
                    Case 90, 91, 99
                        fschkCRLT = 20
                        Exit Function
                End Select
            End If

            '先生のチェック
            Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, chk)
                ' A teacher cell coded 0 returns the default 30.
                Case 0
                    Exit Function
                ' Unlike a class or room cell, a teacher cell with these codes is rejected
                ' outright with 40. No count is compared against a limit.
                Case 20, 21, 22, 23, 40, 41, 42, 43
                    fschkCRLT = 40
                    Exit Function
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    ' This resets the base to 5 even when the class or room grid set 55 for the
                    ' same period.
                    iHight = 5
                ' A returned 10 can only come from here, because the computed scores at the end
                ' fall in 0 to 4, 5 to 9 or 55 to 59.
                Case 90, 91, 99
                    fschkCRLT = 10
                    Exit Function
            End Select

        Next jC


        ' From here the score looks at the teacher's day. icnt starts at the span length and grows
        ' by one for each neighbouring cell coded 10 to 13, 20 to 23, 30 to 33 or 40 to 43.
        Dim icnt, iL, iU As Integer

        ' icnt counts the teacher's run: the span's own periods plus the counted neighbours.
        ' Example: jLen 2 with one counted period above and one below gives 4.
        icnt = jLen         '授業の長さ

        ' iL and iU mark how far the scans reach. They start at the span's own first and last
        ' period and only move outward.
        iL = iH             '授業対象時限から上を調べてみよう
        iU = iH + jLen - 1  '授業対象時限から下を調べてみよう

        ' With iH = 1 there is no earlier period, so the upward scan is skipped and iL stays 1.
        If iH > 1 Then      '上に空きがあれば
            ' The upward scan starts at iH - 1 and stops at a cell coded 0, 1, 90, 91 or 99.
            ' Cells with any other code neither count nor stop it, but they still move iL.
            For jC = iH - 1 To 1 Step -1
                ' Reads the teacher's code for the same day at period jC, moving toward period 1.
                Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, jC)        '空きの上はどうかな?
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        ' Codes 20 to 23 and 40 to 43 count toward the run here, the same as 10 to
                        ' 13 and 30 to 33 on the next Case.
                        icnt = icnt + 1
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        icnt = icnt + 1
                    Case 0, 1, 90, 91, 99
                        ' A stop code ends the upward scan before iL moves, so iL keeps the last
                        ' period passed. Example: iH = 4, period 3 counted and period 2 coded 0
                        ' leave iL at 3.
                        GoTo im0
                End Select
                ' Any code outside the stop list moves iL, even a code that is not counted, such
                ' as 2.
                iL = jC
            Next jC
        End If
' Reached by the GoTo, or by finishing or skipping the upward scan.
im0:
        ' Runs when at least one period follows the span. Example: gintHour = 6, iH = 4 and
        ' jLen = 2 examine period 6 alone.
        If iH + jLen <= gintHour Then       '下に空きがあれば
            ' Scans from the period right after the span to the last period of the day.
            For jC = iH + jLen To gintHour
                ' Same day, same teacher and the same code groups as the upward scan.
                Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, jC)        '空きの下はどうかな?
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        icnt = icnt + 1
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        icnt = icnt + 1
                    Case 0, 1, 90, 91, 99
                        ' A stop code ends the downward scan before iU moves.
                        GoTo im1
                End Select
                ' iU ends on the last period passed before a stop code, or on gintHour when none
                ' is met.
                iU = jC
            Next jC
        End If
' Reached by the GoTo, or when the downward scan finishes or is skipped.
im1:

        '教科の四時限ルールは適用されているか？
        If icnt >= 4 Then
            ' Example with base 5: a run of 4 or more adds 3, giving 8, and one more, giving 9,
            ' when the run starts at period 1 and reaches gintHiruyasumi. A run of 3 adds 2. A
            ' shorter run adds 1 only when it is longer than jLen.
            iHight = iHight + 3
            ' Example: iL = 1, iU = 5 and gintHiruyasumi = 4 add the extra 1. With iL = 2 they
            ' would not.
            If iL = 1 And gintHiruyasumi <= iU Then
                iHight = iHight + 1
            End If
        Else
            ' Example: jLen 1 with two counted neighbours gives icnt 3 and adds 2.
            If icnt = 3 Then
                iHight = iHight + 2
            Else
                ' Example: jLen 2 with no counted neighbour leaves icnt at 2 and adds nothing.
                ' jLen 1 with one counted neighbour gives icnt 2 and adds 1.
                If icnt <> jLen Then iHight = iHight + 1
            End If
        End If

        ' The computed scores are 0 to 4, 5 to 9 or 55 to 59, so they never equal the codes 10,
        ' 20, 30 or 40 returned above. Example: base 55 and icnt 3 return 57.
        fschkCRLT = iHight

    End Function

    '-----------------------------------------------------------------------------------------
    '　　選択授業に含まれるクラスに授業配置する時にその授業にある曜と時がNGな設定ではないかのチェック
    '-----------------------------------------------------------------------------------------
    Function fschkCRLT2(SNo As Integer, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)
        ' Checks elective SNo at day iD from period iH. For every member, only the periods whose
        ' jFlg character at jnum + kC - 1 is ○ are checked. Return codes match fschkCRLT, but no
        ' run bonus is added.
        Dim iR As Integer, jC As Integer, kC As Integer, jCC As Integer, jCR As Integer, jCT As Integer
        ' jR is the grid period for a flagged slot. It differs from kC only by the offset iH - 1.
        Dim jR As Integer
        Dim chk As Integer
        Dim iHight As Integer
        ' ck holds one character of the member's jFlg, read at the slot position being checked.
        Dim ck As String

        ' The default here is 0, not the 30 used in fschkCRLT, so every rejection below sets its
        ' own code.
        fschkCRLT2 = 0

        ' SNo 0 returns 0 at once.
        If SNo = 0 Then
            fschkCRLT2 = 0
            Exit Function
        End If

        ' chk holds the member count here, not a period, and bounds the member loop.
        chk = Sentaku(SNo).intCRLTMAX

        ' Same bounds test as fschkCRLT. Example: gintHour 6, iH 6 and jLen 2 end at period 7 and
        ' return 30.
        If iH + jLen - 1 > gintHour Or jLen <= 0 Or iH <= 0 Then
            fschkCRLT2 = 30
            Exit Function
        End If

        ' Members are checked in order, and the first blocking code of any member ends the
        ' function. One blocked member therefore blocks the whole elective.
        For jC = 1 To chk
            ' Each member has its own class, room, subject and teacher. Members can therefore hit
            ' different grids at the same day and period.
            jCC = Sentaku(SNo).CRLT(jC).intC
            jCR = Sentaku(SNo).CRLT(jC).intR
            ' iR holds the member's subject index, taken from intL, and is used only in the
            ' subject check.
            iR = Sentaku(SNo).CRLT(jC).intL
            jCT = Sentaku(SNo).CRLT(jC).intT

            ' kC runs over the slots of the span for this member.
            For kC = 1 To jLen
                ' jFlg is read at the slot position jnum + kC - 1, while the grid period is iH +
                ' kC - 1.
                ck = Mid(Sentaku(SNo).CRLT(jC).jFlg, jnum + kC - 1, 1)
                ' Mid returns an empty string past the end of jFlg. Slot positions beyond its
                ' length therefore count as not flagged and are skipped.
                If ck = "○" Then
                    ' Example: iH = 2 and kC = 3 test period 4.
                    jR = iH + kC - 1

                    'クラスのチェック
                    Select Case Class_Renamed(jCC).iOPT.iNM(iD, jR)
                        ' A 0 in the member's class cell rejects the placement with 30.
                        Case 0
                            fschkCRLT2 = 30
                            Exit Function
                        Case 20, 21, 22, 23, 40, 41, 42, 43
                            iHight = 55
                            ' The member's class cell is full when its count has reached intLEN,
                            ' and then 40 is returned.
                            If Not (InClass(jCC).DDHH(iD, jR).intNum(0) < Class_Renamed(jCC).intLEN) Then
                                fschkCRLT2 = 40
                                Exit Function
                            End If
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            iHight = 5
                        ' These codes in the class grid return 30, as in fschkCRLT.
                        Case 90, 91, 99
                            fschkCRLT2 = 30
                            Exit Function
                    End Select

                    '教室のチェック
                    Select Case Room(jCR).iOPT.iNM(iD, jR)
                        Case 0
                            fschkCRLT2 = 30
                            Exit Function
                        Case 20, 21, 22, 23, 40, 41, 42, 43
                            iHight = 55
                            ' Room capacity is tested against Room.intLEN for the member's room.
                            If Not (InRoom(jCR).DDHH(iD, jR).intNum(0) < Room(jCR).intLEN) Then
                                fschkCRLT2 = 40
                                Exit Function
                            End If
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            iHight = 5
                        Case 90, 91, 99
                            fschkCRLT2 = 30
                            Exit Function
                    End Select

                    ' This test sits inside the ○ branch, so the subject is checked only when the
                    ' first slot is flagged. A member unflagged at kC = 1 never has its subject
                    ' checked.
                    If kC = 1 Then '教科のチェック
                        ' Only 90, 91 and 99 in the subject grid reject the placement, with 20.
                        Select Case Lesson(iR).iOPT.iNM(iD, jR)
                            Case 90, 91, 99
                                fschkCRLT2 = 20
                                Exit Function
                        End Select
                    End If

                    '先生のチェック
                    Select Case Teach(jCT).iOPT.iNM(iD, jR)
                        Case 0
                            fschkCRLT2 = 30
                            Exit Function
                        ' A teacher cell with these codes returns 40 without any count being
                        ' compared.
                        Case 20, 21, 22, 23, 40, 41, 42, 43
                            fschkCRLT2 = 40
                            Exit Function
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            iHight = 5
                        ' 10 is returned only from here.
                        Case 90, 91, 99
                            fschkCRLT2 = 10
                            Exit Function
                    End Select
                End If

            Next kC

        Next jC

        ' When no member is flagged ○ in the span, iHight keeps its initial 0 and 0 is returned.
        fschkCRLT2 = iHight

    End Function

    '-----------------------------------------------------------------------------------------
    '　　授業を配置する時に曜と時が空いている設定なら、空き通常と「どの群の場合はいくつの群にしないとされてます」設定の授業をセットしていく。
    '-----------------------------------------------------------------------------------------
    Sub sSetKakutei(ItteF As Integer, JyUGYO As Integer, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)
        ' Places regular lesson JyUGYO at day iD, periods iH to iH + jLen - 1, for slots jnum
        ' onward. ItteF 1 counts one undo step and takes a snapshot of the lesson; any ItteF above
        ' 0 also takes snapshots of its class, room, subject and teacher.
        Dim iCC As Integer, iRR As Integer, iLL As Integer, iTT As Integer
        ' cWK has two uses below: first the slot number, then a cell's entry count and the
        ' position to write.
        Dim cWK As Integer, [iN] As Integer
        Dim wC As Integer
        ' The lesson's record goes to sUpDispReg first, whatever ItteF is.
        ItteModosi.sUpDispReg(JUGYO(JyUGYO).CRLT)

        ' The four indexes are read once and used for every snapshot, eviction and grid write
        ' below.
        iCC = JUGYO(JyUGYO).CRLT.intC
        iRR = JUGYO(JyUGYO).CRLT.intR
        iLL = JUGYO(JyUGYO).CRLT.intL
        iTT = JUGYO(JyUGYO).CRLT.intT

        Dim jC As Integer
        Dim kC As Integer

        ' TesuCNT and ItteCount grow only when ItteF is 1; the nested removals below pass 2 and do
        ' not count.
        If ItteF = 1 Then
            ' The counters rise before anything is changed.
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            ' With ItteF 2 the lesson snapshot still happens, through the sOutKakutei(2, ...) call
            ' further down.
            ItteModosi.sItteJ(JyUGYO)
        End If
        If ItteF > 0 Then
            ' Index 0 stands for no class, room, subject or teacher, so no snapshot is taken for
            ' it.
            If iCC > 0 Then ItteModosi.sItteC(iCC)
            If iRR > 0 Then ItteModosi.sItteR(iRR)
            If iLL > 0 Then ItteModosi.sItteL(iLL)
            If iTT > 0 Then ItteModosi.sItteT(iTT)
        End If
        ' sjamaOUT resets the placement of each lesson in the class, room and teacher cells coded
        ' 10 to 13 or 30 to 33. Their grid entries stay.
        For wC = iH To iH - 1 + jLen
            ' Called once for each period of the span, before the lesson's old placement is
            ' removed.
            Call sjamaOUT(iCC, iRR, iLL, iTT, iD, wC)
        Next wC

        ' Must run before intDnum and intHnum are rewritten below, because sOutKakutei reads them
        ' to find the old cells. ItteF 2 takes a snapshot without counting another step.
        Call sOutKakutei(2, JyUGYO, jnum, jLen, iD, iH)     '旧配置の教科科目を解除

        ' First pass: at each period, write this lesson's codes and position, then evict one
        ' blocking entry from each of the class, room and teacher cells.
        For jC = 1 To jLen
            ' kC is the grid period and cWK the slot. Example: jnum 4, iH 2 and jLen 2 put slots 4
            ' and 5 at periods 2 and 3.
            kC = iH + jC - 1
            cWK = jnum + jC - 1

            ' Placed regular codes: 20 for a single period, 21 first, 22 middle, 23 last. Example:
            ' jLen = 3 gives 21, 22, 23.
            If jLen = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(cWK) = 20                '1時限だけの教科
            Else
                If jC = 1 Then
                    JUGYO(JyUGYO).JYU.intHOPT(cWK) = 21
                Else
                    ' The last slot is tested before the middle case, so jLen 2 gives 21 and 23
                    ' with no 22.
                    If jC = jLen Then
                        JUGYO(JyUGYO).JYU.intHOPT(cWK) = 23
                    Else
                        JUGYO(JyUGYO).JYU.intHOPT(cWK) = 22
                    End If
                End If
            End If

            ' intDnum and intHnum record where each slot sits; every removal reads them back.
            JUGYO(JyUGYO).JYU.intDnum(cWK) = iD
            JUGYO(JyUGYO).JYU.intHnum(cWK) = kC
            ' The lesson's own option grid carries the same code at the placed cell.
            JUGYO(JyUGYO).iOPT.iNM(iD, kC) = JUGYO(JyUGYO).JYU.intHOPT(cWK)

            '邪魔もののチェック           '授業マスなら
            cWK = InClass(iCC).DDHH(iD, kC).intNum(0)
            ' Eviction happens only in a full cell, one holding intLEN entries or more. The scan
            ' covers every entry, and entries coded 20 to 29 or 40 to 49 are kept.
            If cWK >= Class_Renamed(iCC).intLEN Then
                ' Entries are visited in stored order, so the lowest-positioned entry coded 10 to
                ' 19 or 30 to 39 is the one removed.
                For [iN] = 1 To cWK
                    ' The code is read from InClass2 at the same position as the number in
                    ' InClass; the two arrays are kept in step.
                    Select Case InClass2(iCC).DDHH(iD, kC).intHOPT([iN])
                        Case 10 To 19
                            ' Jle 0 makes sOutKakutei remove every slot of the evicted lesson that
                            ' shares this entry's block start. It works on the cells named by that
                            ' lesson's own stored days and periods; iD and kC do not choose them.
                            Call sOutKakutei(2, InClass(iCC).DDHH(iD, kC).intNum([iN]), InClass2(iCC).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)         '確定されたid=2の邪魔物を排除　jnum=0で一時限のみの邪魔物消し
                            ' Exit For after one removal, because the removal can shift the
                            ' entries this loop is indexing. At most one entry per cell is
                            ' evicted.
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            ' An entry coded 30 to 39 goes through sOutKakutei2 with Jle 0. That
                            ' removes its whole block from every flagged member's grids and takes
                            ' a snapshot without counting a step.
                            Call sOutKakutei2(2, InClass(iCC).DDHH(iD, kC).intNum([iN]), InClass2(iCC).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)   '2020/5/30追加
                            Exit For
                        Case 40 To 49
                    End Select
                Next [iN]
            End If

            '邪魔もののチェック           　　　'教室マスなら
            cWK = InRoom(iRR).DDHH(iD, kC).intNum(0)
            ' Room cells get the same capacity test, against Room.intLEN.
            If cWK >= Room(iRR).intLEN Then
                For [iN] = 1 To cWK
                    Select Case InRoom2(iRR).DDHH(iD, kC).intHOPT([iN])
                        Case 10 To 19
                            ' A room entry is evicted with the same calls as a class entry.
                            Call sOutKakutei(2, InRoom(iRR).DDHH(iD, kC).intNum([iN]), InRoom2(iRR).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            Call sOutKakutei2(2, InRoom(iRR).DDHH(iD, kC).intNum([iN]), InRoom2(iRR).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)   '2020/5/30追加
                            Exit For
                        Case 40 To 49
                    End Select
                Next [iN]
            End If

            '邪魔もののチェック           　　　'先生マスなら
            cWK = InTeach(iTT).DDHH(iD, kC).intNum(0)
            ' A teacher cell gets no capacity test, so any entry present can be evicted.
            If cWK >= 1 Then
                For [iN] = 1 To cWK
                    Select Case InTeach2(iTT).DDHH(iD, kC).intHOPT([iN])
                        Case 10 To 19
                            ' Teacher evictions use the same two calls as class and room, with the
                            ' teacher's own stored numbers.
                            Call sOutKakutei(2, InTeach(iTT).DDHH(iD, kC).intNum([iN]), InTeach2(iTT).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            Call sOutKakutei2(2, InTeach(iTT).DDHH(iD, kC).intNum([iN]), InTeach2(iTT).DDHH(iD, kC).intJnum([iN]), 0, iD, kC)   '2020/5/30追加
                            Exit For
                        Case 40 To 49
                    End Select
                Next [iN]
            End If
        Next jC

        '邪魔ものを確定配置　最後にまとめて確定しないと、配置している選択授業が解除されてします。。。

        For jC = 1 To jLen
            ' Second pass, run only after every eviction in the span: write this lesson into the
            ' class, room, subject and teacher grids.
            kC = iH + jC - 1
            cWK = jnum + jC - 1


            ' The codes and positions are written again after all evictions, just before the grids
            ' are updated.
            If jLen = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(cWK) = 20                '1時限だけの教科
            Else
                If jC = 1 Then
                    JUGYO(JyUGYO).JYU.intHOPT(cWK) = 21
                Else
                    If jC = jLen Then
                        JUGYO(JyUGYO).JYU.intHOPT(cWK) = 23
                    Else
                        JUGYO(JyUGYO).JYU.intHOPT(cWK) = 22
                    End If
                End If
            End If

            JUGYO(JyUGYO).JYU.intDnum(cWK) = iD
            JUGYO(JyUGYO).JYU.intHnum(cWK) = kC
            JUGYO(JyUGYO).iOPT.iNM(iD, kC) = JUGYO(JyUGYO).JYU.intHOPT(cWK)

            '授業マスなら
            cWK = InClass(iCC).DDHH(iD, kC).intNum(0)
            ' Each cell holds up to 10 entries in intNum(1 to 10), with the count in intNum(0).
            ' When 10 are held, cWK is capped and slot 10 is overwritten without raising the
            ' count. Example: a count of 10 gives cWK 11, capped to 10.
            cWK = cWK + 1
            If cWK > 10 Then
                cWK = 10
            Else
                InClass(iCC).DDHH(iD, kC).intNum(0) = InClass(iCC).DDHH(iD, kC).intNum(0) + 1
            End If
            ' The lesson number goes to the position just past the old count, so entries stay
            ' packed from 1.
            InClass(iCC).DDHH(iD, kC).intNum(cWK) = JyUGYO
            ' Every period stores intKnum(jnum), the value of the first slot, and intJnum = jnum,
            ' the block start that removal matches on.
            InClass(iCC).DDHH(iD, kC).intKnum(cWK) = JUGYO(JyUGYO).JYU.intKnum(jnum)
            InClass2(iCC).DDHH(iD, kC).intJnum(cWK) = jnum
            ' The code kept here tells regular entries (below 29) from elective entries (above
            ' 29), which share the same index space in intNum.
            InClass2(iCC).DDHH(iD, kC).intHOPT(cWK) = JUGYO(JyUGYO).iOPT.iNM(iD, kC)

            '教室マスなら
            cWK = InRoom(iRR).DDHH(iD, kC).intNum(0)
            ' The room cell gets the same append, with its own count and the same cap of 10.
            cWK = cWK + 1
            If cWK > 10 Then
                cWK = 10
            Else
                InRoom(iRR).DDHH(iD, kC).intNum(0) = InRoom(iRR).DDHH(iD, kC).intNum(0) + 1
            End If
            ' The room entry stores the same lesson number, intKnum and block start as the class
            ' entry.
            InRoom(iRR).DDHH(iD, kC).intNum(cWK) = JyUGYO
            InRoom(iRR).DDHH(iD, kC).intKnum(cWK) = JUGYO(JyUGYO).JYU.intKnum(jnum)
            InRoom2(iRR).DDHH(iD, kC).intJnum(cWK) = jnum
            InRoom2(iRR).DDHH(iD, kC).intHOPT(cWK) = JUGYO(JyUGYO).iOPT.iNM(iD, kC)

            '科目マスなら
            cWK = InLesson(iLL).DDHH(iD, kC).intNum(0)
            ' The subject grid has no eviction step in the first pass, but it receives the same
            ' append here.
            cWK = cWK + 1
            If cWK > 10 Then
                cWK = 10
            Else
                InLesson(iLL).DDHH(iD, kC).intNum(0) = InLesson(iLL).DDHH(iD, kC).intNum(0) + 1
            End If
            InLesson(iLL).DDHH(iD, kC).intNum(cWK) = JyUGYO
            InLesson(iLL).DDHH(iD, kC).intKnum(cWK) = JUGYO(JyUGYO).JYU.intKnum(jnum)
            InLesson2(iLL).DDHH(iD, kC).intJnum(cWK) = jnum
            InLesson2(iLL).DDHH(iD, kC).intHOPT(cWK) = JUGYO(JyUGYO).iOPT.iNM(iD, kC)

            '先生マスなら
            cWK = InTeach(iTT).DDHH(iD, kC).intNum(0)
            ' The teacher cell is appended last, with the same cap of 10.
            cWK = cWK + 1
            If cWK > 10 Then
                cWK = 10
            Else
                InTeach(iTT).DDHH(iD, kC).intNum(0) = InTeach(iTT).DDHH(iD, kC).intNum(0) + 1
            End If
            InTeach(iTT).DDHH(iD, kC).intNum(cWK) = JyUGYO
            InTeach(iTT).DDHH(iD, kC).intKnum(cWK) = JUGYO(JyUGYO).JYU.intKnum(jnum)
            InTeach2(iTT).DDHH(iD, kC).intJnum(cWK) = jnum
            InTeach2(iTT).DDHH(iD, kC).intHOPT(cWK) = JUGYO(JyUGYO).iOPT.iNM(iD, kC)
        Next jC

    End Sub

    '-----------------------------------------------------------------------------------------
    '　　選択授業を配置する時に曜と時が空いている設定なら、空き通常と「どの群の場合はいくつの群にしないとされてます」設定の選択授業に含まれ授業をセットしていく。
    '-----------------------------------------------------------------------------------------
    Sub sSetKakutei2(ItteF As Integer, SNo As Integer, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)

        ' Places elective SNo at day iD from period iH, for jLen slots starting at jnum. A member
        ' is placed at a slot only when its jFlg has ○ there.
        Dim wC As Integer
        ' wD is the grid period and wJ the slot number; wC2 counts along the span.
        Dim wC2 As Integer, wD As Integer, wJ As Integer
        Dim [iN] As Integer
        Dim wCC As Integer
        Dim wRR As Integer
        Dim wLL As Integer
        Dim wTT As Integer
        Dim cWK As Integer
        ' smxwk holds the member count and is read again before each pass.
        Dim smxwk As Integer
        ' TesuCNT and ItteCount grow only when ItteF is 1.
        If ItteF = 1 Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            ' ItteF 1 also takes a snapshot of the elective before any member snapshots.
            ItteModosi.sItteS(SNo)
        End If

        smxwk = Sentaku(SNo).intCRLTMAX
        For wC = 1 To smxwk
            ' Snapshots are taken only for members flagged ○ at the first slot jnum.
            If Mid(Sentaku(SNo).CRLT(wC).jFlg, jnum, 1) = "○" Then
                ' A member unflagged at jnum gets no sUpDispReg call and no snapshots, even if it
                ' is flagged at later slots of the span.
                ItteModosi.sUpDispReg(Sentaku(SNo).CRLT(wC))
                wCC = Sentaku(SNo).CRLT(wC).intC
                wRR = Sentaku(SNo).CRLT(wC).intR
                wLL = Sentaku(SNo).CRLT(wC).intL
                wTT = Sentaku(SNo).CRLT(wC).intT
                ' Member snapshots need ItteF to be exactly 1, while sSetKakutei takes them for
                ' any ItteF above 0.
                If ItteF = 1 Then
                    If wCC > 0 Then ItteModosi.sItteC(wCC)
                    If wRR > 0 Then ItteModosi.sItteR(wRR)
                    If wLL > 0 Then ItteModosi.sItteL(wLL)
                    If wTT > 0 Then ItteModosi.sItteT(wTT)
                End If
            End If
        Next wC
        '邪魔物のチェック
        Call sOutKakutei2(0, SNo, jnum, jLen, iD, iH)     ';配置されている選択授業にかかる科目及び先生を配置解除する時は１個目の科目を配置解除しないと選択の塊が解除されないよう

        ' Second pass: codes, positions and evictions for every member over the span.
        smxwk = Sentaku(SNo).intCRLTMAX
        For wC = 1 To smxwk
            wCC = Sentaku(SNo).CRLT(wC).intC
            wRR = Sentaku(SNo).CRLT(wC).intR
            wLL = Sentaku(SNo).CRLT(wC).intL
            wTT = Sentaku(SNo).CRLT(wC).intT

            ' wD and wJ move together. Example: iH 3, jnum 5 and wC2 2 give period 4 and slot 6.
            For wC2 = 1 To jLen
                wD = iH + wC2 - 1
                wJ = jnum + wC2 - 1
                ' Only flagged slots are marked and checked, so a member unflagged at wJ is not
                ' placed there.
                If Mid(Sentaku(SNo).CRLT(wC).jFlg, wJ, 1) = "○" Then
                    ' Placed elective codes: 40 for a single period, 41 first, 42 middle, 43 last.
                    If jLen = 1 Then
                        ' JYU.intHOPT belongs to the elective, not to the member, so every flagged
                        ' member writes the same value to slot wJ.
                        Sentaku(SNo).JYU.intHOPT(wJ) = 40          '1時限だけの選択
                    Else
                        If wC2 = 1 Then
                            Sentaku(SNo).JYU.intHOPT(wJ) = 41
                        Else
                            If wC2 = jLen Then
                                Sentaku(SNo).JYU.intHOPT(wJ) = 43
                            Else
                                Sentaku(SNo).JYU.intHOPT(wJ) = 42
                            End If
                        End If
                    End If
                    ' These record where each slot sits; removal reads them back.
                    Sentaku(SNo).JYU.intDnum(wJ) = iD
                    Sentaku(SNo).JYU.intHnum(wJ) = wD
                    ' The elective's own cell option takes the placed code at this day and period.
                    Sentaku(SNo).iOPT.iNM(iD, wD) = Sentaku(SNo).JYU.intHOPT(wJ)

                    '邪魔もののチェック           '授業マスなら
                    cWK = InClass(wCC).DDHH(iD, wD).intNum(0)
                    ' As in sSetKakutei, the scan covers every entry up to cWK, but the teacher
                    ' cell is tested against Teach.intLEN.
                    If cWK >= Class_Renamed(wCC).intLEN Then
                        ' The member's class cell gets the same capacity test and single eviction
                        ' as in sSetKakutei.
                        For [iN] = 1 To cWK
                            Select Case InClass2(wCC).DDHH(iD, wD).intHOPT([iN])
                                Case 10 To 19
                                    ' Jle 0 lets sOutKakutei remove the evicted lesson's whole
                                    ' block from its own stored cells.
                                    Call sOutKakutei(2, InClass(wCC).DDHH(iD, wD).intNum([iN]), InClass2(wCC).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    ' Elective entries, including entries of other electives,
                                    ' leave through sOutKakutei2 with ItteF 2. That takes a
                                    ' snapshot but counts no step.
                                    Call sOutKakutei2(2, InClass(wCC).DDHH(iD, wD).intNum([iN]), InClass2(wCC).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next [iN]
                    End If

                    '邪魔もののチェック           　　　'教室マスなら
                    cWK = InRoom(wRR).DDHH(iD, wD).intNum(0)
                    ' The member's room cell is tested against Room.intLEN.
                    If cWK >= Room(wRR).intLEN Then
                        For [iN] = 1 To cWK
                            Select Case InRoom2(wRR).DDHH(iD, wD).intHOPT([iN])
                                Case 10 To 19
                                    Call sOutKakutei(2, InRoom(wRR).DDHH(iD, wD).intNum([iN]), InRoom2(wRR).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    Call sOutKakutei2(2, InRoom(wRR).DDHH(iD, wD).intNum([iN]), InRoom2(wRR).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next [iN]
                    End If

                    '邪魔もののチェック           　　　'先生マスなら
                    cWK = InTeach(wTT).DDHH(iD, wD).intNum(0)
                    If cWK >= Teach(wTT).intLEN Then
                        For [iN] = 1 To cWK
                            Select Case InTeach2(wTT).DDHH(iD, wD).intHOPT([iN])
                                Case 10 To 19
                                    ' Teacher evictions follow the same two calls.
                                    Call sOutKakutei(2, InTeach(wTT).DDHH(iD, wD).intNum([iN]), InTeach2(wTT).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    Call sOutKakutei2(2, InTeach(wTT).DDHH(iD, wD).intNum([iN]), InTeach2(wTT).DDHH(iD, wD).intJnum([iN]), 0, iD, wD)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next [iN]
                    End If

                End If
            Next wC2
        Next wC

        ' Grid entries are written only after every member's evictions are done, the same order as
        ' in sSetKakutei.
        smxwk = Sentaku(SNo).intCRLTMAX
        ' Third pass: grid writes, reached only after every member's evictions.
        For wC = 1 To smxwk
            wCC = Sentaku(SNo).CRLT(wC).intC
            wRR = Sentaku(SNo).CRLT(wC).intR
            wLL = Sentaku(SNo).CRLT(wC).intL
            wTT = Sentaku(SNo).CRLT(wC).intT
            ' The slot-to-period mapping is the same as in the second pass.
            For wC2 = 1 To jLen
                wD = iH + wC2 - 1
                wJ = jnum + wC2 - 1
                ' The flag test repeats the second pass, so the same member and slot pairs are
                ' written.
                If Mid(Sentaku(SNo).CRLT(wC).jFlg, wJ, 1) = "○" Then
                    If jLen = 1 Then
                        Sentaku(SNo).JYU.intHOPT(wJ) = 40          '1時限だけの選択
                    Else
                        If wC2 = 1 Then
                            Sentaku(SNo).JYU.intHOPT(wJ) = 41
                        Else
                            If wC2 = jLen Then
                                Sentaku(SNo).JYU.intHOPT(wJ) = 43
                            Else
                                Sentaku(SNo).JYU.intHOPT(wJ) = 42
                            End If
                        End If
                    End If
                    Sentaku(SNo).JYU.intDnum(wJ) = iD
                    Sentaku(SNo).JYU.intHnum(wJ) = wD
                    Sentaku(SNo).iOPT.iNM(iD, wD) = Sentaku(SNo).JYU.intHOPT(wJ)

                    '授業マスなら
                    cWK = InClass(wCC).DDHH(iD, wD).intNum(0)
                    ' Each flagged member appends to its own class cell, capped at 10 entries as
                    ' in sSetKakutei.
                    cWK = cWK + 1
                    If cWK > 10 Then
                        cWK = 10
                    Else
                        InClass(wCC).DDHH(iD, wD).intNum(0) = InClass(wCC).DDHH(iD, wD).intNum(0) + 1
                    End If
                    ' The elective number SNo is the entry number, so a regular lesson with the
                    ' same number can share the cell. The stored code tells the two apart.
                    InClass(wCC).DDHH(iD, wD).intNum(cWK) = SNo
                    ' intKnum is read per slot wJ here, while sSetKakutei stores intKnum(jnum) at
                    ' every period.
                    InClass(wCC).DDHH(iD, wD).intKnum(cWK) = Sentaku(SNo).JYU.intKnum(wJ)
                    ' Every period stores jnum, the block start, so sOutKakutei2 can find all of
                    ' them with the one jnum.
                    InClass2(wCC).DDHH(iD, wD).intJnum(cWK) = jnum
                    InClass2(wCC).DDHH(iD, wD).intHOPT(cWK) = Sentaku(SNo).iOPT.iNM(iD, wD)

                    '教室マスなら
                    cWK = InRoom(wRR).DDHH(iD, wD).intNum(0)
                    ' The room append follows the same count and cap rule.
                    cWK = cWK + 1
                    If cWK > 10 Then
                        cWK = 10
                    Else
                        InRoom(wRR).DDHH(iD, wD).intNum(0) = InRoom(wRR).DDHH(iD, wD).intNum(0) + 1
                    End If
                    ' The room entry holds the same number, intKnum and block start as the class
                    ' entry.
                    InRoom(wRR).DDHH(iD, wD).intNum(cWK) = SNo
                    InRoom(wRR).DDHH(iD, wD).intKnum(cWK) = Sentaku(SNo).JYU.intKnum(wJ)
                    InRoom2(wRR).DDHH(iD, wD).intJnum(cWK) = jnum
                    InRoom2(wRR).DDHH(iD, wD).intHOPT(cWK) = Sentaku(SNo).iOPT.iNM(iD, wD)

                    '科目マスなら
                    cWK = InLesson(wLL).DDHH(iD, wD).intNum(0)
                    ' The member's subject cell is appended even though it had no eviction step.
                    cWK = cWK + 1
                    If cWK > 10 Then
                        cWK = 10
                    Else
                        InLesson(wLL).DDHH(iD, wD).intNum(0) = InLesson(wLL).DDHH(iD, wD).intNum(0) + 1
                    End If
                    InLesson(wLL).DDHH(iD, wD).intNum(cWK) = SNo
                    InLesson(wLL).DDHH(iD, wD).intKnum(cWK) = Sentaku(SNo).JYU.intKnum(wJ)
                    InLesson2(wLL).DDHH(iD, wD).intJnum(cWK) = jnum
                    InLesson2(wLL).DDHH(iD, wD).intHOPT(cWK) = Sentaku(SNo).iOPT.iNM(iD, wD)

                    '先生マスなら
                    cWK = InTeach(wTT).DDHH(iD, wD).intNum(0)
                    ' The teacher append is last, as in sSetKakutei.
                    cWK = cWK + 1
                    If cWK > 10 Then
                        cWK = 10
                    Else
                        InTeach(wTT).DDHH(iD, wD).intNum(0) = InTeach(wTT).DDHH(iD, wD).intNum(0) + 1
                    End If
                    ' All members of the elective store SNo, so one teacher cell can hold several
                    ' entries of the same elective only if members share that teacher.
                    InTeach(wTT).DDHH(iD, wD).intNum(cWK) = SNo
                    InTeach(wTT).DDHH(iD, wD).intKnum(cWK) = Sentaku(SNo).JYU.intKnum(wJ)
                    InTeach2(wTT).DDHH(iD, wD).intJnum(cWK) = jnum
                    InTeach2(wTT).DDHH(iD, wD).intHOPT(cWK) = Sentaku(SNo).iOPT.iNM(iD, wD)

                End If
            Next wC2
        Next wC
    End Sub
    '-----------------------------------------------------------------------------------------
    '　　JyuGyo()の内容を配置解除する。
    '　　通常授業の場合
    '-----------------------------------------------------------------------------------------
    Sub sOutKakutei(ItteF As Integer, JyUGYO As Integer, jnum As Integer, Jle As Integer, iD As Integer, iH As Integer)
        ' Removes jC slots of regular lesson JyUGYO starting at slot jnum, using the day and
        ' period stored in intDnum and intHnum; iD and iH do not choose the cells. ItteF 1 counts
        ' one undo step, and any ItteF above 0 takes a snapshot of the lesson.
        Dim iCC As Integer, iRR As Integer, iLL As Integer, iTT As Integer
        ' cWK is the cell count and [iN] the shift index while an entry is removed.
        Dim cWK As Integer, [iN] As Integer
        Dim wC As Integer, wC2 As Integer, wD As Integer, wH As Integer, wJ As Integer, jC As Integer, kC As Integer

        ' The lesson's class, room, subject and teacher index the four grids cleaned below.
        iCC = JUGYO(JyUGYO).CRLT.intC
        iRR = JUGYO(JyUGYO).CRLT.intR
        iLL = JUGYO(JyUGYO).CRLT.intL
        iTT = JUGYO(JyUGYO).CRLT.intT
        ' jC is the number of slots to remove; with Jle 0 it is derived below.
        jC = Jle

        ' Only ItteF 1 counts a step. The calls from sSetKakutei and sSetKakutei2 pass 2, so their
        ' removals add no step.
        If ItteF = 1 Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
        End If
        ' Any ItteF above 0 takes the snapshot before the slots change; ItteF 0 takes none.
        If ItteF > 0 Then ItteModosi.sItteJ(JyUGYO)

        ' Jle = 0 derives the length as the number of slots sharing intJnum(jnum). Example:
        ' intJnum 1, 1, 1, 4 and jnum = 1 give jC = 3.
        If jC = 0 Then
            'GAKKO_NO_JIKANWA_チェックして足す
            Dim GAKKO_NO_JIKANWA, wRepeat As Integer
            ' The block start stored at slot jnum is the value every slot of the block shares.
            GAKKO_NO_JIKANWA = JUGYO(JyUGYO).JYU.intJnum(jnum)
            wRepeat = JUGYO(JyUGYO).JYU.numMAX
            ' All slots 1 to numMAX are compared, not only those after jnum.
            For kC = 1 To wRepeat
                If GAKKO_NO_JIKANWA = JUGYO(JyUGYO).JYU.intJnum(kC) Then jC = jC + 1
            Next kC
        End If

        ' Slots are taken in order from jnum, so the block is treated as the jC slots starting
        ' there. Example: jnum 4 and jC 3 cover slots 4, 5 and 6.
        For wC = 1 To jC
            wC2 = iH + wC - 1       'where loop
            wJ = jnum + wC - 1      'day in loop
            ' The day and period are read here, before they are zeroed a few steps below, because
            ' the option reset and the grid cleanup need them.
            wD = JUGYO(JyUGYO).JYU.intDnum(wJ)      '確定のバックアップから確定が行われた曜と時を選ぶ
            wH = JUGYO(JyUGYO).JYU.intHnum(wJ)

            ' Unplaced regular codes: 10 for a single period, 11 first, 12 middle, 13 last.
            If jC = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(wJ) = 10        '1時限だけの教科
            Else
                If wC = 1 Then
                    JUGYO(JyUGYO).JYU.intHOPT(wJ) = 11
                Else
                    If wC = jC Then
                        JUGYO(JyUGYO).JYU.intHOPT(wJ) = 13
                    Else
                        JUGYO(JyUGYO).JYU.intHOPT(wJ) = 12
                    End If
                End If
            End If

            ' 0 in both marks the slot as not placed; the code here tests intDnum > 0 And intHnum
            ' > 0 for this.
            JUGYO(JyUGYO).JYU.intDnum(wJ) = 0   'NO_DAY_IN
            JUGYO(JyUGYO).JYU.intHnum(wJ) = 0   'NO_TIME_IN

            ' The lesson's own cell option goes back to the base value in gintKihon.
            JUGYO(JyUGYO).iOPT.iNM(wD, wH) = gintKihon.iNM(wD, wH)

            ' An empty class cell is skipped.
            If InClass(iCC).DDHH(wD, wH).intNum(0) > 0 Then
                ' cWK fixes the loop end at the count before removal.
                cWK = InClass(iCC).DDHH(wD, wH).intNum(0)
                ' Only the first matching entry is removed, because of the Exit For below.
                For wC2 = 1 To cWK
                    ' An entry matches only when index, block start and a regular code (below 29)
                    ' all agree, so an elective with the same index in this cell is left alone.
                    If InClass(iCC).DDHH(wD, wH).intNum(wC2) = JyUGYO And InClass2(iCC).DDHH(wD, wH).intJnum(wC2) = jnum And InClass2(iCC).DDHH(wD, wH).intHOPT(wC2) < 29 Then
                        ' Removing the last entry just clears it. Otherwise later entries move
                        ' down one place and the freed tail is cleared, so entries stay packed
                        ' from 1 to the count.
                        If wC2 = InClass(iCC).DDHH(wD, wH).intNum(0) Then
                            ' Example: with count 3 and a match at position 3, position 3 is
                            ' cleared and the count drops to 2.
                            InClass(iCC).DDHH(wD, wH).intNum(wC2) = 0
                            InClass(iCC).DDHH(wD, wH).intKnum(wC2) = 0
                            InClass2(iCC).DDHH(wD, wH).intJnum(wC2) = 0
                            InClass2(iCC).DDHH(wD, wH).intHOPT(wC2) = 0
                            InClass(iCC).DDHH(wD, wH).intNum(0) = InClass(iCC).DDHH(wD, wH).intNum(0) - 1
                        Else
                            ' Example: with count 3 and a match at position 1, positions 2 and 3
                            ' move to 1 and 2, then position 3 is cleared.
                            For [iN] = wC2 To InClass(iCC).DDHH(wD, wH).intNum(0) - 1
                                InClass(iCC).DDHH(wD, wH).intNum([iN]) = InClass(iCC).DDHH(wD, wH).intNum([iN] + 1)
                                InClass(iCC).DDHH(wD, wH).intKnum([iN]) = InClass(iCC).DDHH(wD, wH).intKnum([iN] + 1)
                                InClass2(iCC).DDHH(wD, wH).intJnum([iN]) = InClass2(iCC).DDHH(wD, wH).intJnum([iN] + 1)
                                InClass2(iCC).DDHH(wD, wH).intHOPT([iN]) = InClass2(iCC).DDHH(wD, wH).intHOPT([iN] + 1)
                            Next [iN]
                            ' wC2 now points at the freed last position. The loop is left right
                            ' after, so changing it does not affect the scan.
                            wC2 = InClass(iCC).DDHH(wD, wH).intNum(0)
                            InClass(iCC).DDHH(wD, wH).intNum(wC2) = 0
                            InClass(iCC).DDHH(wD, wH).intKnum(wC2) = 0
                            InClass2(iCC).DDHH(wD, wH).intJnum(wC2) = 0
                            ' The freed class slot takes the class's own cell option as its code,
                            ' while the room, subject and teacher tails get 0.
                            InClass2(iCC).DDHH(wD, wH).intHOPT(wC2) = Class_Renamed(iCC).iOPT.iNM(wD, wH)
                            InClass(iCC).DDHH(wD, wH).intNum(0) = InClass(iCC).DDHH(wD, wH).intNum(0) - 1
                        End If
                        ' At most one entry per cell is removed for each slot.
                        Exit For
                    End If
                Next wC2
            End If

            ' The room cell is cleaned the same way; its freed tail code is 0.
            If InRoom(iRR).DDHH(wD, wH).intNum(0) > 0 Then
                cWK = InRoom(iRR).DDHH(wD, wH).intNum(0)
                For wC2 = 1 To cWK
                    ' An entry coded exactly 29 matches neither this test nor the above-29 test
                    ' used for electives.
                    If InRoom(iRR).DDHH(wD, wH).intNum(wC2) = JyUGYO And InRoom2(iRR).DDHH(wD, wH).intJnum(wC2) = jnum And InRoom2(iRR).DDHH(wD, wH).intHOPT(wC2) < 29 Then
                        If wC2 = InRoom(iRR).DDHH(wD, wH).intNum(0) Then
                            InRoom(iRR).DDHH(wD, wH).intNum(wC2) = 0
                            InRoom(iRR).DDHH(wD, wH).intKnum(wC2) = 0
                            InRoom2(iRR).DDHH(wD, wH).intJnum(wC2) = 0
                            InRoom2(iRR).DDHH(wD, wH).intHOPT(wC2) = 0
                            InRoom(iRR).DDHH(wD, wH).intNum(0) = InRoom(iRR).DDHH(wD, wH).intNum(0) - 1
                        Else
                            For [iN] = wC2 To InRoom(iRR).DDHH(wD, wH).intNum(0) - 1
                                InRoom(iRR).DDHH(wD, wH).intNum([iN]) = InRoom(iRR).DDHH(wD, wH).intNum([iN] + 1)
                                InRoom(iRR).DDHH(wD, wH).intKnum([iN]) = InRoom(iRR).DDHH(wD, wH).intKnum([iN] + 1)
                                InRoom2(iRR).DDHH(wD, wH).intJnum([iN]) = InRoom2(iRR).DDHH(wD, wH).intJnum([iN] + 1)
                                InRoom2(iRR).DDHH(wD, wH).intHOPT([iN]) = InRoom2(iRR).DDHH(wD, wH).intHOPT([iN] + 1)
                            Next [iN]
                            wC2 = InRoom(iRR).DDHH(wD, wH).intNum(0)
                            InRoom(iRR).DDHH(wD, wH).intNum(wC2) = 0
                            InRoom(iRR).DDHH(wD, wH).intKnum(wC2) = 0
                            InRoom2(iRR).DDHH(wD, wH).intJnum(wC2) = 0
                            InRoom2(iRR).DDHH(wD, wH).intHOPT(wC2) = 0
                            InRoom(iRR).DDHH(wD, wH).intNum(0) = InRoom(iRR).DDHH(wD, wH).intNum(0) - 1
                        End If
                        Exit For
                    End If
                Next wC2
            End If

            ' The subject cell is cleaned with the same match rule.
            If InLesson(iLL).DDHH(wD, wH).intNum(0) > 0 Then
                cWK = InLesson(iLL).DDHH(wD, wH).intNum(0)
                For wC2 = 1 To cWK
                    If InLesson(iLL).DDHH(wD, wH).intNum(wC2) = JyUGYO And InLesson2(iLL).DDHH(wD, wH).intJnum(wC2) = jnum And InLesson2(iLL).DDHH(wD, wH).intHOPT(wC2) < 29 Then
                        If wC2 = InLesson(iLL).DDHH(wD, wH).intNum(0) Then
                            InLesson(iLL).DDHH(wD, wH).intNum(wC2) = 0
                            InLesson(iLL).DDHH(wD, wH).intKnum(wC2) = 0
                            InLesson2(iLL).DDHH(wD, wH).intJnum(wC2) = 0
                            InLesson2(iLL).DDHH(wD, wH).intHOPT(wC2) = 0
                            InLesson(iLL).DDHH(wD, wH).intNum(0) = InLesson(iLL).DDHH(wD, wH).intNum(0) - 1
                        Else
                            For [iN] = wC2 To InLesson(iLL).DDHH(wD, wH).intNum(0) - 1
                                InLesson(iLL).DDHH(wD, wH).intNum([iN]) = InLesson(iLL).DDHH(wD, wH).intNum([iN] + 1)
                                InLesson(iLL).DDHH(wD, wH).intKnum([iN]) = InLesson(iLL).DDHH(wD, wH).intKnum([iN] + 1)
                                InLesson2(iLL).DDHH(wD, wH).intJnum([iN]) = InLesson2(iLL).DDHH(wD, wH).intJnum([iN] + 1)
                                InLesson2(iLL).DDHH(wD, wH).intHOPT([iN]) = InLesson2(iLL).DDHH(wD, wH).intHOPT([iN] + 1)
                            Next [iN]
                            wC2 = InLesson(iLL).DDHH(wD, wH).intNum(0)
                            InLesson(iLL).DDHH(wD, wH).intNum(wC2) = 0
                            InLesson(iLL).DDHH(wD, wH).intKnum(wC2) = 0
                            InLesson2(iLL).DDHH(wD, wH).intJnum(wC2) = 0
                            InLesson2(iLL).DDHH(wD, wH).intHOPT(wC2) = 0
                            ' Adding a Boolean: True is -1, so the count drops by one only while
                            ' it is above 0.
                            InLesson(iLL).DDHH(wD, wH).intNum(0) = InLesson(iLL).DDHH(wD, wH).intNum(0) + (InLesson(iLL).DDHH(wD, wH).intNum(0) > 0)
                        End If
                        Exit For
                    End If
                Next wC2
            End If

            ' The teacher cell is cleaned last, with the same match rule and a tail code of 0.
            If InTeach(iTT).DDHH(wD, wH).intNum(0) > 0 Then
                cWK = InTeach(iTT).DDHH(wD, wH).intNum(0)
                For wC2 = 1 To cWK
                    If InTeach(iTT).DDHH(wD, wH).intNum(wC2) = JyUGYO And InTeach2(iTT).DDHH(wD, wH).intJnum(wC2) = jnum And InTeach2(iTT).DDHH(wD, wH).intHOPT(wC2) < 29 Then
                        If wC2 = InTeach(iTT).DDHH(wD, wH).intNum(0) Then
                            InTeach(iTT).DDHH(wD, wH).intNum(wC2) = 0
                            InTeach(iTT).DDHH(wD, wH).intKnum(wC2) = 0
                            InTeach2(iTT).DDHH(wD, wH).intJnum(wC2) = 0
                            InTeach2(iTT).DDHH(wD, wH).intHOPT(wC2) = 0
                            InTeach(iTT).DDHH(wD, wH).intNum(0) = InTeach(iTT).DDHH(wD, wH).intNum(0) - 1
                        Else
                            For [iN] = wC2 To InTeach(iTT).DDHH(wD, wH).intNum(0) - 1
                                InTeach(iTT).DDHH(wD, wH).intNum([iN]) = InTeach(iTT).DDHH(wD, wH).intNum([iN] + 1)
                                InTeach(iTT).DDHH(wD, wH).intKnum([iN]) = InTeach(iTT).DDHH(wD, wH).intKnum([iN] + 1)
                                InTeach2(iTT).DDHH(wD, wH).intJnum([iN]) = InTeach2(iTT).DDHH(wD, wH).intJnum([iN] + 1)
                                InTeach2(iTT).DDHH(wD, wH).intHOPT([iN]) = InTeach2(iTT).DDHH(wD, wH).intHOPT([iN] + 1)
                            Next [iN]
                            wC2 = InTeach(iTT).DDHH(wD, wH).intNum(0)
                            InTeach(iTT).DDHH(wD, wH).intNum(wC2) = 0
                            InTeach(iTT).DDHH(wD, wH).intKnum(wC2) = 0
                            InTeach2(iTT).DDHH(wD, wH).intJnum(wC2) = 0
                            InTeach2(iTT).DDHH(wD, wH).intHOPT(wC2) = 0
                            InTeach(iTT).DDHH(wD, wH).intNum(0) = InTeach(iTT).DDHH(wD, wH).intNum(0) - 1
                        End If
                        Exit For
                    End If
                Next wC2
            End If
        Next wC
    End Sub
    '-----------------------------------------------------------------------------------------
    '　　選択SNo()の内容を配置解除する。
    '-----------------------------------------------------------------------------------------
    Sub sOutKakutei2(ItteF As Integer, SNo As Integer, jnum As Integer, Jle As Integer, iD As Integer, iH As Integer)
        ' Removes jC slots of elective SNo starting at slot jnum, using the stored intDnum and
        ' intHnum. The grids of every member flagged ○ at each slot are cleaned. ItteF works as in
        ' sOutKakutei.
        Dim wCC As Integer
        Dim wRR As Integer
        Dim wLL As Integer
        Dim wTT As Integer
        ' is22 holds the member count.
        Dim is22 As Integer
        Dim wC As Integer, wC2 As Integer, wD As Integer, wH As Integer, wJ As Integer
        Dim cWK As Integer, [iN] As Integer
        Dim jC As Integer, kC As Integer
        ' In VB.NET both names on this line are Integer.
        Dim GAKKO_NO_JIKANWA, wRepeat As Integer

        ' The counters rise only for ItteF 1, as in sOutKakutei.
        If ItteF = 1 Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
        End If

        ' sSetKakutei2 passes ItteF 0, so no snapshot is taken here for that call; sSetKakutei2
        ' takes it itself when its own ItteF is 1.
        If ItteF > 0 Then ItteModosi.sItteS(SNo)

        ' Jle gives the number of slots to release, unless it is 0.
        jC = Jle

        ' Jle = 0 derives the length from the slots sharing intJnum(jnum), as in sOutKakutei.
        If jC = 0 Then
            'GAKKO_NO_JIKANWA_チェックして足す
            GAKKO_NO_JIKANWA = Sentaku(SNo).JYU.intJnum(jnum)
            ' Every slot 1 to numMAX with the same block start counts toward jC.
            wRepeat = Sentaku(SNo).JYU.numMAX
            For kC = 1 To wRepeat
                If GAKKO_NO_JIKANWA = Sentaku(SNo).JYU.intJnum(kC) Then jC = jC + 1
            Next kC
        End If

        is22 = Sentaku(SNo).intCRLTMAX
        For wC = 1 To is22
            wCC = Sentaku(SNo).CRLT(wC).intC
            wRR = Sentaku(SNo).CRLT(wC).intR
            wLL = Sentaku(SNo).CRLT(wC).intL
            wTT = Sentaku(SNo).CRLT(wC).intT
        Next wC

        ' Slots jnum to jnum + jC - 1 are released one by one, each at its own stored day and
        ' period.
        For wC = 1 To jC
            wC2 = iH + wC - 1       'where loop
            wJ = jnum + wC - 1      'day in loop
            ' Read before the zeroing below, because the option reset and the grid cleanup need
            ' them.
            wD = Sentaku(SNo).JYU.intDnum(wJ)      '確定のバックアップから確定が行われた曜と時を選ぶ
            wH = Sentaku(SNo).JYU.intHnum(wJ)

            ' Unplaced elective codes: 30 for a single period, 31 first, 32 middle, 33 last.
            If jC = 1 Then
                Sentaku(SNo).JYU.intHOPT(wJ) = 30        '1時限だけの選択
            Else
                If wC = 1 Then
                    Sentaku(SNo).JYU.intHOPT(wJ) = 31
                Else
                    If wC = jC Then
                        Sentaku(SNo).JYU.intHOPT(wJ) = 33
                    Else
                        Sentaku(SNo).JYU.intHOPT(wJ) = 32
                    End If
                End If
            End If

            Sentaku(SNo).JYU.intDnum(wJ) = 0    'NO_DAY_IN
            Sentaku(SNo).JYU.intHnum(wJ) = 0    'NO_TIME_IN

            ' The elective's own cell option goes back to gintKihon.
            Sentaku(SNo).iOPT.iNM(wD, wH) = gintKihon.iNM(wD, wH)

            ' Each member flagged ○ at slot wJ has its class, room, subject and teacher cells
            ' cleaned; unflagged members are skipped.
            For kC = 1 To Sentaku(SNo).intCRLTMAX
                ' The flag is read at slot wJ, so a member flagged only at some slots is cleaned
                ' only at those.
                If Mid(Sentaku(SNo).CRLT(kC).jFlg, wJ, 1) = "○" Then
                    ' Each member's own class, room, subject and teacher give the four cells to
                    ' clean.
                    wCC = Sentaku(SNo).CRLT(kC).intC
                    wRR = Sentaku(SNo).CRLT(kC).intR
                    wLL = Sentaku(SNo).CRLT(kC).intL
                    wTT = Sentaku(SNo).CRLT(kC).intT

                    ' All members look up entries by SNo, the elective number, not by their own
                    ' member index.
                    If InClass(wCC).DDHH(wD, wH).intNum(0) > 0 Then
                        cWK = InClass(wCC).DDHH(wD, wH).intNum(0)
                        For wC2 = 1 To cWK
                            ' Only an elective entry (code above 29) with the same index and block
                            ' start is removed.
                            If InClass(wCC).DDHH(wD, wH).intNum(wC2) = SNo And InClass2(wCC).DDHH(wD, wH).intJnum(wC2) = jnum And InClass2(wCC).DDHH(wD, wH).intHOPT(wC2) > 29 Then
                                If wC2 = InClass(wCC).DDHH(wD, wH).intNum(0) Then
                                    ' Removing the last entry clears it and lowers the count by
                                    ' one.
                                    InClass(wCC).DDHH(wD, wH).intNum(wC2) = 0
                                    InClass(wCC).DDHH(wD, wH).intKnum(wC2) = 0
                                    InClass2(wCC).DDHH(wD, wH).intJnum(wC2) = 0
                                    InClass2(wCC).DDHH(wD, wH).intHOPT(wC2) = 0
                                    InClass(wCC).DDHH(wD, wH).intNum(0) = InClass(wCC).DDHH(wD, wH).intNum(0) - 1
                                Else
                                    ' Later entries move down one place to keep the cell packed.
                                    For [iN] = wC2 To InClass(wCC).DDHH(wD, wH).intNum(0) - 1
                                        InClass(wCC).DDHH(wD, wH).intNum([iN]) = InClass(wCC).DDHH(wD, wH).intNum([iN] + 1)
                                        InClass(wCC).DDHH(wD, wH).intKnum([iN]) = InClass(wCC).DDHH(wD, wH).intKnum([iN] + 1)
                                        InClass2(wCC).DDHH(wD, wH).intJnum([iN]) = InClass2(wCC).DDHH(wD, wH).intJnum([iN] + 1)
                                        InClass2(wCC).DDHH(wD, wH).intHOPT([iN]) = InClass2(wCC).DDHH(wD, wH).intHOPT([iN] + 1)
                                    Next [iN]
                                    ' [iN] is reused for the last position here, where sOutKakutei
                                    ' reuses wC2.
                                    [iN] = InClass(wCC).DDHH(wD, wH).intNum(0)
                                    InClass(wCC).DDHH(wD, wH).intNum([iN]) = 0
                                    InClass(wCC).DDHH(wD, wH).intKnum([iN]) = 0
                                    InClass2(wCC).DDHH(wD, wH).intJnum([iN]) = 0
                                    ' As in sOutKakutei, only the class tail takes the class's own
                                    ' cell option; the room, subject and teacher tails get 0.
                                    InClass2(wCC).DDHH(wD, wH).intHOPT([iN]) = Class_Renamed(wCC).iOPT.iNM(wD, wH)
                                    InClass(wCC).DDHH(wD, wH).intNum(0) = InClass(wCC).DDHH(wD, wH).intNum(0) - 1
                                End If
                                ' At most one entry per cell is removed for each slot and member.
                                Exit For
                            End If
                        Next wC2
                    End If

                    ' The member's room cell is cleaned with the same above-29 match.
                    If InRoom(wRR).DDHH(wD, wH).intNum(0) > 0 Then
                        cWK = InRoom(wRR).DDHH(wD, wH).intNum(0)
                        For wC2 = 1 To cWK
                            If InRoom(wRR).DDHH(wD, wH).intNum(wC2) = SNo And InRoom2(wRR).DDHH(wD, wH).intJnum(wC2) = jnum And InRoom2(wRR).DDHH(wD, wH).intHOPT(wC2) > 29 Then
                                If wC2 = InRoom(wRR).DDHH(wD, wH).intNum(0) Then
                                    InRoom(wRR).DDHH(wD, wH).intNum(wC2) = 0
                                    InRoom(wRR).DDHH(wD, wH).intKnum(wC2) = 0
                                    InRoom2(wRR).DDHH(wD, wH).intJnum(wC2) = 0
                                    InRoom2(wRR).DDHH(wD, wH).intHOPT(wC2) = 0
                                    InRoom(wRR).DDHH(wD, wH).intNum(0) = InRoom(wRR).DDHH(wD, wH).intNum(0) - 1
                                Else
                                    For [iN] = wC2 To InRoom(wRR).DDHH(wD, wH).intNum(0) - 1
                                        InRoom(wRR).DDHH(wD, wH).intNum([iN]) = InRoom(wRR).DDHH(wD, wH).intNum([iN] + 1)
                                        InRoom(wRR).DDHH(wD, wH).intKnum([iN]) = InRoom(wRR).DDHH(wD, wH).intKnum([iN] + 1)
                                        InRoom2(wRR).DDHH(wD, wH).intJnum([iN]) = InRoom2(wRR).DDHH(wD, wH).intJnum([iN] + 1)
                                        InRoom2(wRR).DDHH(wD, wH).intHOPT([iN]) = InRoom2(wRR).DDHH(wD, wH).intHOPT([iN] + 1)
                                    Next [iN]
                                    [iN] = InRoom(wRR).DDHH(wD, wH).intNum(0)
                                    InRoom(wRR).DDHH(wD, wH).intNum([iN]) = 0
                                    InRoom(wRR).DDHH(wD, wH).intKnum([iN]) = 0
                                    InRoom2(wRR).DDHH(wD, wH).intJnum([iN]) = 0
                                    InRoom2(wRR).DDHH(wD, wH).intHOPT([iN]) = 0
                                    InRoom(wRR).DDHH(wD, wH).intNum(0) = InRoom(wRR).DDHH(wD, wH).intNum(0) - 1
                                End If
                                Exit For
                            End If
                        Next wC2
                    End If

                    ' The member's subject cell follows the same rule.
                    If InLesson(wLL).DDHH(wD, wH).intNum(0) > 0 Then
                        cWK = InLesson(wLL).DDHH(wD, wH).intNum(0)
                        For wC2 = 1 To cWK
                            If InLesson(wLL).DDHH(wD, wH).intNum(wC2) = SNo And InLesson2(wLL).DDHH(wD, wH).intJnum(wC2) = jnum And InLesson2(wLL).DDHH(wD, wH).intHOPT(wC2) > 29 Then
                                If wC2 = InLesson(wLL).DDHH(wD, wH).intNum(0) Then
                                    InLesson(wLL).DDHH(wD, wH).intNum(wC2) = 0
                                    InLesson(wLL).DDHH(wD, wH).intKnum(wC2) = 0
                                    InLesson2(wLL).DDHH(wD, wH).intJnum(wC2) = 0
                                    InLesson2(wLL).DDHH(wD, wH).intHOPT(wC2) = 0
                                    InLesson(wLL).DDHH(wD, wH).intNum(0) = InLesson(wLL).DDHH(wD, wH).intNum(0) - 1
                                Else
                                    For [iN] = wC2 To InLesson(wLL).DDHH(wD, wH).intNum(0) - 1
                                        InLesson(wLL).DDHH(wD, wH).intNum([iN]) = InLesson(wLL).DDHH(wD, wH).intNum([iN] + 1)
                                        InLesson(wLL).DDHH(wD, wH).intKnum([iN]) = InLesson(wLL).DDHH(wD, wH).intKnum([iN] + 1)
                                        InLesson2(wLL).DDHH(wD, wH).intJnum([iN]) = InLesson2(wLL).DDHH(wD, wH).intJnum([iN] + 1)
                                        InLesson2(wLL).DDHH(wD, wH).intHOPT([iN]) = InLesson2(wLL).DDHH(wD, wH).intHOPT([iN] + 1)
                                    Next [iN]
                                    [iN] = InLesson(wLL).DDHH(wD, wH).intNum(0)
                                    InLesson(wLL).DDHH(wD, wH).intNum([iN]) = 0
                                    InLesson(wLL).DDHH(wD, wH).intKnum([iN]) = 0
                                    InLesson2(wLL).DDHH(wD, wH).intJnum([iN]) = 0
                                    InLesson2(wLL).DDHH(wD, wH).intHOPT([iN]) = 0
                                    ' Same Boolean step as in sOutKakutei: the count drops by one
                                    ' only while it is above 0.
                                    InLesson(wLL).DDHH(wD, wH).intNum(0) = InLesson(wLL).DDHH(wD, wH).intNum(0) + (InLesson(wLL).DDHH(wD, wH).intNum(0) > 0)
                                End If
                                Exit For
                            End If
                        Next wC2
                    End If

                    ' The member's teacher cell is cleaned last.
                    If InTeach(wTT).DDHH(wD, wH).intNum(0) > 0 Then
                        cWK = InTeach(wTT).DDHH(wD, wH).intNum(0)
                        For wC2 = 1 To cWK
                            If InTeach(wTT).DDHH(wD, wH).intNum(wC2) = SNo And InTeach2(wTT).DDHH(wD, wH).intJnum(wC2) = jnum And InTeach2(wTT).DDHH(wD, wH).intHOPT(wC2) > 29 Then
                                If wC2 = InTeach(wTT).DDHH(wD, wH).intNum(0) Then
                                    InTeach(wTT).DDHH(wD, wH).intNum(wC2) = 0
                                    InTeach(wTT).DDHH(wD, wH).intKnum(wC2) = 0
                                    InTeach2(wTT).DDHH(wD, wH).intJnum(wC2) = 0
                                    InTeach2(wTT).DDHH(wD, wH).intHOPT(wC2) = 0
                                    InTeach(wTT).DDHH(wD, wH).intNum(0) = InTeach(wTT).DDHH(wD, wH).intNum(0) - 1
                                Else
                                    For [iN] = wC2 To InTeach(wTT).DDHH(wD, wH).intNum(0) - 1
                                        InTeach(wTT).DDHH(wD, wH).intNum([iN]) = InTeach(wTT).DDHH(wD, wH).intNum([iN] + 1)
                                        InTeach(wTT).DDHH(wD, wH).intKnum([iN]) = InTeach(wTT).DDHH(wD, wH).intKnum([iN] + 1)
                                        InTeach2(wTT).DDHH(wD, wH).intJnum([iN]) = InTeach2(wTT).DDHH(wD, wH).intJnum([iN] + 1)
                                        InTeach2(wTT).DDHH(wD, wH).intHOPT([iN]) = InTeach2(wTT).DDHH(wD, wH).intHOPT([iN] + 1)
                                    Next [iN]
                                    [iN] = InTeach(wTT).DDHH(wD, wH).intNum(0)
                                    InTeach(wTT).DDHH(wD, wH).intNum([iN]) = 0
                                    InTeach(wTT).DDHH(wD, wH).intKnum([iN]) = 0
                                    InTeach2(wTT).DDHH(wD, wH).intJnum([iN]) = 0
                                    InTeach2(wTT).DDHH(wD, wH).intHOPT([iN]) = 0
                                    InTeach(wTT).DDHH(wD, wH).intNum(0) = InTeach(wTT).DDHH(wD, wH).intNum(0) - 1
                                End If
                                Exit For
                            End If
                        Next wC2
                    End If

                End If

            Next kC
        Next wC


    End Sub

    '-----------------------------------------------------------------------------------------
    '	クラスデータを一括入力する（①の動き）
    '-----------------------------------------------------------------------------------------
    Sub sRenTan(JyUGYO As Integer, cSS As Integer, cEE As Integer, Iflg As Integer)

        ' Re-marks slots cSS to cEE of regular lesson JyUGYO. If every slot is 10, or every slot
        ' is 20, they are joined into one block 11, 12 ... 13 with intJnum = cSS; otherwise each
        ' slot becomes a single 10. Any slot with a stored day and period is removed from the
        ' grids first. Slots just outside the range can be relabelled, so the block they belonged
        ' to keeps a start and an end.
        Dim i4 As Integer
        ' wChkT and wChkS are flags. Each stays 1 only while every slot is coded 10 or 20
        ' respectively.
        Dim wChkT As Integer, wChkS As Integer, wC As Integer

        ' Iflg is passed by value, so its rise stays inside this call. With cSS above cEE both
        ' loops run no times and nothing changes.
        wChkT = 1                           ' OK 時限にデータがある　それ以外の場合はＮＧ
        wChkS = 1

        ' A range mixing 10 and 20 clears both flags.
        For wC = cSS To cEE
            ' wChkT stays 1 only when every slot in the range is 10, and wChkS only when every one
            ' is 20.
            If JUGYO(JyUGYO).JYU.intHOPT(wC) <> 10 Then wChkT = 0  ' 教科時数オプション
            If JUGYO(JyUGYO).JYU.intHOPT(wC) <> 20 Then wChkS = 0  ' 確定時数オプション
        Next wC

        ' Second pass: each slot is re-marked by its current code.
        For wC = cSS To cEE

            ' The neighbour relabelling below touches wC + 1 only when wC = cEE and wC - 1 only
            ' when wC = cSS. Both lie outside the range, so it changes no slot still to be
            ' visited.
            Select Case JUGYO(JyUGYO).JYU.intHOPT(wC)
                Case 10
                    ' A slot counts as placed only when both its stored day and period are above
                    ' 0.
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        ' True converts to -1, so Iflg rises by one until it reaches 2. Example:
                        ' starting at 0 the calls get 1, 2, 2, so the first removal counts one
                        ' undo step and later ones only take a snapshot.
                        Iflg = Iflg - (Iflg < 2)
                        ' Removal runs before intJnum is rewritten, because sOutKakutei finds the
                        ' placement through the old block start. Jle 1 removes this slot alone.
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 1, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If

                    ' With wChkT 1 the slots are joined into one block 11, 12 ... 13 starting at
                    ' cSS.
                    If wChkT = 1 Then                           ' その科目の終わりまでデフォールトドラッグ設定する
                        ' cSS is tested first, so a one-slot range becomes 11 alone, with no 13.
                        If wC = cSS Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC) = 11
                            ' Example: cSS = 3 and cEE = 5, all coded 10, give codes 11, 12, 13
                            ' and intJnum 3, 3, 3.
                            JUGYO(JyUGYO).JYU.intJnum(wC) = wC
                        Else
                            If wC = cEE Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC) = 13
                                ' intJnum is copied from the previous slot, which already holds
                                ' cSS, so every slot of the block gets cSS.
                                JUGYO(JyUGYO).JYU.intJnum(wC) = JUGYO(JyUGYO).JYU.intJnum(wC - 1)
                            Else
                                JUGYO(JyUGYO).JYU.intHOPT(wC) = 12
                                JUGYO(JyUGYO).JYU.intJnum(wC) = JUGYO(JyUGYO).JYU.intJnum(wC - 1)
                            End If
                        End If
                    End If

                ' The first slot of a block is split off as a single.
                Case 11
                    ' A Jle 0 removal rewrites the whole old block back to 11, 12 and 13 and
                    ' zeroes its stored days. Later slots of that block therefore reach this loop
                    ' as unplaced 12 or 13 and skip removal. Example: 21, 22, 23 at slots 2 to 4
                    ' with range 2 to 4 end as 10, 10, 10.
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' Block slots pass Jle 0, so sOutKakutei removes the whole old block,
                        ' derived from intJnum.
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    ' A first, middle or last slot always becomes a single 10 once removed.
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    ' Each released slot becomes its own block start.
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    ' When the range ends inside a block, the next slot becomes the new start (12
                    ' to 11) or a single (13 to 10).
                    If wC < JUGYO(JyUGYO).JYU.numMAX And wC = cEE Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 12 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 11
                            ' The loop renumbers the rest of the old block to start at wC + 1. i4
                            ' = wC + 1 is let through explicitly because that slot was just
                            ' changed to 11.
                            i4 = wC + 1
                            ' Example: slots 6, 7 and 8 coded 11, 12, 13 with cSS = cEE = 6 end as
                            ' 10, 11, 13 with intJnum 6, 7, 7.
                            Do While i4 <= JUGYO(JyUGYO).JYU.numMAX And (i4 = wC + 1 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 12 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 13)
                                JUGYO(JyUGYO).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            ' Example: slots 5 and 6 coded 11 and 13 with cEE = 5 end as 10 and
                            ' 10.
                            If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 13 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 10
                                JUGYO(JyUGYO).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                ' A middle slot can leave a block open on both sides, so both neighbours are
                ' fixed.
                Case 12
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    ' Same next-slot repair as for 11.
                    If wC < JUGYO(JyUGYO).JYU.numMAX And wC = cEE Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 12 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 11
                            i4 = wC + 1
                            Do While i4 <= JUGYO(JyUGYO).JYU.numMAX And (i4 = wC + 1 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 12 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 13)
                                JUGYO(JyUGYO).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 13 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 10
                                JUGYO(JyUGYO).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                    ' When the range starts inside a block, the previous slot becomes its end (12
                    ' to 13) or a single (11 to 10).
                    If wC > 1 And wC = cSS Then
                        ' The previous slot keeps its intJnum, so the shortened block keeps its
                        ' start. Example: 11, 12, 12, 13 at slots 1 to 4 with cSS = cEE = 3 end as
                        ' 11, 13, 10, 10.
                        If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 11 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 10
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 12 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 13
                            End If
                        End If
                    End If

                ' The last slot of a block needs only the previous-slot repair.
                Case 13
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    ' Example: 11, 13 at slots 4 and 5 with cSS = 5 end as 10, 10.
                    If wC > 1 And wC = cSS Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 11 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 10
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 12 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 13
                            End If
                        End If
                    End If

                ' A placed single 20 is released as one slot.
                Case 20
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' Jle 1 removes this slot alone.
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 1, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If

                    ' With wChkS 1 the released singles are joined into one unplaced block, the
                    ' same way as for 10.
                    If wChkS = 1 Then                           ' その科目の終わりまでデフォールトドラッグ設定する
                        If wC = cSS Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC) = 11
                            JUGYO(JyUGYO).JYU.intJnum(wC) = wC
                        Else
                            If wC = cEE Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC) = 13
                                JUGYO(JyUGYO).JYU.intJnum(wC) = JUGYO(JyUGYO).JYU.intJnum(wC - 1)
                            Else
                                JUGYO(JyUGYO).JYU.intHOPT(wC) = 12
                                JUGYO(JyUGYO).JYU.intJnum(wC) = JUGYO(JyUGYO).JYU.intJnum(wC - 1)
                            End If
                        End If
                    Else
                        ' With mixed codes in the range, a placed single is only unplaced and
                        ' stays a single 10.
                        JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                        JUGYO(JyUGYO).JYU.intJnum(wC) = wC
                    End If

                ' Placed block slots 21, 22 and 23 are handled like 11, 12 and 13, and the Jle 0
                ' removal releases the whole old block first.
                Case 21
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    ' After release the slot becomes a single 10 with itself as block start.
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    If wC < JUGYO(JyUGYO).JYU.numMAX And wC = cEE Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 12 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 11
                            i4 = wC + 1
                            Do While i4 <= JUGYO(JyUGYO).JYU.numMAX And (i4 = wC + 1 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 12 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 13)
                                JUGYO(JyUGYO).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 13 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 10
                                JUGYO(JyUGYO).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                ' Same as 12, for a placed middle slot.
                Case 22
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    If wC < JUGYO(JyUGYO).JYU.numMAX And wC = cEE Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 12 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 11
                            i4 = wC + 1
                            Do While i4 <= JUGYO(JyUGYO).JYU.numMAX And (i4 = wC + 1 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 12 Or JUGYO(JyUGYO).JYU.intHOPT(i4) = 13)
                                JUGYO(JyUGYO).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 13 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC + 1) = 10
                                JUGYO(JyUGYO).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                    ' Previous-slot repair, as for 12.
                    If wC > 1 And wC = cSS Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 11 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 10
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 12 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 13
                            End If
                        End If
                    End If

                ' Same as 13, for a placed last slot.
                Case 23
                    If JUGYO(JyUGYO).JYU.intDnum(wC) > 0 And JUGYO(JyUGYO).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).JYU.intJnum(wC), 0, JUGYO(JyUGYO).JYU.intDnum(wC), JUGYO(JyUGYO).JYU.intHnum(wC))
                    End If
                    JUGYO(JyUGYO).JYU.intHOPT(wC) = 10
                    JUGYO(JyUGYO).JYU.intJnum(wC) = wC

                    If wC > 1 And wC = cSS Then
                        If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 11 Then
                            JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 10
                        Else
                            If JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 12 Then
                                JUGYO(JyUGYO).JYU.intHOPT(wC - 1) = 13
                            End If
                        End If
                    End If

                ' Codes other than 10 to 13 and 20 to 23 leave the slot unchanged.
                Case Else
            End Select
        Next wC
    End Sub
    '-----------------------------------------------------------------------------------------
    '	選択科目データを一括入力する（①の動き）
    '-----------------------------------------------------------------------------------------
    Sub sRenSen(SNo As Integer, cSS As Integer, cEE As Integer, Iflg As Integer)

        ' Same re-marking as sRenTan for elective SNo, with 30 to 33 for unplaced and 40 to 43 for
        ' placed slots; removal goes through sOutKakutei2.
        Dim wC As Integer, wChkT As Integer, wChkS As Integer
        ' i4 walks the rest of a block while it is renumbered.
        Dim i4 As Integer

        ' Both flags start at 1 and are cleared by any slot not coded 30 or 40. Iflg is passed by
        ' value here too.
        wChkT = 1                           ' OK 時限にデータがある　それ以外の場合はＮＧ
        wChkS = 1

        ' wChkT ends at 1 only for all 30, and wChkS only for all 40.
        For wC = cSS To cEE
            If Sentaku(SNo).JYU.intHOPT(wC) <> 30 Then wChkT = 0  ' 選択時数オプション
            If Sentaku(SNo).JYU.intHOPT(wC) <> 40 Then wChkS = 0  ' 確定時数オプション
        Next wC
        ' Second pass: each slot is re-marked by its current code.
        For wC = cSS To cEE

            ' As in sRenTan, neighbour repairs only touch slots just outside the range.
            Select Case Sentaku(SNo).JYU.intHOPT(wC)
                ' An unplaced single 30 may still hold a stored day and period; it is released
                ' first if so.
                Case 30
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        ' Iflg steps 1, 2, 2 as in sRenTan.
                        Iflg = Iflg - (Iflg < 2)
                        ' Jle 1 removes this slot alone from every flagged member's grids.
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 1, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    ' Example: cSS 2 and cEE 4, all coded 30, give 31, 32, 33 with intJnum 2, 2,
                    ' 2.
                    If wChkT = 1 Then           ' その科目の終わりまでデフォールトドラッグ設定する
                        If wC = cSS Then
                            Sentaku(SNo).JYU.intHOPT(wC) = 31
                            Sentaku(SNo).JYU.intJnum(wC) = wC
                        Else
                            If wC = cEE Then
                                Sentaku(SNo).JYU.intHOPT(wC) = 33
                                Sentaku(SNo).JYU.intJnum(wC) = Sentaku(SNo).JYU.intJnum(wC - 1)
                            Else
                                Sentaku(SNo).JYU.intHOPT(wC) = 32
                                Sentaku(SNo).JYU.intJnum(wC) = Sentaku(SNo).JYU.intJnum(wC - 1)
                            End If
                        End If
                    End If

                ' The first slot of a block is split off, and a Jle 0 removal first releases the
                ' whole old block.
                Case 31
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' Block slots pass Jle 0, so the whole old block is removed, found through
                        ' the old intJnum.
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    ' The slot becomes a single 30 starting at itself.
                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    ' Ending inside a block: the next slot becomes the start (32 to 31) or a
                    ' single (33 to 30).
                    If wC < Sentaku(SNo).JYU.numMAX And wC = cEE Then
                        ' Ending inside a block, the next slot is repaired as in sRenTan.
                        If Sentaku(SNo).JYU.intHOPT(wC + 1) = 32 Then
                            Sentaku(SNo).JYU.intHOPT(wC + 1) = 31
                            i4 = wC + 1
                            ' Example: slots 3, 4 and 5 coded 31, 32, 33 with cSS = cEE = 3 end as
                            ' 30, 31, 33 with intJnum 3, 4, 4.
                            Do While i4 <= Sentaku(SNo).JYU.numMAX And (i4 = wC + 1 Or Sentaku(SNo).JYU.intHOPT(i4) = 32 Or Sentaku(SNo).JYU.intHOPT(i4) = 33)
                                Sentaku(SNo).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC + 1) = 33 Then
                                Sentaku(SNo).JYU.intHOPT(wC + 1) = 30
                                Sentaku(SNo).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                ' A middle slot needs both neighbour repairs.
                Case 32
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    If wC < Sentaku(SNo).JYU.numMAX And wC = cEE Then
                        If Sentaku(SNo).JYU.intHOPT(wC + 1) = 32 Then
                            Sentaku(SNo).JYU.intHOPT(wC + 1) = 31
                            i4 = wC + 1
                            Do While i4 <= Sentaku(SNo).JYU.numMAX And (i4 = wC + 1 Or Sentaku(SNo).JYU.intHOPT(i4) = 32 Or Sentaku(SNo).JYU.intHOPT(i4) = 33)
                                Sentaku(SNo).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC + 1) = 33 Then
                                Sentaku(SNo).JYU.intHOPT(wC + 1) = 30
                                Sentaku(SNo).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                    ' Starting inside a block: the previous slot becomes its end (32 to 33) or a
                    ' single (31 to 30).
                    If wC > 1 And wC = cSS Then
                        ' The previous slot keeps its intJnum.
                        If Sentaku(SNo).JYU.intHOPT(wC - 1) = 31 Then
                            Sentaku(SNo).JYU.intHOPT(wC - 1) = 30
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC - 1) = 32 Then
                                Sentaku(SNo).JYU.intHOPT(wC - 1) = 33
                            End If
                        End If
                    End If

                ' A last slot needs only the previous-slot repair.
                Case 33
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    If wC > 1 And wC = cSS Then
                        If Sentaku(SNo).JYU.intHOPT(wC - 1) = 31 Then
                            Sentaku(SNo).JYU.intHOPT(wC - 1) = 30
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC - 1) = 32 Then
                                Sentaku(SNo).JYU.intHOPT(wC - 1) = 33
                            End If
                        End If
                    End If

                ' A placed single 40 is released alone.
                Case 40
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' Jle 1 releases only this slot.
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 1, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    ' With wChkS 1 the released singles are joined into one block of 31, 32 and
                    ' 33.
                    If wChkS = 1 Then           ' その科目の終わりまでデフォールトドラッグ設定する
                        If wC = cSS Then
                            Sentaku(SNo).JYU.intHOPT(wC) = 31
                            Sentaku(SNo).JYU.intJnum(wC) = wC
                        Else
                            If wC = cEE Then
                                Sentaku(SNo).JYU.intHOPT(wC) = 33
                                Sentaku(SNo).JYU.intJnum(wC) = Sentaku(SNo).JYU.intJnum(wC - 1)
                            Else
                                Sentaku(SNo).JYU.intHOPT(wC) = 32
                                Sentaku(SNo).JYU.intJnum(wC) = Sentaku(SNo).JYU.intJnum(wC - 1)
                            End If
                        End If
                    Else
                        ' With mixed codes, a placed single is only unplaced and stays 30.
                        Sentaku(SNo).JYU.intHOPT(wC) = 30
                        Sentaku(SNo).JYU.intJnum(wC) = wC
                    End If

                ' Placed block slots 41 to 43 follow the rules for 31 to 33.
                Case 41
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    If wC < Sentaku(SNo).JYU.numMAX And wC = cEE Then
                        If Sentaku(SNo).JYU.intHOPT(wC + 1) = 32 Then
                            Sentaku(SNo).JYU.intHOPT(wC + 1) = 31
                            i4 = wC + 1
                            Do While i4 <= Sentaku(SNo).JYU.numMAX And (i4 = wC + 1 Or Sentaku(SNo).JYU.intHOPT(i4) = 32 Or Sentaku(SNo).JYU.intHOPT(i4) = 33)
                                Sentaku(SNo).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC + 1) = 33 Then
                                Sentaku(SNo).JYU.intHOPT(wC + 1) = 30
                                Sentaku(SNo).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                ' Same as 32, for a placed middle slot.
                Case 42
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    If wC < Sentaku(SNo).JYU.numMAX And wC = cEE Then
                        If Sentaku(SNo).JYU.intHOPT(wC + 1) = 32 Then
                            Sentaku(SNo).JYU.intHOPT(wC + 1) = 31
                            i4 = wC + 1
                            Do While i4 <= Sentaku(SNo).JYU.numMAX And (i4 = wC + 1 Or Sentaku(SNo).JYU.intHOPT(i4) = 32 Or Sentaku(SNo).JYU.intHOPT(i4) = 33)
                                Sentaku(SNo).JYU.intJnum(i4) = wC + 1
                                i4 = i4 + 1
                            Loop
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC + 1) = 33 Then
                                Sentaku(SNo).JYU.intHOPT(wC + 1) = 30
                                Sentaku(SNo).JYU.intJnum(wC + 1) = wC + 1
                            End If
                        End If
                    End If

                    If wC > 1 And wC = cSS Then
                        If Sentaku(SNo).JYU.intHOPT(wC - 1) = 31 Then
                            Sentaku(SNo).JYU.intHOPT(wC - 1) = 30
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC - 1) = 32 Then
                                Sentaku(SNo).JYU.intHOPT(wC - 1) = 33
                            End If
                        End If
                    End If

                ' Same as 33, for a placed last slot.
                Case 43
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        Call sOutKakutei2(Iflg, SNo, Sentaku(SNo).JYU.intJnum(wC), 0, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                    Sentaku(SNo).JYU.intHOPT(wC) = 30
                    Sentaku(SNo).JYU.intJnum(wC) = wC

                    If wC > 1 And wC = cSS Then
                        If Sentaku(SNo).JYU.intHOPT(wC - 1) = 31 Then
                            Sentaku(SNo).JYU.intHOPT(wC - 1) = 30
                        Else
                            If Sentaku(SNo).JYU.intHOPT(wC - 1) = 32 Then
                                Sentaku(SNo).JYU.intHOPT(wC - 1) = 33
                            End If
                        End If
                    End If

                ' Other codes leave the slot unchanged.
                Case Else
            End Select
        Next wC

    End Sub
    '-----------------------------------------------------------------------------------------
    '	選択科目データを一括配置解除する（①の動き）
    '-----------------------------------------------------------------------------------------
    Sub sJOutSen(SNo As Integer, cSS As Integer, cEE As Integer, Iflg As Integer)

        ' Unplaces slots cSS to cEE of elective SNo through sJOutTujyo2, turns placed codes 40 to
        ' 43 back into 30 to 33, clears intDnum and intHnum, then calls sJSSETALL(False).
        Dim wC As Integer, wChkT As Integer, wChkS As Integer
        ' GAKKO_NO_JIKANWA is passed as the third argument of sJOutTujyo2.
        Dim GAKKO_NO_JIKANWA As Integer

        wChkT = 1                           ' OK
        wChkS = 1

        ' First pass: set the flags and reset the elective's own cell options.
        For wC = cSS To cEE
            If Sentaku(SNo).JYU.intHOPT(wC) <> 30 Then wChkT = 0  ' 選択時数オプション
            If Sentaku(SNo).JYU.intHOPT(wC) <> 40 Then wChkS = 0  ' 確定時数オプション

            ' The elective's own cell options are reset first, while intDnum and intHnum still
            ' hold the old day and period.
            If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                ' Example: a slot stored at day 2, period 3 gets iOPT.iNM(2, 3) from
                ' gintKihon.iNM(2, 3).
                Sentaku(SNo).iOPT.iNM(Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC)) = gintKihon.iNM(Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
            End If

        Next wC

        ' Second pass: release each placed slot and set its code.
        For wC = cSS To cEE

            ' No neighbour is relabelled here, so codes keep their block shape and only placed
            ' codes return to unplaced ones.
            Select Case Sentaku(SNo).JYU.intHOPT(wC)
                Case 30
                    ' The stored day and period are still set, because the first pass only reset
                    ' cell options.
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' 1 for a single-period placement, 0 for a slot inside a block.
                        GAKKO_NO_JIKANWA = 1
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                ' A first block slot passes 0 and its own block start.
                Case 31
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                Case 32
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                Case 33
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If

                ' A placed single passes 1, like an unplaced single.
                Case 40
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 1
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If
                    ' Placed codes return to their unplaced form: 40 to 30, 41 to 31, 42 to 32, 43
                    ' to 33. Codes 30 to 33 keep their value.
                    Sentaku(SNo).JYU.intHOPT(wC) = 30

                ' Placed block slots pass 0 and then take their unplaced code.
                Case 41
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If
                    ' 41 becomes 31.
                    Sentaku(SNo).JYU.intHOPT(wC) = 31

                Case 42
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If
                    Sentaku(SNo).JYU.intHOPT(wC) = 32

                ' A placed last slot is released like the others.
                Case 43
                    If Sentaku(SNo).JYU.intDnum(wC) > 0 And Sentaku(SNo).JYU.intHnum(wC) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        GAKKO_NO_JIKANWA = 0
                        Call sJOutTujyo2(SNo, Sentaku(SNo).JYU.intJnum(wC), GAKKO_NO_JIKANWA, Sentaku(SNo).JYU.intDnum(wC), Sentaku(SNo).JYU.intHnum(wC))
                    End If
                    ' 43 becomes 33.
                    Sentaku(SNo).JYU.intHOPT(wC) = 33

            End Select
            ' Cleared only after the call, which has already been given the old day and period.
            Sentaku(SNo).JYU.intDnum(wC) = 0
            ' Every slot in the range ends with day and period 0, whether or not it was placed.
            Sentaku(SNo).JYU.intHnum(wC) = 0
        Next wC
        ' sJSSETALL runs once, after every slot in the range has been released.
        Call sJSSETALL(False)
    End Sub
    '-----------------------------------------------------------------------------------------
    Sub sjamaOUT(CC As Integer, RR As Integer, LL As Integer, TT As Integer, iD As Integer, iH As Integer)
        ' Resets the placement of each lesson found in the class, room and teacher cells at iD,
        ' iH. Every slot of its block gets intDnum and intHnum 0 and its cell option back from
        ' gintKihon. Grid entries are left in place. Only entries coded 10 to 13 or 30 to 33 are
        ' touched, and the subject grid is not scanned.
        Dim i4 As Integer, wC As Integer
        ' wJNo2 holds the lesson or elective number found in the cell, and wJNo1 its block start.
        Dim wJNo1 As Integer, wJNo2 As Integer
        ' Snapshots of all four records are taken before anything changes.
        If CC > 0 Then ItteModosi.sItteC(CC)
        If RR > 0 Then ItteModosi.sItteR(RR)
        If LL > 0 Then ItteModosi.sItteL(LL)
        If TT > 0 Then ItteModosi.sItteT(TT)

        ' A class index of 0 skips the class cell.
        If CC > 0 Then
            ' An empty class cell needs no scan.
            If InClass(CC).DDHH(iD, iH).intNum(0) > 0 Then
                wC = InClass(CC).DDHH(iD, iH).intNum(0)
                ' A For loop evaluates its end value once, so reusing wC inside does not change
                ' how many entries are visited.
                For i4 = 1 To wC
                    ' The code stored with the entry decides whether it names a JUGYO lesson or a
                    ' Sentaku elective.
                    Select Case InClass2(CC).DDHH(iD, iH).intHOPT(i4)
                        Case 10, 11, 12, 13
                            wJNo2 = InClass(CC).DDHH(iD, iH).intNum(i4)
                            ' Only the class scan takes snapshots of the lessons it resets; the
                            ' room and teacher scans below do not.
                            ItteModosi.sItteJ(wJNo2)
                            ' The block start stored with this entry selects which of the lesson's
                            ' slots are reset.
                            wJNo1 = InClass2(CC).DDHH(iD, iH).intJnum(i4)
                            ' A lesson with no slots has nothing to reset.
                            If JUGYO(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To JUGYO(wJNo2).JYU.numMAX
                                    ' Every slot whose intJnum equals the entry's block start is
                                    ' reset, so a whole block goes at once.
                                    If JUGYO(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        ' The cell option is reset before intDnum and intHnum are
                                        ' zeroed, because they are its indexes.
                                        JUGYO(wJNo2).iOPT.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC))
                                        ' From here this slot counts as not placed.
                                        JUGYO(wJNo2).JYU.intDnum(wC) = 0
                                        JUGYO(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If
                        ' Elective entries are reset the same way in the Sentaku record.
                        Case 30, 31, 32, 33
                            wJNo2 = InClass(CC).DDHH(iD, iH).intNum(i4)
                            ItteModosi.sItteS(wJNo2)
                            wJNo1 = InClass2(CC).DDHH(iD, iH).intJnum(i4)
                            If Sentaku(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To Sentaku(wJNo2).JYU.numMAX
                                    If Sentaku(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        Sentaku(wJNo2).iOPT.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC))
                                        Sentaku(wJNo2).JYU.intDnum(wC) = 0
                                        Sentaku(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If
                        ' Other codes, including placed ones, are left alone.
                        Case Else
                    End Select
                Next i4
            End If
        End If

        ' The room cell is scanned with the same two code groups.
        If RR > 0 Then
            If InRoom(RR).DDHH(iD, iH).intNum(0) > 0 Then
                wC = InRoom(RR).DDHH(iD, iH).intNum(0)
                For i4 = 1 To wC
                    Select Case InRoom2(RR).DDHH(iD, iH).intHOPT(i4)
                        Case 10, 11, 12, 13
                            ' The room scan takes no snapshots.
                            wJNo2 = InRoom(RR).DDHH(iD, iH).intNum(i4)
                            wJNo1 = InRoom2(RR).DDHH(iD, iH).intJnum(i4)
                            If JUGYO(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To JUGYO(wJNo2).JYU.numMAX
                                    If JUGYO(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        JUGYO(wJNo2).iOPT.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC))
                                        JUGYO(wJNo2).JYU.intDnum(wC) = 0
                                        JUGYO(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If
                        ' Elective entries found in the room are reset the same way.
                        Case 30, 31, 32, 33
                            wJNo2 = InRoom(RR).DDHH(iD, iH).intNum(i4)
                            wJNo1 = InRoom2(RR).DDHH(iD, iH).intJnum(i4)
                            If Sentaku(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To Sentaku(wJNo2).JYU.numMAX
                                    If Sentaku(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        Sentaku(wJNo2).iOPT.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC))
                                        Sentaku(wJNo2).JYU.intDnum(wC) = 0
                                        Sentaku(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If

                        Case Else
                    End Select
                Next i4
            End If
        End If                      '教室

        ' The teacher cell is scanned last, with the same rules.
        If TT > 0 Then
            If InTeach(TT).DDHH(iD, iH).intNum(0) > 0 Then
                wC = InTeach(TT).DDHH(iD, iH).intNum(0)
                For i4 = 1 To wC
                    Select Case InTeach2(TT).DDHH(iD, iH).intHOPT(i4)
                        Case 10, 11, 12, 13
                            ' The teacher scan takes no snapshots either.
                            wJNo2 = InTeach(TT).DDHH(iD, iH).intNum(i4)
                            wJNo1 = InTeach2(TT).DDHH(iD, iH).intJnum(i4)
                            If JUGYO(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To JUGYO(wJNo2).JYU.numMAX
                                    If JUGYO(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        JUGYO(wJNo2).iOPT.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(JUGYO(wJNo2).JYU.intDnum(wC), JUGYO(wJNo2).JYU.intHnum(wC))
                                        JUGYO(wJNo2).JYU.intDnum(wC) = 0
                                        JUGYO(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If
                        Case 30, 31, 32, 33
                            wJNo2 = InTeach(TT).DDHH(iD, iH).intNum(i4)
                            wJNo1 = InTeach2(TT).DDHH(iD, iH).intJnum(i4)
                            If Sentaku(wJNo2).JYU.numMAX > 0 Then
                                For wC = 1 To Sentaku(wJNo2).JYU.numMAX
                                    If Sentaku(wJNo2).JYU.intJnum(wC) = wJNo1 Then
                                        Sentaku(wJNo2).iOPT.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC)) = gintKihon.iNM(Sentaku(wJNo2).JYU.intDnum(wC), Sentaku(wJNo2).JYU.intHnum(wC))
                                        Sentaku(wJNo2).JYU.intDnum(wC) = 0
                                        Sentaku(wJNo2).JYU.intHnum(wC) = 0
                                    End If
                                Next wC
                            End If
                        ' Codes outside both groups are left alone.
                        Case Else
                    End Select
                Next i4
            End If
        End If                      '先生
    End Sub
    '-----------------------------------------------------------------------------------------
    '　　JyUGYO()の内容を配置解除する。
    '　　通常授業の場合
    '-----------------------------------------------------------------------------------------
    Sub sOutJ(JJ As Integer)
        ' Removes every placement of regular lesson JJ from all four grids and clears its intDnum
        ' and intHnum. Grid entries are matched on JUGYO(JJ).intNum, not on JJ.
        Dim i4 As Integer, wC As Integer, wD As Integer, wH As Integer, i2 As Integer, i3 As Integer, i5 As Integer
        ' i4, i5, i3 and i2 hold the class, room, subject and teacher indexes.
        Dim wNN2 As Integer
        ' newi(0) counts the surviving entries of one cell, and newi(1 to 10) hold their old
        ' positions.
        Dim newi(10) As Integer

        Dim i1 As Integer
        Dim wLo As Integer

        ' A lesson with no slots is left alone.
        If JUGYO(JJ).JYU.numMAX > 0 Then

            i4 = JUGYO(JJ).CRLT.intC
            i5 = JUGYO(JJ).CRLT.intR
            i3 = JUGYO(JJ).CRLT.intL
            i2 = JUGYO(JJ).CRLT.intT
            wNN2 = JUGYO(JJ).intNum
            ' The lesson's record and its four owners get snapshots once, before any slot changes.
            ItteModosi.sUpDispReg(JUGYO(JJ).CRLT)
            If i4 > 0 Then ItteModosi.sItteC(i4)
            If i5 > 0 Then ItteModosi.sItteR(i5)
            If i3 > 0 Then ItteModosi.sItteL(i3)
            If i2 > 0 Then ItteModosi.sItteT(i2)

            ' Every slot of the lesson is visited, placed or not.
            For i1 = 1 To JUGYO(JJ).JYU.numMAX

                ' The stored day and period are copied out and then zeroed, so the grids below are
                ' cleaned at the copied cell.
                wD = JUGYO(JJ).JYU.intDnum(i1)
                wH = JUGYO(JJ).JYU.intHnum(i1)
                JUGYO(JJ).JYU.intDnum(i1) = 0
                JUGYO(JJ).JYU.intHnum(i1) = 0

                ' Placed codes drop by 10 to the unplaced form. Example: 21 becomes 11 and 23
                ' becomes 13; codes below 20 stay.
                If JUGYO(JJ).JYU.intHOPT(i1) > 19 Then
                    JUGYO(JJ).JYU.intHOPT(i1) = JUGYO(JJ).JYU.intHOPT(i1) - 10
                End If

                ' Slots never placed have day or period 0 and are skipped.
                If wD > 0 And wH > 0 Then
                    '邪魔もののチェック           '授業マスなら
                    If i4 > 0 Then
                        ' newi is cleared for each grid, so positions found in one grid never leak
                        ' into the next.
                        Array.Clear(newi, 0, newi.Length) '配列をクリア
                        ' An empty class cell is skipped.
                        If InClass(i4).DDHH(wD, wH).intNum(0) > 0 Then
                            ' wLo keeps the old count for the scan and for sCutTail.
                            wLo = InClass(i4).DDHH(wD, wH).intNum(0)
                            For wC = 1 To wLo
                                ' Every entry with the lesson's number is removed, not only the
                                ' first, unlike sOutKakutei.
                                If InClass(i4).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                    ' Only a regular entry (code below 29) is removed; an elective
                                    ' with the same number stays.
                                    If InClass2(i4).DDHH(wD, wH).intHOPT(wC) < 29 Then
                                        ' Setting the number to 0 makes the survivor test below
                                        ' drop the entry.
                                        InClass(i4).DDHH(wD, wH).intNum(wC) = 0
                                        ' The removed entry's code takes the class cell option for
                                        ' now; the compaction or sCutTail overwrites it.
                                        InClass2(i4).DDHH(wD, wH).intHOPT(wC) = Class_Renamed(i4).iOPT.iNM(wD, wH)
                                    End If
                                End If
                                ' Entries whose number is 0 after this test are dropped from the
                                ' cell.
                                If InClass(i4).DDHH(wD, wH).intNum(wC) > 0 Then
                                    ' newi collects the positions of surviving entries. The count
                                    ' stops rising at 10, so newi(10) is never exceeded.
                                    newi(0) = newi(0) - (newi(0) < 10)
                                    ' Example: entries A, X, B with X removed give newi(0) 2,
                                    ' newi(1) 1 and newi(2) 3.
                                    newi(newi(0)) = wC
                                End If
                            Next wC
                            If newi(0) > 0 Then
                                ' Survivors are copied down to positions 1 to newi(0), keeping
                                ' their order.
                                For wC = 1 To newi(0)
                                    ' Copying in rising order works because newi(wC) is never
                                    ' below wC, so no source is overwritten before it is read.
                                    InClass(i4).DDHH(wD, wH).intNum(wC) = InClass(i4).DDHH(wD, wH).intNum(newi(wC))
                                    InClass(i4).DDHH(wD, wH).intKnum(wC) = InClass(i4).DDHH(wD, wH).intKnum(newi(wC))
                                    InClass2(i4).DDHH(wD, wH).intJnum(wC) = InClass2(i4).DDHH(wD, wH).intJnum(newi(wC))
                                    InClass2(i4).DDHH(wD, wH).intHOPT(wC) = InClass2(i4).DDHH(wD, wH).intHOPT(newi(wC))
                                Next wC
                            End If
                            ' sCutTail clears positions newi(0) + 1 to wLo and stores the new
                            ' count. With no survivor every position is cleared and the count
                            ' becomes 0.
                            sCutTail(InClass(i4).DDHH(wD, wH), InClass2(i4).DDHH(wD, wH), newi(0), wLo, Class_Renamed(i4).iOPT.iNM(wD, wH))
                        End If
                    End If

                    '邪魔もののチェック           　　　'教室マスなら
                    If i5 > 0 Then
                        ' The room cell is compacted the same way.
                        Array.Clear(newi, 0, newi.Length) '配列をクリア
                        If InRoom(i5).DDHH(wD, wH).intNum(0) > 0 Then
                            wLo = InRoom(i5).DDHH(wD, wH).intNum(0)
                            For wC = 1 To wLo
                                If InRoom(i5).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                    If InRoom2(i5).DDHH(wD, wH).intHOPT(wC) < 29 Then
                                        InRoom(i5).DDHH(wD, wH).intNum(wC) = 0
                                        ' A removed room entry takes the room cell option until it
                                        ' is overwritten.
                                        InRoom2(i5).DDHH(wD, wH).intHOPT(wC) = Room(i5).iOPT.iNM(wD, wH)
                                    End If
                                End If
                                If InRoom(i5).DDHH(wD, wH).intNum(wC) > 0 Then
                                    newi(0) = newi(0) - (newi(0) < 10)
                                    newi(newi(0)) = wC
                                End If
                            Next wC
                            If newi(0) > 0 Then
                                For wC = 1 To newi(0)
                                    InRoom(i5).DDHH(wD, wH).intNum(wC) = InRoom(i5).DDHH(wD, wH).intNum(newi(wC))
                                    InRoom(i5).DDHH(wD, wH).intKnum(wC) = InRoom(i5).DDHH(wD, wH).intKnum(newi(wC))
                                    InRoom2(i5).DDHH(wD, wH).intJnum(wC) = InRoom2(i5).DDHH(wD, wH).intJnum(newi(wC))
                                    InRoom2(i5).DDHH(wD, wH).intHOPT(wC) = InRoom2(i5).DDHH(wD, wH).intHOPT(newi(wC))
                                Next wC
                            End If
                            ' The room, subject and teacher tails get code 0.
                            sCutTail(InRoom(i5).DDHH(wD, wH), InRoom2(i5).DDHH(wD, wH), newi(0), wLo, 0)
                        End If
                    End If

                    '邪魔もののチェック           　　　'科目マスなら
                    If i3 > 0 Then
                        ' The subject cell follows the same steps.
                        Array.Clear(newi, 0, newi.Length) '配列をクリア
                        If InLesson(i3).DDHH(wD, wH).intNum(0) > 0 Then
                            wLo = InLesson(i3).DDHH(wD, wH).intNum(0)
                            For wC = 1 To wLo
                                If InLesson(i3).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                    If InLesson2(i3).DDHH(wD, wH).intHOPT(wC) < 29 Then
                                        InLesson(i3).DDHH(wD, wH).intNum(wC) = 0
                                        ' A removed subject entry takes the subject cell option
                                        ' until it is overwritten.
                                        InLesson2(i3).DDHH(wD, wH).intHOPT(wC) = Lesson(i3).iOPT.iNM(wD, wH)
                                    End If
                                End If
                                If InLesson(i3).DDHH(wD, wH).intNum(wC) > 0 Then
                                    newi(0) = newi(0) - (newi(0) < 10)
                                    newi(newi(0)) = wC
                                End If
                            Next wC
                            If newi(0) > 0 Then
                                For wC = 1 To newi(0)
                                    InLesson(i3).DDHH(wD, wH).intNum(wC) = InLesson(i3).DDHH(wD, wH).intNum(newi(wC))
                                    InLesson(i3).DDHH(wD, wH).intKnum(wC) = InLesson(i3).DDHH(wD, wH).intKnum(newi(wC))
                                    InLesson2(i3).DDHH(wD, wH).intJnum(wC) = InLesson2(i3).DDHH(wD, wH).intJnum(newi(wC))
                                    InLesson2(i3).DDHH(wD, wH).intHOPT(wC) = InLesson2(i3).DDHH(wD, wH).intHOPT(newi(wC))
                                Next wC
                            End If
                            ' The subject tail is cleared to 0.
                            sCutTail(InLesson(i3).DDHH(wD, wH), InLesson2(i3).DDHH(wD, wH), newi(0), wLo, 0)
                        End If
                    End If

                    '邪魔もののチェック           　　　'先生マスなら
                    If i2 > 0 Then
                        ' The teacher cell is compacted last.
                        Array.Clear(newi, 0, newi.Length) '配列をクリア
                        If InTeach(i2).DDHH(wD, wH).intNum(0) > 0 Then
                            wLo = InTeach(i2).DDHH(wD, wH).intNum(0)
                            For wC = 1 To wLo
                                If InTeach(i2).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                    If InTeach2(i2).DDHH(wD, wH).intHOPT(wC) < 29 Then
                                        InTeach(i2).DDHH(wD, wH).intNum(wC) = 0
                                        ' A removed teacher entry takes the teacher cell option
                                        ' until it is overwritten.
                                        InTeach2(i2).DDHH(wD, wH).intHOPT(wC) = Teach(i2).iOPT.iNM(wD, wH)
                                    End If
                                End If
                                If InTeach(i2).DDHH(wD, wH).intNum(wC) > 0 Then
                                    newi(0) = newi(0) - (newi(0) < 10)
                                    newi(newi(0)) = wC
                                End If
                            Next wC
                            If newi(0) > 0 Then
                                For wC = 1 To newi(0)
                                    InTeach(i2).DDHH(wD, wH).intNum(wC) = InTeach(i2).DDHH(wD, wH).intNum(newi(wC))
                                    InTeach(i2).DDHH(wD, wH).intKnum(wC) = InTeach(i2).DDHH(wD, wH).intKnum(newi(wC))
                                    InTeach2(i2).DDHH(wD, wH).intJnum(wC) = InTeach2(i2).DDHH(wD, wH).intJnum(newi(wC))
                                    InTeach2(i2).DDHH(wD, wH).intHOPT(wC) = InTeach2(i2).DDHH(wD, wH).intHOPT(newi(wC))
                                Next wC
                            End If
                            ' The teacher tail is cleared to 0.
                            sCutTail(InTeach(i2).DDHH(wD, wH), InTeach2(i2).DDHH(wD, wH), newi(0), wLo, 0)
                        End If
                    End If

                End If
            Next i1
        End If
    End Sub

    '-----------------------------------------------------------------------------------------
    '　　Sentaku(SS)の内容を配置解除する。ＪＵＧＹＯ（）には影響は出ないルーティン
    '------------------------------------------------------------------------------------------
    Sub sOutS(SS As Integer, J1 As Integer)
        ' Removes elective SS from the grids for member J1 only, or for every member when J1 is 0,
        ' then clears intDnum and intHnum. JUGYO is not touched.
        Dim i4 As Integer, wC As Integer, wD As Integer, wH As Integer, i3 As Integer, i5 As Integer, iC1 As Integer
        ' wNN2 is the elective's number as stored in the grids.
        Dim wNN2 As Integer
        Dim newi(10) As Integer

        Dim i1 As Integer
        Dim wLo As Integer

        ' inS and inE bound the members handled.
        Dim inS As Integer
        Dim inE As Integer
        Dim i2 As Integer

        ' A nonzero J1 handles that one member.
        inS = J1
        inE = J1
        ' J1 = 0 selects every member.
        If J1 = 0 Then
            inS = 1
            ' Example: intCRLTMAX 3 and J1 0 handle members 1 to 3.
            inE = Sentaku(SS).intCRLTMAX
        End If

        ' An elective with no slots is left alone.
        If Sentaku(SS).JYU.numMAX > 0 Then
            ' Each member cleans its own four cells at every placed slot.
            For iC1 = inS To inE

                ' The member's own four indexes pick the cells.
                i4 = Sentaku(SS).CRLT(iC1).intC
                i5 = Sentaku(SS).CRLT(iC1).intR
                i3 = Sentaku(SS).CRLT(iC1).intL
                i2 = Sentaku(SS).CRLT(iC1).intT
                ' All members use the elective's intNum as their grid entry number.
                wNN2 = Sentaku(SS).intNum
                ' Snapshots are taken for each member before its cells change.
                ItteModosi.sUpDispReg(Sentaku(SS).CRLT(iC1))
                If i4 > 0 Then ItteModosi.sItteC(i4)
                If i5 > 0 Then ItteModosi.sItteR(i5)
                If i3 > 0 Then ItteModosi.sItteL(i3)
                If i2 > 0 Then ItteModosi.sItteT(i2)

                ' Every slot is visited for each member; the member's jFlg is not consulted.
                For i1 = 1 To Sentaku(SS).JYU.numMAX

                    ' The stored day and period are only read here, so each later member finds the
                    ' same cells.
                    wD = Sentaku(SS).JYU.intDnum(i1)
                    wH = Sentaku(SS).JYU.intHnum(i1)

                    ' Only the first member pass sees a code above 39, so each placed code drops
                    ' by 10 exactly once.
                    If Sentaku(SS).JYU.intHOPT(i1) > 39 Then
                        Sentaku(SS).JYU.intHOPT(i1) = Sentaku(SS).JYU.intHOPT(i1) - 10
                    End If

                    ' Slots never placed have day or period 0 and are skipped.
                    If wD > 0 And wH > 0 Then
                        '邪魔もののチェック           '授業マスなら
                        If i4 > 0 Then
                            Array.Clear(newi, 0, newi.Length) '配列をクリア
                            ' An empty class cell is skipped.
                            If InClass(i4).DDHH(wD, wH).intNum(0) > 0 Then
                                wLo = InClass(i4).DDHH(wD, wH).intNum(0)
                                For wC = 1 To wLo
                                    If InClass(i4).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                        ' Only an elective entry (code above 29) is removed.
                                        If InClass2(i4).DDHH(wD, wH).intHOPT(wC) > 29 Then
                                            ' All matching elective entries in the cell are
                                            ' removed, not only the first.
                                            InClass(i4).DDHH(wD, wH).intNum(wC) = 0
                                            ' The removed entry takes the class cell option until
                                            ' the compaction or sCutTail overwrites it.
                                            InClass2(i4).DDHH(wD, wH).intHOPT(wC) = Class_Renamed(i4).iOPT.iNM(wD, wH)
                                        End If
                                    End If
                                    If InClass(i4).DDHH(wD, wH).intNum(wC) > 0 Then
                                        newi(0) = newi(0) - (newi(0) < 10)
                                        newi(newi(0)) = wC
                                    End If
                                Next wC
                                If newi(0) > 0 Then
                                    For wC = 1 To newi(0)
                                        InClass(i4).DDHH(wD, wH).intNum(wC) = InClass(i4).DDHH(wD, wH).intNum(newi(wC))
                                        InClass(i4).DDHH(wD, wH).intKnum(wC) = InClass(i4).DDHH(wD, wH).intKnum(newi(wC))
                                        InClass2(i4).DDHH(wD, wH).intJnum(wC) = InClass2(i4).DDHH(wD, wH).intJnum(newi(wC))
                                        InClass2(i4).DDHH(wD, wH).intHOPT(wC) = InClass2(i4).DDHH(wD, wH).intHOPT(newi(wC))
                                    Next wC
                                End If
                                ' The class tail takes the class cell option, as in sOutJ.
                                sCutTail(InClass(i4).DDHH(wD, wH), InClass2(i4).DDHH(wD, wH), newi(0), wLo, Class_Renamed(i4).iOPT.iNM(wD, wH))
                            End If
                        End If

                        '邪魔もののチェック           　　　'教室マスなら
                        If i5 > 0 Then
                            ' The room cell is compacted the same way.
                            Array.Clear(newi, 0, newi.Length) '配列をクリア
                            If InRoom(i5).DDHH(wD, wH).intNum(0) > 0 Then
                                wLo = InRoom(i5).DDHH(wD, wH).intNum(0)
                                For wC = 1 To wLo
                                    If InRoom(i5).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                        ' A regular entry with the same number is kept.
                                        If InRoom2(i5).DDHH(wD, wH).intHOPT(wC) > 29 Then
                                            InRoom(i5).DDHH(wD, wH).intNum(wC) = 0
                                            InRoom2(i5).DDHH(wD, wH).intHOPT(wC) = Room(i5).iOPT.iNM(wD, wH)
                                        End If
                                    End If
                                    If InRoom(i5).DDHH(wD, wH).intNum(wC) > 0 Then
                                        newi(0) = newi(0) - (newi(0) < 10)
                                        newi(newi(0)) = wC
                                    End If
                                Next wC
                                If newi(0) > 0 Then
                                    For wC = 1 To newi(0)
                                        InRoom(i5).DDHH(wD, wH).intNum(wC) = InRoom(i5).DDHH(wD, wH).intNum(newi(wC))
                                        InRoom(i5).DDHH(wD, wH).intKnum(wC) = InRoom(i5).DDHH(wD, wH).intKnum(newi(wC))
                                        InRoom2(i5).DDHH(wD, wH).intJnum(wC) = InRoom2(i5).DDHH(wD, wH).intJnum(newi(wC))
                                        InRoom2(i5).DDHH(wD, wH).intHOPT(wC) = InRoom2(i5).DDHH(wD, wH).intHOPT(newi(wC))
                                    Next wC
                                End If
                                ' The room tail is cleared to 0.
                                sCutTail(InRoom(i5).DDHH(wD, wH), InRoom2(i5).DDHH(wD, wH), newi(0), wLo, 0)
                            End If
                        End If

                        '邪魔もののチェック           　　　'科目マスなら
                        If i3 > 0 Then
                            ' The subject cell follows the same steps.
                            Array.Clear(newi, 0, newi.Length) '配列をクリア
                            If InLesson(i3).DDHH(wD, wH).intNum(0) > 0 Then
                                wLo = InLesson(i3).DDHH(wD, wH).intNum(0)
                                For wC = 1 To wLo
                                    If InLesson(i3).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                        If InLesson2(i3).DDHH(wD, wH).intHOPT(wC) > 29 Then
                                            InLesson(i3).DDHH(wD, wH).intNum(wC) = 0
                                            InLesson2(i3).DDHH(wD, wH).intHOPT(wC) = Lesson(i3).iOPT.iNM(wD, wH)
                                        End If
                                    End If
                                    If InLesson(i3).DDHH(wD, wH).intNum(wC) > 0 Then
                                        newi(0) = newi(0) - (newi(0) < 10)
                                        newi(newi(0)) = wC
                                    End If
                                Next wC
                                If newi(0) > 0 Then
                                    For wC = 1 To newi(0)
                                        InLesson(i3).DDHH(wD, wH).intNum(wC) = InLesson(i3).DDHH(wD, wH).intNum(newi(wC))
                                        InLesson(i3).DDHH(wD, wH).intKnum(wC) = InLesson(i3).DDHH(wD, wH).intKnum(newi(wC))
                                        InLesson2(i3).DDHH(wD, wH).intJnum(wC) = InLesson2(i3).DDHH(wD, wH).intJnum(newi(wC))
                                        InLesson2(i3).DDHH(wD, wH).intHOPT(wC) = InLesson2(i3).DDHH(wD, wH).intHOPT(newi(wC))
                                    Next wC
                                End If
                                ' The subject tail is cleared to 0.
                                sCutTail(InLesson(i3).DDHH(wD, wH), InLesson2(i3).DDHH(wD, wH), newi(0), wLo, 0)
                            End If
                        End If

                        '邪魔もののチェック           　　　'先生マスなら
                        If i2 > 0 Then
                            ' The teacher cell is compacted last.
                            Array.Clear(newi, 0, newi.Length) '配列をクリア
                            If InTeach(i2).DDHH(wD, wH).intNum(0) > 0 Then
                                wLo = InTeach(i2).DDHH(wD, wH).intNum(0)
                                For wC = 1 To wLo
                                    If InTeach(i2).DDHH(wD, wH).intNum(wC) = wNN2 Then
                                        If InTeach2(i2).DDHH(wD, wH).intHOPT(wC) > 29 Then
                                            InTeach(i2).DDHH(wD, wH).intNum(wC) = 0
                                            InTeach2(i2).DDHH(wD, wH).intHOPT(wC) = Teach(i2).iOPT.iNM(wD, wH)
                                        End If
                                    End If
                                    If InTeach(i2).DDHH(wD, wH).intNum(wC) > 0 Then
                                        newi(0) = newi(0) - (newi(0) < 10)
                                        newi(newi(0)) = wC
                                    End If
                                Next wC
                                If newi(0) > 0 Then
                                    For wC = 1 To newi(0)
                                        InTeach(i2).DDHH(wD, wH).intNum(wC) = InTeach(i2).DDHH(wD, wH).intNum(newi(wC))
                                        InTeach(i2).DDHH(wD, wH).intKnum(wC) = InTeach(i2).DDHH(wD, wH).intKnum(newi(wC))
                                        InTeach2(i2).DDHH(wD, wH).intJnum(wC) = InTeach2(i2).DDHH(wD, wH).intJnum(newi(wC))
                                        InTeach2(i2).DDHH(wD, wH).intHOPT(wC) = InTeach2(i2).DDHH(wD, wH).intHOPT(newi(wC))
                                    Next wC
                                End If
                                ' The teacher tail is cleared to 0.
                                sCutTail(InTeach(i2).DDHH(wD, wH), InTeach2(i2).DDHH(wD, wH), newi(0), wLo, 0)
                            End If
                        End If

                    End If
                Next i1
            Next iC1
            ' Days and periods are cleared only after all members are done, because every member
            ' reads the same intDnum and intHnum to find its cells.
            For i1 = 1 To Sentaku(SS).JYU.numMAX
                ' Final pass over all slots, once every member is done.
                wD = Sentaku(SS).JYU.intDnum(i1)
                wH = Sentaku(SS).JYU.intHnum(i1)
                ' From here every slot of the elective counts as not placed.
                Sentaku(SS).JYU.intDnum(i1) = 0
                Sentaku(SS).JYU.intHnum(i1) = 0
            Next i1
        End If
    End Sub

    '------------------------------------------------------------------------------------------
    '　　選択可能なものフラグをセットする
    '------------------------------------------------------------------------------------------
    Sub sCutTail(ByRef D As tblINDH, ByRef D2 As tblINDH2, ByVal Cnt As Integer, ByVal wLo As Integer, ByVal HOPT As Integer)
        ' Clears the entries Cnt + 1 to wLo left behind once the survivors are moved down, gives
        ' them the free-cell code HOPT, and stores the new count Cnt.
        For wC = Cnt + 1 To wLo
            ' When Cnt is already wLo or more, the loop runs no times and only the count is
            ' stored.
            D.intNum(wC) = 0
            D.intKnum(wC) = 0
            D2.intJnum(wC) = 0
            ' HOPT is the code a freed position takes: the class cell option or 0, as the callers
            ' pass it.
            D2.intHOPT(wC) = HOPT
        Next wC
        ' Example: Cnt 2 and wLo 3 clear position 3 and store count 2.
        D.intNum(0) = Cnt
    End Sub
    ''' <summary>
    ''' Example: Lockflg 99 changes no digit at all and only sets gintUpdateFlg.
    ''' </summary>
    Sub sAllFlgSET(ByVal Lockflg As Integer, ByRef strSW As String)

        ' iLock holds two flags, the units digit and the tens digit. Each digit of Lockflg that is
        ' 0 or 1 sets the matching digit; any other digit, shown by mask 9, leaves it. strSW picks
        ' C, R, L or T, or all four when empty.
        Dim i1 As Integer
        ' In VB.NET both are Integer. mask1 holds 0 or 1 and mask2 holds 0 or 10; 9 in either
        ' means that digit is left as it is.
        Dim mask1, mask2 As Integer

        ' Example: Lockflg = 10 gives mask1 0 and mask2 10, so an iLock of 1 becomes 0, then 10.
        i1 = Lockflg Mod 10
        ' Example: Lockflg 11 gives a units digit of 1, so mask1 is 1.
        If i1 = 0 Or i1 = 1 Then
            mask1 = i1
        Else
            ' Example: Lockflg 15 gives a units digit of 5, so mask1 is 9 and the units digit is
            ' left alone.
            mask1 = 9
        End If

        ' Int of Lockflg / 10 takes the tens digit. Example: Lockflg = 12 gives mask1 9 and mask2
        ' 10, so an iLock of 1 becomes 11.
        i1 = Int(Lockflg / 10)
        ' Int rounds down, so Lockflg 15 gives 1 here and mask2 becomes 10.
        If i1 = 0 Or i1 = 1 Then
            mask2 = i1 * 10
        Else
            ' Example: Lockflg 25 gives 2, so mask2 is 9 and the tens digit is left alone.
            mask2 = 9
        End If
        ' gintUpdateFlg is set before any argument is looked at.
        gintUpdateFlg = 1

        ' Any other strSW, such as "X", changes no record.
        If strSW = "" Or strSW = "C" Then
            ' A count of 0 skips the records of that kind.
            If gintClass > 0 Then
                For i1 = 1 To gintClass
                    ' Int(iLock / 10) * 10 keeps the tens and above. Example: iLock 11 with mask1
                    ' 0 gives 10.
                    If mask1 <> 9 Then Class_Renamed(i1).iLock = Int(Class_Renamed(i1).iLock / 10) * 10 + mask1
                    ' Mod binds tighter than +, so this is mask2 + (iLock Mod 10).
                    If mask2 <> 9 Then Class_Renamed(i1).iLock = mask2 + Class_Renamed(i1).iLock Mod 10
                Next i1
            End If
        End If

        ' Rooms follow the same two steps.
        If strSW = "" Or strSW = "R" Then
            If gintRoom > 0 Then
                For i1 = 1 To gintRoom
                    ' Example: a room iLock of 10 with mask1 1 becomes 11.
                    If mask1 <> 9 Then Room(i1).iLock = Int(Room(i1).iLock / 10) * 10 + mask1
                    If mask2 <> 9 Then Room(i1).iLock = mask2 + Room(i1).iLock Mod 10
                Next i1
            End If
        End If

        ' Subjects follow the same two steps.
        If strSW = "" Or strSW = "L" Then
            If gintLesson > 0 Then
                For i1 = 1 To gintLesson
                    If mask1 <> 9 Then Lesson(i1).iLock = Int(Lesson(i1).iLock / 10) * 10 + mask1
                    If mask2 <> 9 Then Lesson(i1).iLock = mask2 + Lesson(i1).iLock Mod 10
                Next i1
            End If
        End If

        ' Teachers follow the same two steps.
        If strSW = "" Or strSW = "T" Then
            If gintTeach > 0 Then
                For i1 = 1 To gintTeach
                    ' The units step runs before the tens step, so the tens step sees the new
                    ' units digit.
                    If mask1 <> 9 Then Teach(i1).iLock = Int(Teach(i1).iLock / 10) * 10 + mask1
                    If mask2 <> 9 Then Teach(i1).iLock = mask2 + Teach(i1).iLock Mod 10
                Next i1
            End If
        End If

    End Sub
    ''' <summary>
    ''' For Lockflg 0 or 10, sets the tens digit and keeps the units digit only when it is 1; any
    ''' other units digit becomes 0. Other Lockflg values change nothing but gintUpdateFlg. Example:
    ''' Lockflg = 0 turns 11 into 1 and 12 into 0.
    ''' </summary>
    Sub sAllFlgSET2(ByVal Lockflg As Integer)

        ' i1 walks each record kind from 1 to its count.
        Dim i1 As Integer

        ' gintUpdateFlg is set even when Lockflg is rejected below.
        gintUpdateFlg = 1
        ' Only 0 and 10 are accepted; for example, 1 changes nothing.
        If Lockflg = 0 Or Lockflg = 10 Then
            If gintClass > 0 Then
                For i1 = 1 To gintClass
                    ' Only a units digit of exactly 1 is kept. Example: Lockflg 10 turns 1 into 11
                    ' and 0 into 10.
                    If Class_Renamed(i1).iLock Mod 10 = 1 Then
                        Class_Renamed(i1).iLock = Lockflg + 1
                    Else
                        ' Example: Lockflg 0 turns 12 into 0.
                        Class_Renamed(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            ' Rooms follow the same rule.
            If gintRoom > 0 Then
                For i1 = 1 To gintRoom
                    If Room(i1).iLock Mod 10 = 1 Then
                        Room(i1).iLock = Lockflg + 1
                    Else
                        Room(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            If gintLesson > 0 Then
                For i1 = 1 To gintLesson
                    If Lesson(i1).iLock Mod 10 = 1 Then
                        Lesson(i1).iLock = Lockflg + 1
                    Else
                        Lesson(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            ' Teachers follow the same rule.
            If gintTeach > 0 Then
                For i1 = 1 To gintTeach
                    If Teach(i1).iLock Mod 10 = 1 Then
                        Teach(i1).iLock = Lockflg + 1
                    Else
                        Teach(i1).iLock = Lockflg
                    End If
                Next i1
            End If

        End If

    End Sub
    ''' <summary>
    ''' For Lockflg 0 or 1, sets the units digit; any iLock of 10 or more keeps a tens digit of 1.
    ''' Other values change nothing but gintUpdateFlg. Example: Lockflg = 0 turns 25 into 10.
    ''' </summary>
    Sub sAllFlgSET3(ByVal Lockflg As Integer)

        ' i1 walks each record kind from 1 to its count.
        Dim i1 As Integer

        ' gintUpdateFlg is set whatever Lockflg is.
        gintUpdateFlg = 1
        ' Only 0 and 1 are accepted; for example, 10 changes nothing.
        If Lockflg = 0 Or Lockflg = 1 Then

            If gintClass > 0 Then
                For i1 = 1 To gintClass
                    ' Example: Lockflg 1 turns 10 into 11 and 5 into 1.
                    If Class_Renamed(i1).iLock >= 10 Then
                        ' Any iLock of 10 or more, even 25, ends with a tens digit of 1.
                        Class_Renamed(i1).iLock = Lockflg + 10
                    Else
                        ' Below 10 the old value is replaced by Lockflg alone.
                        Class_Renamed(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            ' Rooms follow the same rule.
            If gintRoom > 0 Then
                For i1 = 1 To gintRoom
                    If Room(i1).iLock >= 10 Then
                        Room(i1).iLock = Lockflg + 10
                    Else
                        Room(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            If gintLesson > 0 Then
                For i1 = 1 To gintLesson
                    If Lesson(i1).iLock >= 10 Then
                        Lesson(i1).iLock = Lockflg + 10
                    Else
                        Lesson(i1).iLock = Lockflg
                    End If
                Next i1
            End If

            ' Teachers follow the same rule.
            If gintTeach > 0 Then
                For i1 = 1 To gintTeach
                    If Teach(i1).iLock >= 10 Then
                        Teach(i1).iLock = Lockflg + 10
                    Else
                        Teach(i1).iLock = Lockflg
                    End If
                Next i1
            End If

        End If

    End Sub



End Module
