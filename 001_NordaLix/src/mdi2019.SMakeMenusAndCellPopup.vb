' Menu and cell-popup handlers of the main MDI form. The two timetable-making items raise busy
' flags, close the other child windows, bump the step counters, rebuild shared tables and run a
' maker routine. They then turn its return code into a log line, an optional message and a choice
' about opening the overview window. Most other menu items set display or lock flags through
' komaCHK and then open or repaint child forms. The popup handlers read the clicked cell from
' TeMigi (or TeDDS), stop when a mask applies, copy the cell into shared globals and open the form
' that works on them; each *K item forwards to its base handler.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Class mdi2019
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs fSakusei(0) and reports its outcome. TimerP on frmTenall2 stays True for the whole run
    ''' and is cleared only near the end.
    ''' </summary>
    Sub menuSMake_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake.Click
        frmTenall2.TimerP = True
        ' Read before subUNLoadAllWithOutAI so the report window can be reopened afterwards if it
        ' was switched on.
        Dim r As Boolean = menuView.Checked
        ' gintDAME stays 1 until the outcome has been handled, then returns to 0.
        gintDAME = 1
        gintMatteFLG = 1
        Call subUNLoadAllWithOutAI()


        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(0)
        sItteJ(0)
        Call sJSLHRsetALL()
        Call TenaTBLMake()
        Dim Retuen As Integer = 0
        ' Return codes: 0 means finished, or stopped when gintCHUDAN is nonzero; -5 means a
        ' partial try because the time was short; -4..-1 means stopped; any other value, positive
        ' or below -5, means the time limit was hit. Retuen starts at 0, and only Yes or Ok leads
        ' to the overview. The -5..-1 branches never set it, so no overview opens.
        Select Case fSakusei(0)
            Case 0
                If gintCHUDAN = 0 Then
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を完了しました" & vbCrLf
                Else
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を中断しました" & vbCrLf
                End If
                ' A nonzero gintGuideMSG suppresses the dialog and is treated as if Yes was
                ' chosen.
                If gintGuideMSG = 0 Then
                    If gintCHUDAN = 0 Then
                        ' A gintSINTYOK of zero or less asks Yes/No. A positive value shows an
                        ' OK-only box, and its Ok also opens the overview. Example: gintSINTYOK =
                        ' 3 shows OK, returns Ok, and frmTenall2 opens without a question.
                        If gintSINTYOK <= 0 Then
                            Retuen = MsgBox("時間割作成を完了しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                        Else
                            Retuen = MsgBox("時間割作成を完了しました。", MsgBoxStyle.OkOnly, "時間割作成")
                        End If
                    Else
                        ' The OK result of this interrupted message also passes the check below,
                        ' so the overview still opens.
                        Retuen = MsgBox("時間割作成を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    Retuen = MsgBoxResult.Yes
                End If
            Case -5
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間が短いので、選択と連続授業の一部のみ試行して中断しました" & vbCrLf
                If gintGuideMSG = 0 Then
                    MsgBox("指定時間が短いので、選択と連続授業の一部のみ試行して中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                End If
            Case -4, -3, -2, -1
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を中断しました" & vbCrLf
                If gintGuideMSG = 0 Then
                    MsgBox("時間割作成を中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                End If
            Case Else
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間になりましたので、時間割作成を中断しました" & vbCrLf
                If gintGuideMSG = 0 Then
                    If gintSINTYOK <= 0 Then
                        Retuen = MsgBox("指定時間になりましたので、時間割作成を中断しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                    Else
                        Retuen = MsgBox("指定時間になりましたので、時間割作成を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    Retuen = MsgBoxResult.Yes
                End If
        End Select
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        gintDAME = 0
        If r Then
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If
        ' Resets flags with code 21 and an empty letter, then rebuilds the table again so the
        ' overview reflects the finished run.
        If Retuen = MsgBoxResult.Yes Or Retuen = MsgBoxResult.Ok Then
            Call komaCHK.sAllFlgSET(21, "")
            Call TenaTBLMake()
            frmTenall2.Show()
            ' A positive gintNOKORI also brings the leftover window to the front in normal size.
            If gintNOKORI > 0 Then
                frmNOKORI.Show()
                frmNOKORI.BringToFront()
                frmNOKORI.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
        End If
        frmTenall2.TimerP = False
        ' Repaints every child form whatever the outcome.
        sfrmPaintALL()
    End Sub
    Sub menuSMake3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake3.Click
        ' Under Option Strict Off, the Tag is converted implicitly to the Integer index passed on.
        Dim Index As Integer = menuSMake3.Tag
        menuMAKEclicks(Index)

    End Sub
    ''' <summary>
    ''' Same setup as menuSMake_Click, but it runs fTudukiAK(1). TenaTBLMake is called here before
    ''' sJSLHRsetALL.
    ''' </summary>
    Sub menuSMake4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake4.Click

        Dim r As Boolean = menuView.Checked

        gintDAME = 1
        gintMatteFLG = 1
        Call subUNLoadAllWithOutAI()

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(0)
        sItteJ(0)
        Call TenaTBLMake()
        Call sJSLHRsetALL()
        Dim Retuen As Integer = 0
        ' Codes: 0 means tried, or stopped when gintCHUDAN is nonzero; -5..-1 means stopped; -10
        ' means nothing to move; anything else means the time limit was hit.
        Select Case fTudukiAK(1)
            Case 0
                If gintCHUDAN = 0 Then
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を試行しました" & vbCrLf
                Else
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を中断しました" & vbCrLf
                End If
                If gintGuideMSG = 0 Then
                    If gintCHUDAN = 0 Then
                        If gintSINTYOK <= 0 Then
                            Retuen = MsgBox("赤駒の自動振替を試行しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                        Else
                            Retuen = MsgBox("赤駒の自動振替を試行しました。", MsgBoxStyle.OkOnly, "時間割作成")
                        End If
                    Else
                        Retuen = MsgBox("赤駒の自動振替を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    ' With messages suppressed, a stopped run leaves Retuen at 0, so no overview
                    ' opens.
                    If gintCHUDAN = 0 Then
                        Retuen = MsgBoxResult.Yes
                    End If
                End If
            Case -5, -4, -3, -2, -1
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を中断しました" & vbCrLf
                ' With messages shown, the OK result is discarded and the overview stays closed.
                ' With messages suppressed, Retuen becomes Yes and the overview opens.
                If gintGuideMSG = 0 Then
                    MsgBox("赤駒の自動振替を中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                Else
                    Retuen = MsgBoxResult.Yes
                End If
            Case -10
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "振替対象の赤駒がありません。赤駒の自動振替を終了しました" & vbCrLf
                ' The -10 and time-limit branches show their dialogs even when gintGuideMSG is
                ' nonzero.
                If gintSINTYOK <= 0 Then
                    Retuen = MsgBox("振替対象の赤駒がありません。赤駒の自動振替を終了しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                Else
                    Retuen = MsgBox("振替対象の赤駒がありません。赤駒の自動振替を終了しました。", MsgBoxStyle.OkOnly, "時間割作成")
                End If
            Case Else
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間になりましたので、赤駒の自動振替を中断しました" & vbCrLf
                If gintSINTYOK <= 0 Then
                    Retuen = MsgBox("指定時間になりましたので、赤駒の自動振替を中断しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                Else
                    Retuen = MsgBox("指定時間になりましたので、赤駒の自動振替を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                End If
        End Select
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        gintDAME = 0
        If r Then
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If
        ' Only frmTenall2 is opened here. There is no flag reset, no leftover window and no TimerP
        ' change.
        If Retuen = MsgBoxResult.Yes Or Retuen = MsgBoxResult.Ok Then
            frmTenall2.Show()
        End If
        sfrmPaintALL()
    End Sub


    Sub menuTAIRUC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUC.Click
        ' Each TAIRU item passes code 21 and the letter that matches the form it opens (C, L, R,
        ' T). After On Error Resume Next, the remaining statements still run if one of them
        ' raises.
        Call komaCHK.sAllFlgSET(21, "C")
        On Error Resume Next
        frmClassA.Show()
        frmClassA.BringToFront()
        frmClassA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Sub menuTAIRUL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUL.Click
        Call komaCHK.sAllFlgSET(21, "L")
        On Error Resume Next
        frmLessonA.Show()
        frmLessonA.BringToFront()
        frmLessonA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Sub menuTAIRUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUR.Click
        Call komaCHK.sAllFlgSET(21, "R")
        On Error Resume Next
        frmRoomA.Show()
        frmRoomA.BringToFront()
        frmRoomA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Sub menuTAIRUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUT.Click
        Call komaCHK.sAllFlgSET(21, "T")
        On Error Resume Next
        frmTeachA.Show()
        frmTeachA.BringToFront()
        frmTeachA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Sub menuTeach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTeach.Click
        ' Same pattern as menuTAIRUT_Click but with code 20.
        Call komaCHK.sAllFlgSET(20, "T")
        On Error Resume Next
        frmTeachA.Show()
        frmTeachA.BringToFront()
        frmTeachA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Sub menuTEXTS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTEXTS.Click
        On Error Resume Next

        ' The printer flag is set and the other child windows are closed before the settings form
        ' is placed at the top-left.
        gintPrinter = True
        Call subUNLoadAllWithOutAI()
        fmdcPrnSettei1.Show()
        fmdcPrnSettei1.BringToFront()
        fmdcPrnSettei1.WindowState = System.Windows.Forms.FormWindowState.Normal
        fmdcPrnSettei1.Top = 0
        fmdcPrnSettei1.Left = 0
    End Sub
    Sub menuTJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTJyugyo.Click
        On Error Resume Next
        frmTeachJA.Show()
        frmTeachJA.BringToFront()
        frmTeachJA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Sub menuUnlock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuUnlock.Click
        ' menuUnlock and menuUnlock2 do the same thing: clear through sAllFlgSET2(0), then
        ' repaint.
        Call komaCHK.sAllFlgSET2(0)
        sfrmPaintALL()
    End Sub
    Sub menuUnlock2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuUnlock2.Click
        Call komaCHK.sAllFlgSET2(0)
        sfrmPaintALL()
    End Sub

    Sub menuVER_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuVER.Click
        MsgBox("現在のバージョン" & VB.ChrW(&H3000) & "V " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & VB.ChrW(&H3000), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "バージョン情報")
    End Sub

    ''' <summary>
    ''' Toggles the check and keeps frmAutoReportFLG equal to it. The paint call runs in both
    ''' branches, including just after the close.
    ''' </summary>
    Sub menuView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuView.Click
        On Error Resume Next
        If menuView.Checked = True Then
            menuView.Checked = False
            frmAutoReportFLG = False
            frmAutoReport.Close()
        Else
            menuView.Checked() = True
            frmAutoReportFLG = True
            frmAutoReport.Show()
        End If
        Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
    End Sub
    Sub menuZen1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen1.Click
        ' menuZen1 and menuZen12 pass 0 to sAllFlgSET3; menuZen2 and menuZen22 pass 1.
        Call komaCHK.sAllFlgSET3(0)
        sfrmPaintALL()
    End Sub
    Sub menuZen12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen12.Click
        Call komaCHK.sAllFlgSET3(0)
        sfrmPaintALL()
    End Sub
    Sub menuZen2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen2.Click
        Call komaCHK.sAllFlgSET3(1)
        sfrmPaintALL()
    End Sub
    Sub menuZen22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen22.Click
        Call komaCHK.sAllFlgSET3(1)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Removes the piece in the right-clicked cell. Each mask check that hits shows its message and
    ''' ends the handler before anything changes.
    ''' </summary>
    Sub pop1Hazusi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Hazusi.Click
        Dim D As Integer
        Dim h As Integer
        Dim C As Integer
        Dim R As Integer
        Dim L As Integer
        Dim sT As Integer
        Dim J As Integer
        Dim X As Integer
        ' TeMigi holds the day, hour, class, room, lesson, teacher and lesson index of the clicked
        ' cell.
        D = TeMigi.sDD
        h = TeMigi.sHH
        C = TeMigi.sCC
        R = TeMigi.sRR
        L = TeMigi.sLL
        sT = TeMigi.sTT
        J = TeMigi.sJJ
        X = TeMigi.sJJ
        ' The proposal mask applies only when its master entry iNM(0,0) and the cell's own entry
        ' are both 1, and only for positive D and h.
        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(D, h) = 1 And D > 0 And h > 0 Then
            MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If gintTeachMASK > 0 And Teach(sT).optMASK > 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        ' The check is made per cell on slot 1 of the teacher's day/hour data. The class and
        ' lesson checks below follow the same two-step pattern.
        If fTeachMASKCheck(InTeach(sT).DDHH(D, h).intNum(1), InTeach2(sT).DDHH(D, h).intHOPT(1), 0) <> 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If gintClassMASK > 0 And Class_Renamed(C).optMASK > 0 Then
            MsgBox("クラスマスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If fClassMASKCheck(InClass(C).DDHH(D, h).intNum(1), InClass2(C).DDHH(D, h).intHOPT(1), 0) <> 0 Then
            MsgBox("クラスマスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If gintLessonMASK > 0 And Lesson(L).optMASK > 0 Then
            MsgBox("科目マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If fLessonMASKCheck(InLesson(L).DDHH(D, h).intNum(1), InLesson2(L).DDHH(D, h).intHOPT(1), 0) <> 0 Then
            MsgBox("科目マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        ' Class and lesson must be set. The teacher may be 0 only when gSPFlg is 5, and the room
        ' only when gSPFlg2 is 5. Example: gSPFlg = 5, sT = 0, C = 3, R = 2, L = 4 passes.
        If C > 0 AndAlso (sT > 0 OrElse gSPFlg = 5) AndAlso (R > 0 OrElse gSPFlg2 = 5) AndAlso L > 0 Then
            TeachTeNaMode = 1
            tenaNUM = J
            tenaJnum = TeMigi.sjNUM
            tenaKnum = TeMigi.sKnum
            ' Options 10-13 and 30-33 can be removed; 20-23 and 40-43 are fixed lessons. Any other
            ' option changes nothing and only repaints.
            Select Case TeMigi.sOPT
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    ' sT = 0 can only get here when gSPFlg is 5, so the removal goes through the
                    ' class instead of a teacher.
                    If sT = 0 Then
                        Call CsjOut(C, D, h, 1)
                    Else

                        Call TsjOut(sT, D, h, 1)
                    End If
                    ' Recomputes the shared lesson state after the piece is taken out.
                    Call sJSSETALL(False)

                Case 20, 21, 22, 23, 40, 41, 42, 43
                    ' The OK/Cancel answer is not read; in both cases nothing changes.
                    MsgBox("確定授業は駒はずしできません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")

            End Select
            Call sfrmPaintALL()
        End If
        Exit Sub

    End Sub

    Sub pop1HazusiK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1HazusiK.Click
        ' Forwards to the base handler with the base menu item as sender.
        Call pop1Hazusi_Click(pop1Hazusi, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Opens the proposal form for the clicked cell. Pic1 on frmTenall2 is disabled while this
    ''' runs.
    ''' </summary>
    Sub pop1Huri_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Huri.Click
        If frmTenall2.Visible Then
            If frmTenall2.Pic1.Visible Then
                frmTenall2.Pic1.Enabled = False
            End If
        End If
        Dim D As Integer
        Dim h As Integer
        Dim C As Integer
        Dim R As Integer
        Dim L As Integer
        Dim sT As Integer
        Dim J As Integer
        Dim X As Integer
        D = TeMigi.sDD
        h = TeMigi.sHH
        C = TeMigi.sCC
        R = TeMigi.sRR
        L = TeMigi.sLL
        sT = TeMigi.sTT
        J = TeMigi.sJJ
        X = TeMigi.sJJ
        ' An ElseIf chain checks only the proposal and teacher masks. It has no early exit, so
        ' Pic1 is always enabled again at the end.
        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(D, h) = 1 And D > 0 And h > 0 Then
            MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
        ElseIf gintTeachMASK > 0 And Teach(sT).optMASK > 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
        ElseIf fTeachMASKCheck(InTeach(sT).DDHH(D, h).intNum(1), InTeach2(sT).DDHH(D, h).intHOPT(1), 0) <> 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
        Else
            If C > 0 And (sT > 0 Or gSPFlg = 5) And (R > 0 Or gSPFlg2 = 5) And L > 0 Then
                ' TeachTeNaMode is 1 here and 2 in pop1ido_Click; otherwise the shared values they
                ' set are the same.
                TeachTeNaMode = 1
                tenaNUM = J
                tenaJnum = TeMigi.sjNUM
                tenaKnum = TeMigi.sKnum
                Select Case TeMigi.sOPT
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        ' The cell's lesson kind, length, day and hour are copied to globals
                        ' before frmTEIAN is shown.
                        TenaSJ = TeMigi.sSJ
                        tenaLen = TeMigi.sLEN
                        TenaDD = TeMigi.sDD
                        TenaHH = TeMigi.sHH
                        frmTEIAN.Show()
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        MsgBox("確定授業は提案できません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")

                End Select
            End If
        End If
        If frmTenall2.Visible Then
            If frmTenall2.Pic1.Visible Then
                frmTenall2.Pic1.Enabled = True
            End If
        End If
        Exit Sub

    End Sub
    Sub pop1HuriK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1HuriK.Click
        Call pop1Huri_Click(pop1Huri, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Same checks as pop1Huri_Click but ends early with Exit Sub. It uses mode 2, does not lock
    ''' Pic1, and repaints afterwards.
    ''' </summary>
    Sub pop1ido_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1ido.Click
        Dim D As Integer
        Dim h As Integer
        Dim C As Integer
        Dim R As Integer
        Dim L As Integer
        Dim sT As Integer
        Dim J As Integer
        Dim X As Integer
        D = TeMigi.sDD
        h = TeMigi.sHH
        C = TeMigi.sCC
        R = TeMigi.sRR
        L = TeMigi.sLL
        sT = TeMigi.sTT
        J = TeMigi.sJJ
        X = TeMigi.sJJ

        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(D, h) = 1 And D > 0 And h > 0 Then
            MsgBox("提案マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If gintTeachMASK > 0 And Teach(sT).optMASK > 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If fTeachMASKCheck(InTeach(sT).DDHH(D, h).intNum(1), InTeach2(sT).DDHH(D, h).intHOPT(1), 0) <> 0 Then
            MsgBox("先生マスクが有効なため、提案できません", MsgBoxStyle.OkOnly, "マスクされています")
            Exit Sub
        End If
        If C > 0 And (sT > 0 Or gSPFlg = 5) And (R > 0 Or gSPFlg2 = 5) And L > 0 Then
            TeachTeNaMode = 2
            tenaNUM = J
            tenaJnum = TeMigi.sjNUM
            tenaKnum = TeMigi.sKnum
            Select Case TeMigi.sOPT
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    TenaSJ = TeMigi.sSJ
                    tenaLen = TeMigi.sLEN
                    TenaDD = TeMigi.sDD
                    TenaHH = TeMigi.sHH
                    frmTEIAN.Show()
                Case 20, 21, 22, 23, 40, 41, 42, 43
                    MsgBox("確定授業は提案できません。通常授業に変えてから作業して下さい", MsgBoxStyle.OkCancel, "確定授業です")

            End Select
            Call sfrmPaintALL()
        End If

        Exit Sub
    End Sub
    Sub pop1idoK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1idoK.Click
        Call pop1ido_Click(pop1ido, New System.EventArgs())
    End Sub
    Sub pop1Jisyu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Jisyu.Click
        ' Copies every field of the clicked cell into the Jisyu* globals before the teacher
        ' selection form opens.
        JisyuTT = TeMigi.sTT
        JisyuCC = TeMigi.sCC
        JisyuLL = TeMigi.sLL
        JisyuRR = TeMigi.sRR
        JisyuSJ = TeMigi.sSJ
        JisyuJNO = TeMigi.JNO
        JisyuJJ = TeMigi.sJJ
        JisyuJnum = TeMigi.sjNUM
        JisyuKnum = TeMigi.sKnum
        JisyuHOPT = TeMigi.sOPT
        JisyuHH = TeMigi.sHH
        JisyuDD = TeMigi.sDD

        frmJiTeachSEL.Show()
        frmJiTeachSEL.BringToFront()
    End Sub
    Sub pop1Jyugyou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Jyugyou.Click
        ' A sSJ of 1 opens the ordinary lesson grid, a sSJ of 2 opens the combo-based form, and
        ' any other value does nothing.
        If TeMigi.sSJ = 1 Then
            frmJyugyo.Show()
            frmJyugyo.BringToFront()
            ' Lets the newly shown form handle pending messages before its grid is scrolled and
            ' selected.
            System.Windows.Forms.Application.DoEvents()
            ' sJJ is used directly as the grid row and must lie in 1..gintJyugyo.
            If TeMigi.sJJ > 0 And TeMigi.sJJ <= gintJyugyo Then
                frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = TeMigi.sJJ
                frmJyugyo.grdJyu.ClearSelection()
                frmJyugyo.grdJyu(6, TeMigi.sJJ).Selected = True
                frmJyugyo.grdJyu.ClearSelection()
                ' The column is sKnum + 6. Example: sKnum = 2 selects column 8 in row sJJ. Column
                ' 6 is selected first and then cleared.
                frmJyugyo.grdJyu(TeMigi.sKnum + 6, TeMigi.sJJ).Selected = True
                Call frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            End If
        ElseIf TeMigi.sSJ = 2 Then
            frmSJyugyo.Show()
            frmSJyugyo.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            If TeMigi.sJJ > 0 And TeMigi.sJJ <= gintSJyugyo Then
                ' The same lesson index becomes the combo's SelectedIndex when it lies in
                ' 1..gintSJyugyo.
                frmSJyugyo.ComboS.SelectedIndex = TeMigi.sJJ
            End If
        End If
    End Sub
    Sub pop1JyugyouK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1JyugyouK.Click
        Call pop1Jyugyou_Click(pop1Jyugyou, New System.EventArgs())
    End Sub
    Sub pop1Kakikae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kakikae.Click
        ' Reads TeDDS, not TeMigi; if teacher, lesson, class or room is 0, nothing happens.
        If TeDDS.sTT = 0 Or TeDDS.sLL = 0 Or TeDDS.sCC = 0 Or TeDDS.sRR = 0 Then Exit Sub
        ' The dialog is modal, so the repaint runs only after it closes.
        frmKMKakikae.ShowDialog(Me)
        sfrmPaintALL()
        Exit Sub
    End Sub
End Class
