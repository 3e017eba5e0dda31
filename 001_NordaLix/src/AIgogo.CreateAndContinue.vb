' Builds the timetable automatically by placing lesson pieces. fSakusei clears the placement and
' runs stages in order: elective lessons, then linked basic lessons, then basic lessons, then a
' repeated re-evaluation loop. fTuduki resumes from the current placement, and fCheckSJ only
' checks and counts the registered lessons. Both build routines save the three mask globals and
' clear them when gintSMASK is 0. On each exit after that save, they copy gintMASK.iNM(0,1) back
' into iNM(0,0) and restore the saved masks. gintSIKO is raised around placement calls and put
' back afterwards, gintCHUDAN is polled between stages as the interrupt signal, and gintNOKORI
' supplies the leftover count that becomes the result.
Partial Module AIgogo

    ''' <summary>
    ''' By the code, flag 1 skips the frmCName dialog, removes every piece and returns 0. Flag 2
    ''' stops after the elective stage and returns its leftover count, and flags 3 and 4 stop after
    ''' the linked basic stage and return resj + resB. Any other value runs every stage. Flag 4 also
    ''' skips the sJSoutALL removal and forces extra elective passes.
    ''' </summary>
    Public Function fSakusei(ByVal sakuseiFLG As Integer) As Integer
        '授業作成
        '戻り値　0:駒入れ成功　>0:未了　n:n駒未了　-1:作成中止　-2:登録エラーもしくは中断でキャンセル
        'sakuseiFLG = 1: 青い駒を置き換える．2: 緑の駒を置き換え(選択授業），3：赤の駒を置き換える（基本授業優先）
        '4:緑の駒を置き換え(選択授業）で連駒の置き換えも行う，5：一括して置き換える
        Dim backClassMASK, backLessonMASK, backTeachMASK As Integer
        Dim backFLG As Boolean
        Dim rese, resj, resB As Integer
        Dim i, j, gintRenKomaCNT, wkint, wkcnt As Integer

        backFLG = mdi2019.menuView.Checked

        backTeachMASK = gintTeachMASK : backClassMASK = gintClassMASK : backLessonMASK = gintLessonMASK
        ' iNM(0,0) is zeroed here only with the masks; every later exit copies iNM(0,1) into it.
        If gintSMASK = 0 Then gintTeachMASK = 0 : gintClassMASK = 0 : gintLessonMASK = 0 : gintMASK.iNM(0, 0) = 0

        gintKamokuLL = 0    '特定科目のみ
        iCHUDAN = 3 '再評価を行わない

        resB = 1 : resj = 1 : rese = 1 '作成済み確認用
        If sakuseiFLG = 1 Then
            '一括して作成する場合は，設定リミットを更新する．が，何もしなければ最大値に
            If gintSEIGEN <= 0 Then gintSEIGEN = 300
            gintLIMIT = gintSEIGEN
            gintUpdateFlg = 1
        Else
            Call frmCName.ShowDialog(mdi2019)  'キャンセル以外の処理
        End If

        ' If gintLIMIT is 0 here, the function returns -1 before any progress form is shown or any
        ' piece is touched.
        If gintLIMIT = 0 Then
            fSakusei = -1
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
            gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
        Else
            gintTeianCNT2 = 0 : wkTeianCNT = 0 '自動発生の授業拒否提案を行う場合，ここで１

            gintDAME = 1 '駒を外しながら，いったん駒入れに成功しても，駒を外すことを優先する
            gintCHUDAN = 0
            mdi2019.MainMenu1.Enabled = False  '作業ができないように
            ' 1/15*(15*H+100) equals H + 100/15, so a frmMsg height of 300 gives 306.67, stored as
            ' 307.
            frmMsg.Show() : fmLOG.Show() : fmLOG.WindowState = FormWindowState.Normal : fmLOG.Top = 1 / 15 * (15 * frmMsg.Height + 100)

            frmMsg.Text = "時間割作成"
            fmLOG.Text = "時間割作成処理のログ"
            frmMsg.lblMessage.Text = "時間割の作成を始めました（準備中）"
            fmLOG.Text1.Text = "時間割の作成を始めました" & vbCrLf
            frmMsg.comCHUDAN.Visible = True

            fmLOG.BringToFront() : frmMsg.BringToFront()

            frmMsg.lblMessage.Text = "授業のチェックと評価をしています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "授業のチェックと評価をしています" & vbCrLf

            ' A result of 2 from fChkSRT, or an interrupt during checking, returns -2 before any
            ' piece is removed.
            If fChkSRT() = 2 Or gintCHUDAN > 0 Then
                fSakusei = -2 '新規登録エラー
                frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0
                gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
                gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
                Exit Function
            End If

            '対象授業先生一覧
            If gintSINTYOK > 0 Then
                frmTenall2.Show()
                If gintSINTYOK = 1 Then frmTenall2.Option1(1).Checked = True Else frmTenall2.Option1(0).Checked = True
                frmTenall2.Timer1.Enabled = True
            End If
            fmLOG.BringToFront() : frmMsg.BringToFront()


            Call sAllFlgSET(21, "")

            ' Flag 4 keeps the current pieces on the board and only resets the placed marks below.
            If sakuseiFLG <> 4 Then
                frmMsg.lblMessage.Text = "駒を外して駒入れの準備をしています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "駒を外して駒入れの準備をしています" & vbCrLf
                Call sJSoutALL()
            End If
            Call sJSSETALL(False) 'すべて未配置に（授業と授業先生(チームTT)）

            If sakuseiFLG = 1 Then  '選択授業と基本授業（連駒）をいったん取り除く
                frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0 : fSakusei = 0
                If backFLG = True Then frmAutoReport.Show()

                ' TeNA is cleared on the exits that end a build run; the -1, -2 and -3 exits leave
                ' it as it was.
                TeNaDIM = 0 : Erase TeNA

                gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
                gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
                Exit Function
            End If

            If errJUGYO > 0 Or errSJUGYO > 0 Then
                Call ClsP(frmMsg.picBox) : Call PSTRMaker(0, 0, frmMsg.picBox.Font, frmMsg.picBox.ForeColor, Graphics.FromImage(frmMsg.picBox.Image), "基本授業エラー：" & Str(errJUGYO) & " 件、選択授業エラー" & Str(errSJUGYO) & " 件")
                fmLOG.Text1.Text = fmLOG.Text1.Text & "基本授業エラー：" & Str(errJUGYO) & " 件、選択授業エラー" & Str(errSJUGYO) & " 件" & vbCrLf
            End If
            If gintCHUDAN > 0 Then
                fSakusei = -3 '中断キャンセル
                frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0
                gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
                gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
                Exit Function
            End If


            '授業数の集計
            Call fiLCCheck() : Call fiLTCCheck()

            frmMsg.Timer2.Interval = 1000 : frmMsg.Timer1.Interval = 2000
            ' The limit is reloaded from gintSEIGEN just before both timers start: Timer2 ticks
            ' every second, Timer1 every two.
            gintLIMIT = gintSEIGEN
            frmMsg.Timer2.Enabled = True : frmMsg.Timer1.Enabled = True : frmMsg.picBox.Visible = True

            If gintCHUDAN = 0 Then frmMsg.lblMessage.Text = "選択授業の駒入れ中です" : fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "選択授業の駒入れ中です" & vbCrLf

            resj = 0
            ' gintSIKO is raised to 2 only for the first fSenGO/fSenDO pair; the saved value in
            ' wkcnt is restored and reused below.
            wkcnt = gintSIKO : gintSIKO = 2

            resj = fSenGO(0)
            Call fSenDO(0) 'すべての選択授業の駒を取り除く
            gintSIKO = wkcnt

            If fSenGO(0) > 0 Then
                iCHUDAN = 2 '選択授業の再評価をしない
                ' Single-line If: the inner If is reached only when the outer one holds, so
                ' fSenGO(2) and fSenDO(2) run only if fSenGO(1) still leaves pieces.
                If fSenGO(2) > 0 And gintCHUDAN = 0 Then resj = fSenGO(1) : If resj > 0 Then resj = fSenGO(2) : Call fSenDO(2)
            End If

            If resj > 0 Then
                ' Starting rese at resj+1 makes the first loop test pass. The loop then repeats
                ' until fSenGO(2) returns the same count twice in a row, so results 5, 3, 3 stop
                ' after the third pass.
                rese = resj + 1 : gintGOGOflg = 1 : resj = 0
                While resj <> rese And gintCHUDAN = 0
                    rese = resj
                    resj = fSenGO(2) : Call fSenDO(3)
                    If sakuseiFLG = 4 Then
                        Call fSenDO(1) : resj = fSenGO(1)
                        ' Adding wkcnt to rese makes the next test differ, forcing another pass.
                        ' wkcnt drops by one each time and stops at 4, so a saved gintSIKO of 7
                        ' forces at most three extra passes (7, 6, 5).
                        If resj > 0 And wkcnt > 4 Then rese = rese + wkcnt : wkcnt = wkcnt - 1
                    End If
                End While

                resj = fSenGO(0) : gintGOGOflg = 0
            End If
            If resj > 0 Then
                frmMsg.lblMessage.Text = "選択授業に残り駒があります" : fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "選択授業に残り駒が、" & Str(resj) & "駒あります" & vbCrLf
            End If
            If sakuseiFLG = 2 Then
                frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0 : fSakusei = resj
                If backFLG = True Then frmAutoReport.Show()

                TeNaDIM = 0 : Erase TeNA

                gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
                gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
                Exit Function
            End If


            If gintCHUDAN = 0 Then frmMsg.lblMessage.Text = "基本授業(連駒）の駒入れ中です" : fmLOG.Text1.Text = fmLOG.Text1.Text & "基本授業(連駒）の駒入れ中です" & vbCrLf

            wkcnt = gintSIKO : gintSIKO = 3

            ' The first linked-basic pass runs with gintSIKO at 3; the following calls use the
            ' restored value.
            resB = fJYURGo(0)
            gintSIKO = wkcnt

            resB = fJYURGo(0) : resB = fJYURGo(2)

            If gintSEIGEN < 5 Then
                fSakusei = -5
                ' With a limit below 5, elective and linked-basic passes alternate until both
                ' counts reach 0 or an interrupt is set.
                While (resj <> 0 Or resB <> 0) And gintCHUDAN = 0
                    resj = fSenGO(0) : resB = fJYURGo(0)
                End While
            End If


            ' gintGOGOflg is set to 1 only around this call, as the comment says, to reuse the
            ' previous list.
            If resj > 0 Then gintGOGOflg = 1 : resj = fSenGO(0) : gintGOGOflg = 0 'いままでの一覧を利用する
            If resB > 0 Then resB = fJYURGo(0)
            If resB > 0 Then frmMsg.lblMessage.Text = "基本授業(連駒）に残り駒があります" : fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "基本授業(連駒）に残り駒が、" & Str(resB) & "駒あります" & vbCrLf

            '選択＋基本授業連駒のおき換えまで
            If sakuseiFLG = 3 Or sakuseiFLG = 4 Then
                frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0 : fSakusei = resj + resB
                If backFLG = True Then frmAutoReport.Show()

                TeNaDIM = 0 : Erase TeNA

                gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
                gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
                Exit Function

            End If

            If gintCHUDAN = 0 Then frmMsg.lblMessage.Text = "基本授業の駒入れ中です" : fmLOG.Text1.Text = fmLOG.Text1.Text & "基本授業の駒入れ中です" & vbCrLf

            wkcnt = gintSIKO : gintSIKO = 3
            rese = fJYUGo(0) '試行回数も表示するバージョン（fJYUGO)：試行につれて置き換えてく
            Call sJSSETALL(False)
            '「授業駒探し」の実行  「Go」を実行回数と共に表示するバージョン（fJYUGo):試行：gintShikoでコントロール
            If rese > 10 Then gintSIKO = 4 : rese = fJYUGo(2)     '連駒同教科のみ置き換える
            If rese > 6 Then gintSIKO = 6 : rese = fJYUGo(2) '連駒同教科・別教科の重複を置き換える
            gintSIKO = wkcnt
            Call sJSSETALL(False) ' jJugyoTenのnJSSET=-13として登録（割り付け失敗）
            Call fJYUDO(0) '置き換えを復旧
            ' Nested single-line If: fJYUGo(1) is evaluated only when fJYUGo(0) leaves pieces.
            ' fJYUDO(3) and the fJYUGo(2) retry then run only when gintLIMIT is above 60.
            If fJYUGo(0) > 0 And gintCHUDAN = 0 Then frmMsg.lblMessage.Text = "基本授業の駒入れ中です" : If fJYUGo(1) > 0 And gintCHUDAN = 0 And gintLIMIT > 60 Then frmMsg.lblMessage.Text = "基本授業の駒入れ中です" : Call fJYUDO(3) : rese = fJYUGo(2)
            If rese > 0 Then gintGOGOflg = 1 : resj = fJYUGo(0) : gintGOGOflg = 0 '前の一覧を利用する

            If gintCHUDAN = 0 Then frmMsg.lblMessage.Text = "駒の再評価と残り駒の再試行を繰り返しています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "駒の再評価と残り駒の再試行を繰り返しています" & vbCrLf

            resj = fSenDO(3) '2回目以降の評価を基本授業(連駒）未了部分を含めて判断に
            ' wkint starts at 0 from its declaration. The loop ends only when resj, resB and
            ' gintNOKORI are all 0 in one pass, or when gintCHUDAN is set.
            While gintCHUDAN = 0 And wkint = 0
                resj = fSenDO(3)

                wkcnt = gintSIKO : gintSIKO = 4
                rese = fJYUGo(0)
                ' A True comparison is -1, so each threshold wkcnt exceeds adds 1. A saved value
                ' of 9 gives 4+1+1 = 6, 20 gives 8, and 5 gives 4.
                gintSIKO = 4 - (wkcnt > 6) - (wkcnt > 8) - (wkcnt > 10) - (wkcnt > 16)

                resB = fJYUDO(2) : gintSIKO = wkcnt
                ' One extra fJYUDO(2) pass runs when the first one still reports pieces.
                If resB > 0 Then resB = fJYUDO(2)

                If resj = 0 And resB = 0 And gintNOKORI = 0 Then wkint = 1
            End While

            If resj > 0 Then resj = fSenGO(0)
            If resB > 0 Then resj = fJYURGo(0)
            If rese > 0 Then rese = fJYUGo(0)


            ' gTimeUp is 1 only when Timer2 was already switched off before this point; it must be
            ' read before the line below disables the timer.
            If frmMsg.Timer2.Enabled = False Then gTimeUp = 1 Else gTimeUp = 0

            frmMsg.Timer2.Enabled = False : frmMsg.Close()

            fSakusei = gintNOKORI
            If gintNOKORI > 0 Then fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "残り駒が、" & Str(gintNOKORI) & "駒あります" & vbCrLf

            ' If the run is not timed out and the last basic pass left 0, or nothing is left, the
            ' result is 0. If it is not timed out but pieces remain, the result is -1. When timed
            ' out with pieces left, the result keeps the gintNOKORI count.
            If (gTimeUp = 0 And rese = 0) Or fSakusei = 0 Then
                fSakusei = 0
            ElseIf gTimeUp = 0 Then
                fSakusei = -1
            ElseIf gintCHUDAN > 0 Then
            End If
            gintCHUDAN = 0

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
            gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK

            If backFLG = True Then frmAutoReport.Show()

            TeNaDIM = 0 : Erase TeNA

        End If
    End Function

    ''' <summary>
    ''' Sets gintCheckCHK while checking. It is reset to 0 only on the path where fChkART does not
    ''' return 99. No return value is assigned, so the function always yields 0.
    ''' </summary>
    Public Function fCheckSJ() As Integer
        'すべての授業数のチェック

        Dim rese As Integer, backFLG As Boolean

        backFLG = mdi2019.menuView.Checked

        gintCheckCHK = 1

        frmMsg.Show() : fmLOG.Show() : fmLOG.WindowState = FormWindowState.Normal : fmLOG.Top = frmMsg.Height + 100


        frmMsg.Text = "授業のチェック"
        fmLOG.Text = "授業のチェックメッセージ"
        frmMsg.lblMessage.Text = "登録済み授業のチェックを始めました"
        fmLOG.Text1.Text = "登録済み授業のチェックを始めました" & vbCrLf
        frmMsg.comCHUDAN.Visible = True


        fmLOG.BringToFront() : frmMsg.BringToFront()

        fmLOG.Text1.Text = fmLOG.Text1.Text & "授業のチェックをしています" & vbCrLf

        rese = fChkART() 'gintATENCNTの集計(再評価をするかどうかのための）

        ' A result of 99 closes the progress form at once and skips the counting.
        If rese = 99 Then
            frmMsg.Timer2.Enabled = False : frmMsg.Close()
        Else

            ' fChkART runs a second time here, and its result alone decides the log line.
            If fChkART() = 0 Then fmLOG.Text1.Text = fmLOG.Text1.Text & "登録済み授業が多すぎるクラスや先生は見つかりませんでした" & vbCrLf & "引き続き詳細なチェックを行います" & vbCrLf

            '授業数の集計
            Call fiLCCheck() : Call fiLTCCheck()
            gintCheckCHK = 0

            fmLOG.Text1.Text = fmLOG.Text1.Text & "授業のチェックを終了しました" & vbCrLf

            ' Here gTimeUp comes from Timer2.Interval being 0, not from whether the timer is
            ' enabled.
            If frmMsg.Timer2.Interval = 0 Then gTimeUp = 1 Else gTimeUp = 0
            frmMsg.Timer2.Enabled = False : frmMsg.Close()
        End If
    End Function
    ''' <summary>
    ''' Both -1 exits before the mask save (cancel with a zero limit, or no subject chosen) need no
    ''' mask restore. -10 means nothing was left to place when the run started.
    ''' </summary>
    Public Function fTuduki(ByVal KamokuFLG As Integer) As Integer
        '続きから授業作成処理
        '戻り値　0:駒入れ成功　>0:未了　n:n駒未了　-1:作成中止　-6:再評価のない場合条件設定ボタンを使わせない
        ' -2:登録エラーもしくは中断でキャンセル -10:指導順位中断
        Dim i, stAns, kls, tes, KOMA, wkCk, wkTA As Integer
        Dim wkcnt, wkint, flgcls As Integer
        Dim backClassMASK, backLessonMASK, backTeachMASK As Integer, backFLG As Boolean

        backFLG = mdi2019.menuView.Checked

        ' Cancelling the dialog ends the function only when gintLIMIT is 0; otherwise the run
        ' continues with the existing limit.
        If frmCName.ShowDialog(mdi2019) = Windows.Forms.DialogResult.Cancel Then
            frmTenall2.TimerP = False
            If gintLIMIT = 0 Then fTuduki = -1 : Exit Function
        End If

        '自動発生の授業不可提案を行う場合，ここで１
        gintTeianCNT2 = 0 : wkTeianCNT = 0
        gintDAME = 1 '駒を外しながら，いったん駒入れに成功しても，駒を外すことを優先する

        gintCHUDAN = 0

        '続きのフォーム出力
        If KamokuFLG > 0 Then
            Call frmMLessonSEL.ShowDialog(mdi2019)
            ' No subject selected: gintDAME is reset to 0 and -1 returned, before any form is
            ' shown.
            If gintKamokuLL = 0 Then gintDAME = 0 : fTuduki = -1 : KamokuFLG = 0 : Exit Function
        Else : gintKamokuLL = 0
        End If


        If gintKamokuLL <> 0 Or gintShiteFLG > 0 Then
            ' In subject or gintShiteFLG mode, the loop below ends as soon as gintKamokuLLres(0)
            ' reaches 0.
            gintKamokuLLres(0) = 3 : gintKamokuLLres(1) = 1 : gintKamokuLLres(2) = 1 : gintKamokuLLres(3) = 1
        End If

        wkTA = 1 : kls = 1 : tes = 1
        backTeachMASK = gintTeachMASK : backClassMASK = gintClassMASK : backLessonMASK = gintLessonMASK
        If gintSMASK = 0 Then gintTeachMASK = 0 : gintClassMASK = 0 : gintLessonMASK = 0 : gintMASK.iNM(0, 0) = 0

        mdi2019.MainMenu1.Enabled = False  '作業ができないように
        frmMsg.Show() : fmLOG.Show() : fmLOG.WindowState = FormWindowState.Normal : fmLOG.Top = frmMsg.Bottom + 6
        frmMsg.Text = "時間割作成（続き）"
        fmLOG.Text = "時間割作成処理のログ"
        frmMsg.lblMessage.Text = "時間割の作成を続けます（準備中）"
        fmLOG.Text1.Text = "時間割の作成（続き）を始めました" & vbCrLf
        frmMsg.comCHUDAN.Visible = True
        fmLOG.BringToFront() : frmMsg.BringToFront()

        frmMsg.lblMessage.Text = "授業の評価をしています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の評価をしています" & vbCrLf


        '授業数の集計
        Call fiLCCheck() : Call fiLTCCheck()
        If fChkSRT() = 2 Or gintCHUDAN > 0 Then
            fTuduki = -2 '登録エラー
            frmMsg.Timer2.Enabled = False : frmMsg.Close() : gintCHUDAN = 0
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
            gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK
            Exit Function
        End If
        Call sAllFlgSET(21, "")

        Call sJSSETALL(False) 'すべて未配置に（授業と授業先生(チームTT)）

        frmMsg.Timer2.Interval = 1000 : frmMsg.Timer1.Interval = 2000
        gintLIMIT = gintSEIGEN
        frmMsg.Timer2.Enabled = True : frmMsg.Timer1.Enabled = True : frmMsg.picBox.Visible = True

        If gintNOKORI = 0 Then
            ' Setting gintCHUDAN to 10 keeps the loop from running. The result is then -10, which
            ' neither later branch changes because it is neither 0 nor positive.
            frmMsg.lblMessage.Text = "残り駒がありません。駒入れを終了します" : fmLOG.Text1.Text = fmLOG.Text1.Text & "残り駒がありません。駒入れを終了します" & vbCrLf : gintCHUDAN = 10
        Else
            frmMsg.lblMessage.Text = "駒の再評価と残り駒の再試行を繰り返しています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "駒の再評価と残り駒の再試行を繰り返しています" & vbCrLf
        End If

        If gintSINTYOK > 0 Then
            frmTenall2.Show()
            If gintSINTYOK = 1 Then frmTenall2.Option1(1).Checked = True Else frmTenall2.Option1(0).Checked = True
            frmTenall2.Timer1.Enabled = True
        End If
        fmLOG.BringToFront() : frmMsg.BringToFront()

        wkTA = 0 : kls = 0 : wkint = 0 : flgcls = 0
        ' wkcnt starts at 0 from its declaration. Once it becomes 1, the loop ends even if wkint
        ' is still 0, and that changes the final result.
        While gintCHUDAN = 0 And wkint = 0 And wkcnt = 0
            wkCk = gintSIKO : gintSIKO = 3

            Call fSenGO(2)
            wkTA = fSenDO(2) '所有解除の場合，無制限にしないと次の駒の可能性の読み込みができない
            ' With gintShiteFLG at 2 or more, both linked-basic blocks are skipped, wkcnt stays 0,
            ' and the loop ends only through gintCHUDAN or the gintKamokuLLres(0) check.
            If gintShiteFLG < 2 Then

                '第3段階　連駒を解消せず1駒を分解して配置
                kls = fJYURGo(2) : kls = fJYUDO(2)
                kls = fJYUDO(3)

                gintSIKO = wkCk


            End If
            wkTA = fSenDO(2) '所有解除の場合，無制限にしないと次の駒の可能性の読み込みができない
            gintSIKO = wkCk

            If gintShiteFLG < 2 Then

                kls = fJYURGo(2) : kls = fJYUDO(2)

                ' With nothing left, a gintTYOI above 3 and a gintTYOICNT of at least 1 keep the
                ' loop improving the placement (wkcnt 0). Any other case with nothing left sets
                ' wkcnt to 1 and stops. Leftovers always keep it running.
                If gintNOKORI = 0 Then
                    If gintTYOI > 3 Then
                        If gintTYOICNT < 1 Then
                            wkcnt = 1
                        Else
                            If flgcls = 0 Then frmMsg.lblMessage.Text = "駒配置の改善を試行しています" : fmLOG.Text1.Text = fmLOG.Text1.Text & "駒配置の改善を試行しています" & vbCrLf : flgcls = 1
                            wkcnt = 0
                        End If
                    Else
                        wkcnt = 1
                    End If
                Else
                    wkcnt = 0
                End If
                kls = fJYUGo(2)
            End If

            ' wkint is 1 only for a clean finish in which the elective and basic passes both
            ' returned 0.
            If wkTA = 0 And kls = 0 And gintNOKORI = 0 And wkcnt = 1 Then wkint = 1


            If ((gintKamokuLL > 0 Or gintShiteFLG > 0) And gintKamokuLLres(0) = 0) Then wkint = 1

        End While

        If frmMsg.Timer2.Enabled = False Then gTimeUp = 1 Else gTimeUp = 0

        frmMsg.Timer2.Enabled = False : frmMsg.Close()

        If gintCHUDAN = 10 Then
            fTuduki = -10
        Else
            fTuduki = gintNOKORI
        End If
        If gintNOKORI > 0 Then fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "残り駒が、" & Str(gintNOKORI) & "駒あります" & vbCrLf

        ' If the run is not timed out and finished cleanly, or nothing is left, the result is 0.
        ' If it is not timed out but pieces remain, the result is -1. -10 and a timed-out leftover
        ' count pass through unchanged.
        If (gTimeUp = 0 And wkint = 1) Or fTuduki = 0 Then
            fTuduki = 0
        ElseIf (gTimeUp = 0 And fTuduki > 0) Then
            fTuduki = -1
        ElseIf gintCHUDAN > 0 Then
        End If

        gintCHUDAN = 0

        gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
        gintTeachMASK = backTeachMASK : gintClassMASK = backClassMASK : gintLessonMASK = backLessonMASK


        If backFLG = True Then frmAutoReport.Show()


        TeNaDIM = 0 : Erase TeNA

    End Function

End Module
