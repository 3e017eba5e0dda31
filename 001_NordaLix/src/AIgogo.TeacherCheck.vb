''' <summary>
''' Decides whether teacher TT may be given a class at day iD, period iH, and returns 0 or one of
''' the NG codes listed above. Hard rejections (model mask, subject or course mask on an occupied
''' slot, generic mask, forbidden period, per-day maximum) jump straight to Chk99. Softer findings
''' (slot already taken, run too long, too few daily hours) stay in goto50, where a later check may
''' replace them. The function only reads shared state: InTeach and InTeach2 hold each teacher's
''' classes by day and period, Jugyo or Sentaku turn a slot into a lesson, and
''' Lesson(...).intNOCount decides whether that lesson counts. Global gint* settings and the
''' per-teacher Teach(TT) options switch each check on or off.
''' </summary>
Module AIgogo
    '********************************************************************************************************
    '　□機能：講師への授業配当チェック
    '　□引数：　　TT（in），iD（in），iH（in）。
    ''      : goto50=0:  OK
    ''      :     =10: NG 不可の曜限
    ''      :     =22: NG 講師が既にいる
    ''      :     =32: NG 授業数のMAXを越える
    ''      :     =33: NG 連続コマ数オーバー
    ''      :     =35: NG ＝指定時数にならない＝
    ''      :     =51: NG 汎用フラグによる授業の禁止
    ''      :     =52: NG モデル指定（講師）
    ''      :     =53: NG ＞ｘ指定担当科目以外＜
    ''      :     =54: NG ＞ｘ指定担当課程以外＜
    '********************************************************************************************************

    Public Function fChkTeacher(ByRef TT As Integer, ByRef iD As Integer, ByRef iH As Integer) As Integer

        Dim A As Integer
        Dim k As Integer, i As Integer, xH As Integer
        Dim cntT As Integer, cntH As Integer, jTKNmask As Integer
        Dim M As Integer, Lcnt As Integer, intLsn As Integer

        Dim LS(100) As Integer '２／３修正
        Dim KS(100) As Integer '２／３修正
        Dim HV As Integer, sMAXN As Integer

        Dim bMASK As Boolean

        ' goto50 carries the result code through every check and is returned at Chk99. l3KT is
        ' reused, first as the run length in the consecutive check and then as the usable-period
        ' count in the daily-hours check. L0KT counts morning periods.
        Dim goto50 As Integer, l3KT As Integer, L0KT As Integer, x3 As Integer
        Dim jiKT As Integer, mfrtKT As Integer, dsKT As Integer, ruiKT As Integer, intSN As Integer

        'モデル指定（講師）
        If gintTeachMASK > 0 And Teach(TT).optMASK > 0 Then
            goto50 = 52     'モデル指定（講師)
            GoTo Chk99
        End If

        ' Only when the slot already holds a class for TT is that class (intNum(1), with its HOPT
        ' and Jnum) passed to fintMSKCls and fintMSKLsn. A return of 1 from either gives 53 or 54
        ' respectively.
        If InTeach(TT).DDHH(iD, iH).intNum(0) > 0 Then
            '上書き
            '20120924
            If fintMSKCls(InTeach(TT).DDHH(iD, iH).intNum(1), InTeach2(TT).DDHH(iD, iH).intHOPT(1), InTeach2(TT).DDHH(iD, iH).intJnum(1)) = 1 Then
                goto50 = 53     'ｘ指定担当科目以外
                GoTo Chk99      'CHKにない
            End If
            If fintMSKLsn(InTeach(TT).DDHH(iD, iH).intNum(1), InTeach2(TT).DDHH(iD, iH).intHOPT(1), InTeach2(TT).DDHH(iD, iH).intJnum(1)) = 1 Then
                goto50 = 54     'ｘ指定担当"課程"以外
                GoTo Chk99      'CHKにない
            End If
        End If


        ' Codes set from here on either end the function at once through Chk99 or stay pending for
        ' later checks to replace.
        goto50 = 0

        '汎用フラグによる授業の禁止（講師のみに設定)
        If gintMASK.iNM(0, 0) > 0 And gintMASK.iNM(iD, iH) > 0 And iD > 0 And iH > 0 Then
            goto50 = 51     '汎用フラグによる授業の禁止（講師のみのエラー）
            GoTo Chk99      'CHKにない
        End If
        '修正の9/8
        If goto50 > 0 Then GoTo Chk99

        xH = iH

        ' cntH is the number of periods being placed and is fixed at one, so every range iH to iH
        ' + cntH - 1 below covers only the target period.
        cntH = 1

        '「不可曜限」のチェック
        If Teach(TT).iOPT.iNM(iD, xH) > 89 Then
            goto50 = 10        '90以上の場合は×（「不可」が当確定）
            GoTo Chk99
        End If

        Dim dlG As Integer, dsG As Integer
        Dim mfrtG As Integer, msecG As Integer

        ' There is no jump here: 22 only marks the slot as taken, and the max-count, run-length
        ' and daily-hours checks below may still replace it with 32, 33 or 35.
        If InTeach(TT).DDHH(iD, xH).intNum(0) >= 1 Then
            goto50 = 22         '講師が既にいる場合は分割指定の講師不足とみなす
        End If

        ' The teacher's own per-day maximum takes priority, and zero or less falls back to the
        ' global gintOPTMAX. If that is also zero or less, the max check is skipped.
        Lcnt = Teach(TT).optMAX
        If Lcnt <= 0 Then
            Lcnt = gintOPTMAX
        End If

        '授業数のMAXを越えないかチェックする

        If Teach(TT).strZoku5 <> "非常勤" And Lcnt > 0 Then

            ' cntT counts the classes TT already has on day iD outside the target range, leaving
            ' out lessons whose intNOCount is nonzero. A teacher whose strZoku5 is "非常勤" skips
            ' this whole count.
            cntT = 0
            For i = 1 To gintHour
                If InTeach(TT).DDHH(iD, i).intNum(0) > 0 And (Not (i >= iH And i <= iH + cntH - 1)) Then
                    '同じ曜日内（両隣を連続としている）
                    '連続のカウントには、上書きされているものも含む。
                    If InTeach2(TT).DDHH(iD, i).intHOPT(1) < 29 Then
                        'チェック中の講義より、課程を得る。
                        '20011210
                        intLsn = Jugyo(InTeach(TT).DDHH(iD, i).intNum(1)).CRLT.intL  '２／３修正
                    Else
                        '特殊コマを加えてチェック20011210
                        intSN = InTeach(TT).DDHH(iD, i).intNum(1)
                        ' For HOPT(1) of 29 or more, the slot number indexes Sentaku rather than
                        ' Jugyo, and the lesson comes from the CRLT entry whose teacher is TT.
                        For k = 1 To Sentaku(intSN).intCRLTMAX
                            If Sentaku(intSN).CRLT(k).intT = TT Then
                                intLsn = Sentaku(intSN).CRLT(k).intL
                                Exit For
                            End If
                        Next k
                    End If

                    If Lesson(intLsn).intNOCount = 0 Then
                        cntT = cntT + 1
                    End If

                ElseIf InTeach(TT).DDHH(iD, i).intNum(0) > 0 And _
                        (i >= iH And i <= iH + cntH - 1) Then
                    i = i
                End If

            Next i

            ' Example: with Lcnt = 4 and four counted classes elsewhere that day, 4 + 1 > 4, so 32
            ' is returned at once; with three the total is 4 and the check passes. At this point
            ' goto50 can only be 0 or 22, so the Case branch is the one that applies.
            If cntT + cntH > Lcnt Then
                If goto50 <= 24 Then
                    Select Case goto50
                        Case 0, 20, 22, 24
                            goto50 = 32
                            GoTo Chk99
                    End Select
                End If
                If goto50 = 27 Or goto50 = 62 Or goto50 = 63 Then
                    goto50 = 32
                    GoTo Chk99
                End If
                i = i
            End If

        End If

        '追加分（連続制限なしの場合）20000417
        If (Teach(TT).optRENZOK = 0) And (gintOPTREN > 0) Then

            ' Same-day mode: l3KT becomes the length of the unbroken run of counted classes that
            ' would include iH.
            If gintOBIFLG <= 0 Then

                '新講座入力チェックの１
                l3KT = 0
                jiKT = iH
                mfrtKT = iH + cntH - 1
                If iH > 1 Then
                    ' Walks back from iH. The target adds cntH, each earlier occupied period with
                    ' a counted lesson adds one, and the walk stops at the first empty period or
                    ' uncounted lesson.
                    For dsKT = iH To 1 Step -1

                        ' Unless gintOPTRENBRK is set, reaching period gintHiruyasumi ends the
                        ' backward walk before that period is counted. Together with the forward
                        ' stop at gintHiruyasumi + 1, this splits a run at that boundary.
                        If dsKT <> iH And dsKT = gintHiruyasumi And gintOPTRENBRK = 0 Then
                            GoTo exitsn1
                        End If


                        If InTeach(TT).DDHH(iD, dsKT).intNum(0) > 0 Or dsKT = iH Then

                            If InTeach2(TT).DDHH(iD, dsKT).intHOPT(1) < 29 Then
                                intLsn = Jugyo(InTeach(TT).DDHH(iD, dsKT).intNum(1)).CRLT.intL  '２／３修正

                            Else
                                '特殊コマを加えてチェック20011210
                                intSN = InTeach(TT).DDHH(iD, dsKT).intNum(1)
                                For k = 1 To Sentaku(intSN).intCRLTMAX
                                    If Sentaku(intSN).CRLT(k).intT = TT Then
                                        intLsn = Sentaku(intSN).CRLT(k).intL
                                        Exit For
                                    End If
                                Next k
                            End If


                            If Lesson(intLsn).intNOCount = 0 Then
                                If dsKT = iH Then
                                    l3KT = l3KT + cntH
                                Else
                                    l3KT = l3KT + 1
                                End If
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If

                        jiKT = dsKT 'Chk1113

                    Next dsKT
