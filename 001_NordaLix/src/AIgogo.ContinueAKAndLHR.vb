' Drives two timetable operations that work on shared module-level state. fTudukiAK continues an
' automatic scheduling run. It repeats piece re-evaluation passes (fSenDO, fJYURGo, fJYUDO) until
' nothing is left, a stop is flagged, or the subject limit is reached. It then turns the outcome
' into a result code. It saves the teacher, class and lesson masks before changing them and
' restores them on both completion paths. sJSLHRsetALL finds every basic-grid slot coded 57 and
' makes each class's LHR lesson occupy exactly those slots. To do so it may append a lesson, a
' teacher or a lesson row, which grows the global arrays and their counts.
Partial Module AIgogo

    ''' <summary>
    ''' Returns 0 when the loop ended normally or nothing remains. Returns -1 when no subject was
    ''' picked or pieces remain without a timeout, and -2 when fChkSRT returned 2 or a stop was
    ''' already flagged. Otherwise it returns -10 or the remaining-piece count, which happens after
    ''' a timeout.
    ''' </summary>
    Public Function fTudukiAK(ByVal KamokuFLG As Integer) As Integer
        定義.BolAKorNot = True
        Dim res, cnt, cnt2, cnt3, i, j, i2, i3, intSIKO, iEnd As Integer
        Dim BAKFLG As Boolean

        '中断・一部変更のあるときの時間割合成プログラム
        'From 作成中フォーム

        BAKFLG = mdi2019.menuView.Checked

        gintTeianCNT2 = 0
        wkTeianCNT = 0
        ' gintDAME stays 1 unless the subject dialog is cancelled below.
        gintDAME = 1
        gintCHUDAN = 0
        If KamokuFLG > 0 Then
            frmMLessonSEL.ShowDialog(mdi2019)

            ' A zero gintKamokuLL after the dialog means nothing was selected. The jump to 抜け
            ' skips all form and mask handling, and masks have not been touched yet at this point.
            If gintKamokuLL = 0 Then
                gintDAME = 0
                fTudukiAK = -1
                KamokuFLG = 0
                BolAKorNot = False
                GoTo 抜け
            End If
        Else
            ' Without subject selection, the subject-limited end test in the loop depends only on
            ' gintShiteFLG.
            gintKamokuLL = 0
        End If

        ' gintKamokuLLres(0) starts at 3 here, and the loop ends as soon as it reads 0 while a
        ' subject or gintShiteFLG is active.
        If gintKamokuLL <> 0 Or gintShiteFLG > 0 Then
            '朝の会・朝の自習・給食・昼休みは教科取り扱い
            gintKamokuLLres(0) = 3
            gintKamokuLLres(1) = 1
            gintKamokuLLres(2) = 1
            gintKamokuLLres(3) = 1
        End If

        iEnd = 1
        j = 1
        i2 = 1

        ' i, cnt and cnt2 only hold the mask values for restoring at the end; they are not used as
        ' counters in this function.
        i = gintTeachMASK
        cnt = gintClassMASK
        cnt2 = gintLessonMASK
        ' With gintSMASK 0 the masks are cleared for the run; both exit paths later copy
        ' gintMASK.iNM(0, 1) back into (0, 0).
        If gintSMASK = 0 Then
            gintTeachMASK = 0
            gintClassMASK = 0
            gintLessonMASK = 0
            gintMASK.iNM(0, 0) = 0
        End If

        mdi2019.MainMenu1.Enabled = False

        frmMsg.Show()
        fmLOG.Show()

        fmLOG.WindowState = FormWindowState.Normal

        ' Places the log window just below frmMsg. For example, a Height of 200 gives (3000 + 100)
        ' / 15 = 206.67, which is stored as 207.
        fmLOG.Top = (1 / 15) * (15 * frmMsg.Height + 100)

        frmMsg.Text = "時間割作成（続き　赤駒の自動振替）"
        fmLOG.Text = "時間割作成処理のログ"
        frmMsg.lblMessage.Text = "時間割の作成を続けます（準備中）"
        fmLOG.Text1.Text = "時間割の作成（続き　赤駒の自動振替）を始めました" & vbCrLf
        frmMsg.comCHUDAN.Visible = True
        fmLOG.BringToFront()
        frmMsg.BringToFront()

        ' fChkSRT returning 2 means cancel, so the whole run is skipped and only the masks are
        ' restored.
        res = fChkSRT()
        If res = 2 Or gintCHUDAN > 0 Then
            '中止を選んだ場合、正常終了でプログラム終了
            '及びまだ、やってないのに
            '全てのチェックを終了している場合は、エラー的にプログラムを抜ける
            res = -2
            frmMsg.Timer2.Enabled = False
            frmMsg.Close()

            gintCHUDAN = 0
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)   'チェックマスク解除
            gintTeachMASK = i
            gintClassMASK = cnt
            gintLessonMASK = cnt2        'チェックマスク解除

            BolAKorNot = False
        Else
            '赤・黒の未確定をすべてを 赤・黒 と認定設定
            sJSSETALL(True)
            ' Lets the forms repaint and lets pending events such as the stop button run before
            ' the long loop starts.
            System.Windows.Forms.Application.DoEvents()

            ' Timer2 ticks every second and Timer1 every two. gintLIMIT is set before either
            ' starts. After the loop, a disabled Timer2 is taken as a timeout.
            frmMsg.Timer2.Interval = 1000
            frmMsg.Timer1.Interval = 2000
            gintLIMIT = gintSEIGEN   'フォームにチェック時間を設定
            frmMsg.Timer2.Enabled = True
            frmMsg.Timer1.Enabled = True

            frmMsg.picBox.Visible = True
            frmMsg.lblMessage.Text = "駒の再評価と赤駒の振替の試行を繰り返しています"
            fmLOG.Text1.Text = fmLOG.Text1.Text & "駒の再評価と赤駒の振替の試行を繰り返しています" & vbCrLf
            ' A progress window appears only for positive gintSINTYOK: 1 checks option 1, and any
            ' other positive value checks option 0.
            If gintSINTYOK > 0 Then
                frmTenall2.Show()
                If gintSINTYOK = 1 Then
                    frmTenall2.Option1(1).Checked = True
                Else
                    frmTenall2.Option1(0).Checked = True
                End If
                frmTenall2.Timer1.Enabled = True
            End If

            ' i3 is still 0 from its declaration, so the loop is entered unless a stop is already
            ' flagged.
            j = 0
            i2 = 0
            iEnd = 0
            cnt3 = 0
            ' With gintShiteFLG of 2 or more, i3 stays 0 and the end test at the loop foot cannot
            ' fire. Only a stop flag or the subject limit can end the loop then.
            While gintCHUDAN = 0 And iEnd = 0 And i3 = 0
                '再評価処理
                intSIKO = gintSIKO   '元に戻す用に記憶
                ' The first pass runs with gintSIKO at 3. The saved value is put back after the
                ' chained-piece check when gintShiteFLG is below 2, and straight after the pass otherwise.
                gintSIKO = 3
                j = fSenDO(2)
                If gintShiteFLG < 2 Then
                    '連続駒チェック
                    i2 = fJYURGo(2)
                    i2 = fJYUDO(2)
                    gintSIKO = intSIKO
                Else
                    gintSIKO = intSIKO
                End If

                ' The second pass runs with gintSIKO already restored, so each iteration tries the
                ' stricter setting first and then the saved one.
                j = fSenDO(2)
                If gintShiteFLG < 2 Then
                    '連続駒チェック
                    i2 = fJYURGo(2)
                    i2 = fJYUDO(2)

                    ' With no pieces left, i3 decides whether to go on. If gintTYOI is 3 or less,
                    ' the run ends. Above 3, it keeps improving while gintTYOICNT is at least 1,
                    ' and the message is logged once via cnt3. For example, gintTYOI 5 with
                    ' gintTYOICNT 2 continues, and it ends once gintTYOICNT reaches 0.
                    If gintNOKORI = 0 Then
                        If gintTYOI > 3 Then
                            If gintTYOICNT < 1 Then
                                i3 = 1
                            Else
                                If cnt3 = 0 Then
                                    frmMsg.lblMessage.Text = "駒配置の改善を試行しています"
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "駒配置の改善を試行しています" & vbCrLf
                                    cnt3 = 1
                                End If
                                i3 = 0
                            End If
                        Else
                            i3 = 1
                        End If
                    Else
                        i3 = 0
                    End If
                End If

                ' j and i2 hold the results of the last fSenDO and fJYUDO calls; all must be 0,
                ' with nothing left, for a normal end.
                If j = 0 And i2 = 0 And gintNOKORI = 0 And i3 = 1 Then iEnd = 1

                If (gintKamokuLL > 0 Or gintShiteFLG > 0) And gintKamokuLLres(0) = 0 Then
                    iEnd = 1
                End If

            End While
            ' Timer2 is enabled just before the loop, so finding it disabled here marks the run as
            ' timed out.
            If frmMsg.Timer2.Enabled = False Then
                gTimeUp = 1
            Else
                gTimeUp = 0
            End If

            frmMsg.Timer2.Enabled = False
            frmMsg.Close()
            BolAKorNot = False
            ' -10 is kept only if the mapping below does not override it. That happens when iEnd
            ' is 1 without a timeout, which yields 0.
            If gintCHUDAN = 10 Then
                res = -10 '中断・エラー
            Else
                res = gintNOKORI
            End If

            If gintNOKORI > 0 Then
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "残り駒が、" & Str(gintNOKORI) & "駒あります" & vbCrLf
            End If

            'Timeoutでエラー処理へ
            If (gTimeUp = 0 And iEnd = 1) Or res = 0 Then
                res = 0
            ElseIf gTimeUp = 0 And res > 0 Then
                res = -1 '異常
            ElseIf gintCHUDAN > 0 Then
                '中断からこの処理に来た
            End If
            gintCHUDAN = 0
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)   'チェックマスク解除
            gintTeachMASK = i
            gintClassMASK = cnt
            gintLessonMASK = cnt2        'チェックマスク解除

            If BAKFLG Then
                frmAutoReport.Show()
            End If
            ' Clears TeNA and its size so the next run starts from an empty table.
            TeNaDIM = 0
            Erase TeNA
            System.Windows.Forms.Application.DoEvents()
        End If
        fTudukiAK = res