' When iH is 1 the backward walk never ran, so the next line counts the target as one before
' looking forward.
exitsn1:
                End If
                '自身より後でチェック
                If iH = 1 And l3KT = 0 Then l3KT = 1
                If iH + cntH <= gintHour Then

                    ' The forward walk adds one per occupied period with a counted lesson. It
                    ' stops at an empty period, at an uncounted lesson, or at gintHiruyasumi + 1
                    ' unless gintOPTRENBRK is set.
                    For dsKT = iH + cntH To gintHour

                        If dsKT <> iH And dsKT = gintHiruyasumi + 1 And gintOPTRENBRK = 0 Then
                            GoTo exitsn3
                        End If

                        If InTeach(TT).DDHH(iD, dsKT).intNum(0) > 0 Then

                            If InTeach2(TT).DDHH(iD, dsKT).intHOPT(1) < 29 Then
                                intLsn = Jugyo(InTeach(TT).DDHH(iD, dsKT).intNum(1)).CRLT.intL  '２／３修正
                            Else
                                '特殊コマを加えてチェック20011210
                                intSN = InTeach(TT).DDHH(iD, dsKT).intNum(1)
                                For k = 1 To Sentaku(intSN).intCRLTMAX
                                    If Sentaku(intSN).CRLT(k).intT = TT Then
                                        intLsn = Sentaku(intSN).CRLT(k).intL
                                        Exit For
                                    End If
                                Next k
                            End If

                            If Lesson(intLsn).intNOCount = 0 Then
                                l3KT = l3KT + 1
                            Else
                                Exit For
                            End If

                        Else
                            Exit For
                        End If

                        mfrtKT = dsKT

                    Next dsKT
                End If

exitsn3:
                ' Example with gintOPTREN = 3 and no break in between: counted classes in periods
                ' 2, 3 and 5 with target 4 give 3 backward (4, 3, 2) plus 1 forward. That makes 4
                ' > 3, which sets 33, replacing 0 or 22 without jumping.
                If l3KT > gintOPTREN And gintOPTREN > 0 Then
                    goto50 = 33
                End If

            Else

                '新講座入力チェックの１
                l3KT = cntH
                ' Band mode treats the timetable as one loop, wrapping from the last period to
                ' period 1 of the next day and from the last day back to day 1. l3KT starts at
                ' cntH for the target.
                jiKT = iH + cntH - 1
                mfrtKT = iD
                ' Up to gintOPTREN - cntH + 1 neighbours are examined on each side, enough to push
                ' l3KT past the limit. For example, a limit of 3 with cntH 1 allows three steps
                ' each way.
                For dsKT = 1 To gintOPTREN - cntH + 1
zen2:
                    jiKT = jiKT + 1

                    If jiKT > gintHour Then
                        jiKT = 1
                        mfrtKT = mfrtKT + 1
                        If mfrtKT > gintDay Then
                            mfrtKT = 1
                        End If
                    End If

                    ' Slots whose gintKihon value is 0, 17 or 57 are jumped over without using up
                    ' a loop step, so they neither break nor extend the run.
                    If gintKihon.iNM(mfrtKT, jiKT) = 0 Or gintKihon.iNM(mfrtKT, jiKT) = 17 Or gintKihon.iNM(mfrtKT, jiKT) = 57 Then GoTo zen2

                    ' An empty slot or an uncounted lesson ends the forward walk.
                    If InTeach(TT).DDHH(mfrtKT, jiKT).intNum(0) > 0 Or (jiKT = iH And mfrtKT = iD) Then 'Chk1113
                        If InTeach2(TT).DDHH(mfrtKT, jiKT).intHOPT(1) < 29 Then
                            intLsn = Jugyo(InTeach(TT).DDHH(mfrtKT, jiKT).intNum(1)).CRLT.intL '２／３修正
                        Else
                            '特殊コマを加えてチェック20011210
                            intSN = InTeach(TT).DDHH(mfrtKT, jiKT).intNum(1)
                            For k = 1 To Sentaku(intSN).intCRLTMAX
                                If Sentaku(intSN).CRLT(k).intT = TT Then
                                    intLsn = Sentaku(intSN).CRLT(k).intL
                                    Exit For
                                End If
                            Next k
                        End If

                        If Lesson(intLsn).intNOCount = 0 Then

                            If goto50 = 62 Then
                                '午後（又は昼の場合、繰り返し回数-1を可とする）
                                If TENAOSI.TenaLEVEL > 1 Then
                                    l3KT = l3KT + 1
                                ElseIf InTeach(TT).DDHH(mfrtKT, jiKT).intKnum(1) <> x3 Then
                                    l3KT = l3KT + 1
                                Else
                                    Exit For
                                End If

                            Else

                                If jiKT = iH And mfrtKT = iD Then
                                    '現在の連続数を加える
                                    l3KT = l3KT + cntH
                                ElseIf goto50 <> 62 Then
                                    l3KT = l3KT + 1
                                Else
                                    Exit For
                                End If
                            End If

                        Else

                            Exit For
                        End If

                    Else

                        Exit For

                    End If
                Next dsKT

                ' Mirror walk backwards from the target, using the same skipping and stopping
                ' rules and the same wrap to the previous day.
                jiKT = iH
                mfrtKT = iD
                For dsKT = 1 To gintOPTREN - cntH + 1