抜け:
    End Function

    ''' <summary>
    ''' Each class is handled in order. The first selective group holding the class with LHR is
    ''' rewritten; if there is none, the first regular lesson row for it is used. Only when neither
    ''' exists is a new row appended, taught by the 担任 teacher.
    ''' </summary>
    Public Sub sJSLHRsetALL()
        Dim i, j, cnt, int枠数 As Integer
        ' L and D are 1-based lists of slot hours and days; index 0 is unused, and rows are filled
        ' up to 32 entries.
        Dim L(32), D(32) As Integer
        Dim intL, intLHR, int担任stt As Integer
        Dim intC, intR, int時間数 As Integer

        ' If any count is zero, nothing is changed.
        If gintDay = 0 Or gintHour = 0 Or gintClass = 0 Or gintRoom = 0 Or gintTeach = 0 Then
            Exit Sub
        End If
        ' From here, runtime errors are passed over and execution continues with the next
        ' statement; Err is cleared at the end.
        On Error Resume Next

        int枠数 = 0
        Array.Clear(L, 0, L.Length)
        Array.Clear(D, 0, D.Length)
        ' Scans day by day, then hour by hour. For example, code 57 at day 2 hour 6 and day 4 hour
        ' 6 gives int枠数 2, D(1..2) = 2, 4 and L(1..2) = 6, 6.
        For cnt = 1 To gintDay
            For cnt3 As Integer = 1 To gintHour
                If gintKihon.iNM(cnt, cnt3) = 57 Then
                    int枠数 += 1
                    D(int枠数) = cnt
                    L(int枠数) = cnt3
                End If
            Next
        Next
        If int枠数 = 0 Then
            '何もなし・何もしない
            Exit Sub
        End If


        gintUpdateFlg = 1
        intLHR = 0
        For i = 1 To gintLesson
            ' Converting to narrow width and uppercasing lets "ＬＨＲ", "lhr" and "LHR" all match; 学活
            ' and がっかつ must match exactly after trimming.
            If UCase(StrConv(Trim(Lesson(i).strName), vbNarrow)) = "LHR" OrElse Trim(Lesson(i).strName) = "学活" OrElse Trim(Lesson(i).strName) = "がっかつ" Then
                intLHR = i
                Exit For
            End If
        Next
        ' The appended lesson is named ＬＨＲ, which the narrow-width test above recognises on later
        ' calls, so it is not added twice.
        If intLHR = 0 Then
            gintLesson += 1
            ReDim Preserve Lesson(gintLesson)
            Lesson(gintLesson).intNum = gintLesson
            Lesson(gintLesson).strName = "ＬＨＲ"
            Lesson(gintLesson).strName1 = "LHR"
            Lesson(gintLesson).strName2 = "LHR"
            Lesson(gintLesson).strZoku1 = ""
            Lesson(gintLesson).strZoku2 = ""
            Lesson(gintLesson).strZoku3 = ""
            Lesson(gintLesson).intLEN = 1
            Lesson(gintLesson).intRoom = 0
            Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
            ' Clone gives the lesson its own copy of the basic grid, so editing one does not
            ' change the other.
            Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            intLHR = gintLesson
            intL = 1 '1ならこの処理
        Else
            intL = 0 '1以外はテーブル生成なし
        End If

        int担任stt = 0
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                If Trim(Teach(i).strName) = "担任" Then
                    int担任stt = i
                    Exit For
                End If
            Next
        End If

        For intC = 1 To gintClass
            ' Exit For ends the class loop, so every class numbered above gintRoom is skipped.
            ' This also keeps the room number assigned below within range.
            If intC > gintRoom Then
                Exit For
                '教室数を超えたクラスには仮に割り当てない
            End If

            int時間数 = 0

            If gintSJyugyo > 0 Then
                '選択されているとき
                For intR = 1 To gintSJyugyo
                    If Sentaku(intR).intCRLTMAX > 0 Then
                        For i = 1 To Sentaku(intR).intCRLTMAX
                            '自クラス
                            If Sentaku(intR).CRLT(i).intC = intC And Sentaku(intR).CRLT(i).intL = intLHR Then
                                '自クラス の 場合
                                'LHRはここで処理する
                                '該当クラスに、該当教科が一つキット見つかったとき 
                                int時間数 = 1
                                ' Existing placements that have both a day and an hour are removed
                                ' first, so old pieces do not remain beside the new slots.
                                For cnt = 1 To Sentaku(intR).JYU.numMAX
                                    If Sentaku(intR).JYU.intDnum(cnt) > 0 And Sentaku(intR).JYU.intHnum(cnt) > 0 Then
                                        Call sJOutTujyo2(intR, Sentaku(intR).JYU.intJnum(cnt), 1, Sentaku(intR).JYU.intDnum(cnt), Sentaku(intR).JYU.intHnum(cnt))
                                    End If
                                Next
                                ' Entries up to int枠数 take the 57 slots, with intHOPT 40 and ○ at
                                ' position j in every member class's jFlg. Later entries up to 32
                                ' are zeroed and marked with a full-width space.
                                Sentaku(intR).JYU.numMAX = int枠数

                                For j = 1 To 32
                                    Sentaku(intR).JYU.intKnum(j) = j
                                    Sentaku(intR).JYU.intJnum(j) = j
                                    If j <= Sentaku(intR).JYU.numMAX Then
                                        Sentaku(intR).JYU.intHOPT(j) = 40
                                        Sentaku(intR).JYU.intDnum(j) = D(j)
                                        Sentaku(intR).JYU.intHnum(j) = L(j)
                                        For cnt = 1 To Sentaku(intR).intCRLTMAX
                                            Mid$(Sentaku(intR).CRLT(cnt).jFlg, j, 1) = "○"
                                        Next
                                        Call sJSetKakutei2(intR, j, 1, Sentaku(intR).JYU.intDnum(j), Sentaku(intR).JYU.intHnum(j))
                                    Else
                                        Sentaku(intR).JYU.intHOPT(j) = 0
                                        Sentaku(intR).JYU.intDnum(j) = 0
                                        Sentaku(intR).JYU.intHnum(j) = 0
                                        For cnt = 1 To Sentaku(intR).intCRLTMAX
                                            Mid$(Sentaku(intR).CRLT(cnt).jFlg, j, 1) = "　"
                                        Next
                                    End If
                                Next
                                ' Only the first matching class entry in a group is processed, and
                                ' int時間数 = 1 then stops the group scan as well.
                                Exit For
                            End If
                        Next 'Next i
                    End If
                    If int時間数 = 1 Then
                        Exit For 'IntR
                    End If
                Next 'NextIntR
            End If

            If int時間数 = 0 Then
                If gintJyugyo > 0 Then
                    For intR = 1 To gintJyugyo
                        If JUGYO(intR).CRLT.intC = intC And JUGYO(intR).CRLT.intL = intLHR Then
                            '自クラス の 場合
                            'LHRはここで処理する
                            '該当クラス、該当教科が一つだけ見つけた場合
                            int時間数 = 1
                            ' Same rewrite as for groups, using sJOutTujyo and sJSetKakutei with
                            ' intHOPT 20.
                            For cnt = 1 To JUGYO(intR).JYU.numMAX
                                If JUGYO(intR).JYU.intDnum(cnt) > 0 And JUGYO(intR).JYU.intHnum(cnt) > 0 Then
                                    '登録済みの時間数
                                    Call sJOutTujyo(intR, JUGYO(intR).JYU.intJnum(cnt), 1, JUGYO(intR).JYU.intDnum(cnt), JUGYO(intR).JYU.intHnum(cnt))
                                End If
                            Next
                            JUGYO(intR).JYU.numMAX = int枠数

                            For j = 1 To 32
                                JUGYO(intR).JYU.intKnum(j) = j
                                JUGYO(intR).JYU.intJnum(j) = j
                                If j <= JUGYO(intR).JYU.numMAX Then
                                    JUGYO(intR).JYU.intHOPT(j) = 20
                                    JUGYO(intR).JYU.intDnum(j) = D(j)
                                    JUGYO(intR).JYU.intHnum(j) = L(j)

                                    Mid$(JUGYO(intR).CRLT.jFlg, j, 1) = "○"
                                    Call sJSetKakutei(intR, j, 1, JUGYO(intR).JYU.intDnum(j), JUGYO(intR).JYU.intHnum(j))
                                Else
                                    JUGYO(intR).JYU.intHOPT(j) = 0
                                    JUGYO(intR).JYU.intDnum(j) = 0
                                    JUGYO(intR).JYU.intHnum(j) = 0

                                    Mid$(JUGYO(intR).CRLT.jFlg, j, 1) = "　"
                                    '現在のHnum,Dnumの赤駒は破壊
                                End If
                            Next 'NExt J
                            Exit For '＿jyuγyo
                        End If
                    Next 'jyugyo
                End If
            End If

            If int時間数 = 0 Then
                '未登録時・担任未登録時  追加 
                If int担任stt = 0 Then
                    gintTeach += 1
                    ReDim Preserve Teach(gintTeach)
                    Teach(gintTeach).Initialize()
                    int担任stt = gintTeach
                    Teach(gintTeach).intNum = gintTeach
                    Teach(gintTeach).strName = "担任"
                    Teach(gintTeach).strName1 = "担任"
                    Teach(gintTeach).strName2 = "担任"
                    Teach(gintTeach).strZoku1 = ""
                    Teach(gintTeach).strZoku2 = ""
                    Teach(gintTeach).strZoku3 = ""
                    Teach(gintTeach).strZoku4 = ""
                    Teach(gintTeach).strZoku5 = ""
                    Teach(gintTeach).intLEN = 1
                    Teach(gintTeach).intRoom = 0
                    Teach(gintTeach).strsCHOOL = gstrGakkoFLG
                    Teach(gintTeach).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))

                End If
                gintJyugyo += 1

                ' The array is sized one element beyond the new count, and that spare element is
                ' initialised as well.
                ReDim Preserve JUGYO(gintJyugyo + 1)
                JUGYO(gintJyugyo + 1).Initialize()
                intR = gintJyugyo
                ' The new row starts fresh with its own clone of the basic grid. Its room equals
                ' the class number, which the gintRoom check above keeps valid.
                JUGYO(intR) = New tblJYUGYO(True)
                JUGYO(intR).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                JUGYO(intR).strName = Trim(Lesson(intLHR).strName)
                JUGYO(intR).strName1 = Trim(Lesson(intLHR).strName1)
                JUGYO(intR).strName2 = Trim(Lesson(intLHR).strName2)

                JUGYO(intR).JYU.numMAX = int枠数
                JUGYO(intR).CRLT.intC = intC
                JUGYO(intR).CRLT.intR = intC
                JUGYO(intR).CRLT.intL = intLHR
                JUGYO(intR).CRLT.intT = int担任stt
                JUGYO(intR).JYU.numMAX = int枠数

                For j = 1 To 32
                    JUGYO(intR).JYU.intKnum(j) = j
                    JUGYO(intR).JYU.intJnum(j) = j
                    If j <= JUGYO(intR).JYU.numMAX Then
                        JUGYO(intR).JYU.intHOPT(j) = 20
                        JUGYO(intR).JYU.intDnum(j) = D(j)
                        JUGYO(intR).JYU.intHnum(j) = L(j)

                        Mid$(JUGYO(intR).CRLT.jFlg, j, 1) = "○"
                        Call sJSetKakutei(intR, j, 1, JUGYO(intR).JYU.intDnum(j), JUGYO(intR).JYU.intHnum(j))
                    Else
                        JUGYO(intR).JYU.intHOPT(j) = 0
                        JUGYO(intR).JYU.intDnum(j) = 0
                        JUGYO(intR).JYU.intHnum(j) = 0
                        Mid$(JUGYO(intR).CRLT.jFlg, j, 1) = "　"
                        '現在のHnum,Dnumの赤駒は破壊
                    End If
                Next

            End If
        Next
        ' Clears any error skipped under Resume Next so it is not left in Err for the caller.
        Err.Clear()

    End Sub

End Module