zen2b:
                    jiKT = jiKT - 1

                    If jiKT < 1 Then
                        jiKT = gintHour
                        mfrtKT = mfrtKT - 1
                        If mfrtKT < 1 Then
                            mfrtKT = gintDay

                        End If
                    End If

                    If gintKihon.iNM(mfrtKT, jiKT) = 0 Or gintKihon.iNM(mfrtKT, jiKT) = 17 Or gintKihon.iNM(mfrtKT, jiKT) = 57 Then GoTo zen2b

                    If InTeach(TT).DDHH(mfrtKT, jiKT).intNum(0) > 0 Or (jiKT = iH And mfrtKT = iD) Then
                        If InTeach2(TT).DDHH(mfrtKT, jiKT).intHOPT(1) < 29 Then
                            intLsn = Jugyo(InTeach(TT).DDHH(mfrtKT, jiKT).intNum(1)).CRLT.intL '２／３修正
                        Else
                            '特殊コマを加えてチェック20011210
                            intSN = InTeach(TT).DDHH(mfrtKT, jiKT).intNum(1)
                            For k = 1 To Sentaku(intSN).intCRLTMAX
                                If Sentaku(intSN).CRLT(k).intT = TT Then
                                    intLsn = Sentaku(intSN).CRLT(k).intL
                                    Exit For
                                End If
                            Next k
                        End If

                        If Lesson(intLsn).intNOCount = 0 Then

                            If goto50 = 62 Then
                                '午後（又は昼の場合、繰り返し回数-1を可とする）
                                If TENAOSI.TenaLEVEL > 1 Then
                                    l3KT = l3KT + 1
                                ElseIf InTeach(TT).DDHH(mfrtKT, jiKT).intKnum(1) <> x3 Then
                                    l3KT = l3KT + 1
                                Else
                                    Exit For
                                End If

                            Else

                                If jiKT = iH And mfrtKT = iD Then
                                    l3KT = l3KT + cntH
                                ElseIf goto50 <> 62 Then
                                    l3KT = l3KT + 1
                                Else
                                    Exit For
                                End If
                            End If

                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next dsKT

                ' l3KT now holds the target plus both walks; a total above gintOPTREN gives 33,
                ' again without jumping.
                If l3KT > gintOPTREN And gintOPTREN > 0 Then
                    goto50 = 33
                End If

            End If
        End If

        ' Daily-hours check: it runs when a global minimum gintOPT1JKN applies to a teacher
        ' without opt1JKN, or when the teacher has its own optNJKN.
        If (gintOPT1JKN > 0 And Teach(TT).opt1JKN = 0) Or _
              Teach(TT).optNJKN > 0 Then

            l3KT = 0
            L0KT = 0
            ' Over the other periods of day iD, l3KT counts empty periods whose option value is
            ' below 89 (any empty period when gintOPT1JKI = 1), plus occupied periods whose lesson
            ' has intNOCount = 1. L0KT counts those at or before gintHiruyasumi, or at or before
            ' period 4 when gintHiruyasumi is zero or less.
            For ruiKT = 1 To gintHour
                If ruiKT <> iH Then

                    If InTeach(TT).DDHH(iD, ruiKT).intNum(0) = 0 Then
                        '上書きなし
                        If Teach(TT).iOPT.iNM(iD, ruiKT) < 89 Or gintOPT1JKI = 1 Then

                            l3KT = l3KT + 1
                            If ruiKT <= gintHiruyasumi Or (ruiKT <= 4 And gintHiruyasumi <= 0) Then
                                L0KT = L0KT + 1
                            End If
                        End If
                    Else
                        '上書きあり
                        If InTeach2(TT).DDHH(iD, ruiKT).intHOPT(1) < 29 Then
                            intLsn = Jugyo(InTeach(TT).DDHH(iD, ruiKT).intNum(1)).CRLT.intL '２／３修正
                        Else
                            '特殊コマを加えてチェック20011210
                            intSN = InTeach(TT).DDHH(iD, ruiKT).intNum(1)
                            For k = 1 To Sentaku(intSN).intCRLTMAX
                                If Sentaku(intSN).CRLT(k).intT = TT Then
                                    intLsn = Sentaku(intSN).CRLT(k).intL
                                    Exit For
                                End If
                            Next k
                        End If

                        If Lesson(intLsn).intNOCount = 1 Then
                            l3KT = l3KT + 1
                            If ruiKT <= gintHiruyasumi Or (ruiKT <= 4 And gintHiruyasumi <= 0) Then
                                L0KT = L0KT + 1
                            End If
                        End If
                    End If

                End If
            Next ruiKT

            ' The global minimum is used only when the teacher has neither opt1JKN nor optNJKN;
            ' otherwise optNJKN is used. For example, a minimum of 3 with l3KT = 2 gives 2 <= 2
            ' and sets 35, replacing 0, 22 or 33.
            If gintOPT1JKN > 0 And Teach(TT).opt1JKN = 0 And Teach(TT).optNJKN <= 0 Then
                If l3KT <= gintOPT1JKN - 1 And (goto50 = 0 Or goto50 = 20 Or goto50 = 21 Or goto50 = 22 Or goto50 = 33) Then
                    goto50 = 35
                End If
            ElseIf Teach(TT).optNJKN > 0 Then
                If l3KT <= Teach(TT).optNJKN - 1 And (goto50 = 0 Or goto50 = 20 Or goto50 = 21 Or goto50 = 22 Or goto50 = 33) Then
                    goto50 = 35
                End If
            End If

            ' With gintOPTGOZEN set, finding no countable morning period sets 35 whatever goto50
            ' holds. This applies only under the global minimum, for a teacher with opt1JKN of
            ' zero or less.
            If gintOPTGOZEN > 0 Then
                If (L0KT = 0 And gintOPT1JKN > 0 And Teach(TT).opt1JKN <= 0) Then
                    goto50 = 35
                End If
            End If

        End If

' Every early exit lands here, and goto50 is returned as 0 or one of the codes above.
Chk99:
        fChkTeacher = goto50

    End Function

End Module
