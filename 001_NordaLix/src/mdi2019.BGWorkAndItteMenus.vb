' Finishes a background timetable run and handles the main MDI form's menu commands: removing
' placed pieces, print setup, the overview window, help and the step-history settings. BGWork
' marks the app busy, bumps the step counters, refreshes the tables, and reports the outcome
' chosen by fTuduki(BGIndex) in the log and a message box; it may then open the overview and
' remaining-pieces forms. Both removal handlers test each lesson slot against the cell, teacher,
' class and lesson masks, clear what passes, then run sJSSETALL(True) and repaint once. gintDAME
' is the shared busy flag: BGWork holds it at 1 while it runs, and the menu handlers warn or exit
' while it is nonzero. The history mode lives in gintItteFLG (0, 1 or 2) and is saved with
' SaveSetting whenever the mode items change it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form
    Private Sub BGWork()
        ' The View menu state is read before any form is unloaded, so the report decision at the
        ' end uses the state from when the run finished.
        Dim BGVIEW As Boolean
        BGVIEW = menuView.Checked

        ' While gintDAME is nonzero, the File and history menus show a warning and the
        ' back/forward handlers exit at once; it is cleared again only near the end of this
        ' method.
        gintDAME = 1
        gintMatteFLG = 1
        Call subUNLoadAllWithOutAI()
        ' The step counters are raised before sItteS(0) and sItteJ(0), the same order the removal
        ' handlers use, so a finished run counts as one step in the history menu labels.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteS(0)
        Call sItteJ(0)
        Call TenaTBLMake()
        Call sJSLHRsetALL()

        Dim YesNo As Integer
        ' YesNo stays 0 unless a branch sets it; only 6 (Yes) or 1 (OK) opens the overview below,
        ' so any other value ends with just the repaint.
        YesNo = 0
        Call subUNLoadWithoutME("frmCName")
        Select Case fTuduki(BGIndex)
            Case 0 '自己解答
                ' When gintGuideMSG is nonzero, no message is shown here. A completed run then
                ' opens the overview directly (YesNo = 6), and an interrupted one opens nothing.
                If gintCHUDAN = 0 Then
                    fmLOG.Text1.Text = fmLOG.Text1.Text + vbCrLf & "時間割作成を完了しました" & vbCrLf
                Else
                    fmLOG.Text1.Text = fmLOG.Text1.Text + vbCrLf & "時間割作成を中断しました" & vbCrLf
                End If
                ' An OK-only box returns 1, so even when gintSINTYOK is positive the overview
                ' still opens after a completed run; with gintSINTYOK = 0 it opens only if the
                ' user answers Yes.
                If gintGuideMSG = 0 Then
                    If gintCHUDAN = 0 Then
                        If gintSINTYOK <= 0 Then
                            YesNo = MsgBox("時間割作成を完了しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                        Else
                            YesNo = MsgBox("時間割作成を完了しました。", MsgBoxStyle.OkOnly, "時間割作成")
                        End If
                    Else
                        YesNo = MsgBox("時間割作成を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    If gintCHUDAN = 0 Then
                        YesNo = 6
                    End If
                End If
            Case -1, -2, -3, -4, -5 '人が中断
                fmLOG.Text1.Text = fmLOG.Text1.Text + vbCrLf & "時間割作成を中断しました" & vbCrLf
                ' The result of this box is discarded, so a user stop with guide messages on opens
                ' nothing, while with guide messages off YesNo = 6 opens the overview, unlike an
                ' interrupted case 0 run.
                If gintGuideMSG = 0 Then
                    MsgBox("時間割作成を中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                Else
                    YesNo = 6
                End If

            ' This case and the time-limit case ignore gintGuideMSG and always show a box.
            Case -10
                fmLOG.Text1.Text = fmLOG.Text1.Text + vbCrLf & "残り駒がありません。作成を終了しました" & vbCrLf
                If gintSINTYOK <= 0 Then
                    YesNo = MsgBox("残り駒がありません。作成を終了しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                Else
                    YesNo = MsgBox("残り駒がありません。作成を終了しました。", MsgBoxStyle.OkOnly, "時間割作成")
                End If

            Case Else '指定時間になり中断
                fmLOG.Text1.Text = fmLOG.Text1.Text + vbCrLf & "指定時間になりましたので、時間割作成を中断しました" & vbCrLf
                If gintSINTYOK <= 0 Then
                    YesNo = MsgBox("指定時間になりましたので、時間割作成を中断しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                Else
                    YesNo = MsgBox("指定時間になりましたので、時間割作成を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                End If
        End Select
        ' The cursor and busy flag are reset before any form is shown, so menus opened from those
        ' forms are no longer blocked.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        gintDAME = 0


        If BGVIEW = True Then
            frmAutoReport.Show()
            ' The paint handler is called directly right after Show so the report is drawn at
            ' once.
            Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If


        ' Example: gintSINTYOK = 3 and a completed run show an OK box that returns 1, which passes
        ' this test just as a Yes (6) does.
        If YesNo = 6 Or YesNo = 1 Then '一覧表示する
            Dim IDX As Integer
            Dim sBLANK As String
            IDX = 21 'すべての駒
            sBLANK = ""
            ' TenaTBLMake runs again after sAllFlgSET(21, ""), ahead of showing frmTenall2.
            Call sAllFlgSET(IDX, sBLANK)
            Call TenaTBLMake()
            frmTenall2.Show()
            ' The remaining-pieces form is raised and restored only when gintNOKORI is above zero.
            If gintNOKORI > 0 Then
                frmNOKORI.Show()
                frmNOKORI.BringToFront()
                frmNOKORI.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
        End If

        Call sfrmPaintALL()

    End Sub

    Public Sub menuDMake2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuDMake2.Click
        Dim Index As Integer = CInt(menuDMake2.Tag)

        ' The shared handler gets menuDMake2 as its sender, so it can tell which menu item started
        ' it.
        menuDMake_Click(menuDMake2, New System.EventArgs())
    End Sub

    Public Sub menuEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuEnd.Click
        Dim ANSWER As Integer

        ' Only a return of 0 from subUNLoadAll lets the main form close; any other value keeps it
        ' open.
        ANSWER = subUNLoadAll()

        If ANSWER = 0 Then
            Me.Close()
        End If

    End Sub

    Public Sub menuFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuFile.Click
        Dim ANS As Object
        ' Opening the File menu refreshes the auto-backup item; gintSaveAuto = 10 gives the text
        ' "自動バックアップ（約 10分間隔）", since Str puts a leading space before positive numbers.
        If gintSaveAuto > 0 Then
            menuSaveAuto.Checked = True
            menuSaveAuto.Text = "自動バックアップ（約" + Str(gintSaveAuto) + "分間隔）"
            Timer1.Enabled = True
        Else
            menuSaveAuto.Checked = False
            menuSaveAuto.Text = "自動バックアップの設定"
        End If
        If gintDAME <> 0 Then
            ' The drop-down is hidden before the warning, so no File command can be picked while a
            ' run is active.
            menuFile.HideDropDown()
            ANS = MsgBox("駒入れの作業中は他の操作を行わないでください", MsgBoxStyle.Information)
        End If
    End Sub

    Public Sub menuHAZUSHIDH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHAZUSHIDH.Click
        Dim ANSWER As Integer
        ' Both the ordinary and the selected-lesson counts must be zero for the message; otherwise
        ' the main form is disabled and frmJDHHaz is shown modally with this form as owner.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            ANSWER = MsgBox("登録されている授業や選択合同展開ＴＴ授業がありません", MsgBoxStyle.Information, "授業未登録")
        Else
            Me.Enabled = False
            Call frmJDHHaz.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Clears the day and period of ordinary lessons (JUGYO) whose slot is not masked and whose
    ''' intHOPT is exactly 10; J runs from 0 to gintJyugyo inclusive and slots from 1 to numMAX.
    ''' </summary>
    Public Sub menuHAZUSHIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHAZUSHIT.Click
        Dim I, J As Integer
        Dim KOTEI As Integer

        Dim ANSNO As Boolean
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0)

        ' From here, a failing statement is skipped and the loop goes on, for example an
        ' out-of-range index in Teach(...) leaves ANSNO as it was.
        On Error Resume Next

        Dim NONon As Integer


        NONon = 0

        KOTEI = 0

        For J = 0 To gintJyugyo

            For I = 1 To JUGYO(J).JYU.numMAX
                ANSNO = 0
                ' The cell mask is on only when gintMASK.iNM(0, 0) is nonzero and applies only to
                ' placed slots (day and period both above 0); for example, day 2 period 3 with
                ' iNM(2, 3) = 1 keeps the slot and sets NONon.
                If gintMASK.iNM(0, 0) <> 0 And JUGYO(J).JYU.intDnum(I) > 0 And JUGYO(J).JYU.intHnum(I) > 0 And gintMASK.iNM(JUGYO(J).JYU.intDnum(I), JUGYO(J).JYU.intHnum(I)) > 0 Then
                    ANSNO = 1
                End If

                ' Each of the three per-item masks counts only when its global switch is exactly 1
                ' and the lesson's teacher, class or lesson has optMASK = 1; any one match keeps
                ' every slot of that lesson.
                If gintTeachMASK = 1 Then
                    If Teach(JUGYO(J).CRLT.intT).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If
                If gintClassMASK = 1 Then
                    If Class_Renamed(JUGYO(J).CRLT.intC).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If

                If gintLessonMASK = 1 Then
                    If Lesson(JUGYO(J).CRLT.intL).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If
                ' ANSNO is Boolean but is assigned 0 and 1 under Option Strict Off, where 1
                ' converts to True; an unmasked slot with intHOPT 10 gets day and period 0, and
                ' any other intHOPT sets KOTEI and stays placed.
                If ANSNO = False Then

                    If JUGYO(J).JYU.intHOPT(I) = 10 Then
                        JUGYO(J).JYU.intDnum(I) = 0
                        JUGYO(J).JYU.intHnum(I) = 0
                    Else
                        KOTEI = 1
                    End If

                Else
                    NONon = 1
                End If

            Next
        Next

        ' The rebuild and repaint run once after every lesson has been processed, not per slot.
        Call sJSSETALL(True)

        Call sfrmPaintALL()

        ' The message depends on which of KOTEI and NONon were set; when neither was, no message
        ' is shown.
        If KOTEI = 1 And NONon = 0 Then
            MsgBox("連続授業や確定授業は駒はずしできませんでした。単駒の授業のみ駒はずししました", MsgBoxStyle.Information, "確定授業です")
        Else
            If KOTEI = 1 And NONon = 1 Then
                MsgBox("マスクされた授業や連続授業や確定授業は駒はずしできませんでした。単駒の授業のみ駒はずししました", MsgBoxStyle.Information, "確定授業です")
            Else
                If KOTEI = 0 And NONon = 1 Then
                    MsgBox("マスクされた授業や連続授業は駒はずしできませんでした。単駒の授業のみ駒はずししました", MsgBoxStyle.Information, "確定授業です")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes pieces from both selected lessons (Sentaku) and ordinary lessons, with the same mask
    ''' tests but a cut-off of intHOPT below 39 for Sentaku and below 19 for JUGYO.
    ''' </summary>
    Public Sub menuHAZUSHIZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHAZUSHIZ.Click

        Dim I, J, K As Integer

        Dim ANSNO As Boolean
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteS(0)
        Call sItteJ(0)

        On Error Resume Next


        Dim NONon As Integer
        Dim ES As Integer

        ES = 0
        NONon = 0


        For J = 0 To gintSJyugyo

            For I = 1 To Sentaku(J).JYU.numMAX
                ANSNO = 0
                If gintMASK.iNM(0, 0) <> 0 And Sentaku(J).JYU.intDnum(I) > 0 And Sentaku(J).JYU.intHnum(I) > 0 And gintMASK.iNM(Sentaku(J).JYU.intDnum(I), Sentaku(J).JYU.intHnum(I)) > 0 Then
                    ANSNO = 1
                End If
                For K = 1 To Sentaku(J).intCRLTMAX
                    If gintTeachMASK = 1 Then
                        If Teach(Sentaku(J).CRLT(K).intT).optMASK = 1 And (Mid(New String(Sentaku(J).CRLT(K).jFlg), I, 1) = "○") Then
                            ANSNO = 1
                        End If
                    End If
                    If gintClassMASK = 1 Then
                        If Class_Renamed(Sentaku(J).CRLT(K).intC).optMASK = 1 And (Mid(New String(Sentaku(J).CRLT(K).jFlg), I, 1) = "○") Then
                            ANSNO = 1
                        End If
                    End If

                    If gintLessonMASK = 1 Then
                        If Lesson(Sentaku(J).CRLT(K).intL).optMASK = 1 And (Mid(New String(Sentaku(J).CRLT(K).jFlg), I, 1) = "○") Then
                            ANSNO = 1
                        End If
                    End If
                Next K
                If ANSNO = False Then

                    ' Slots at or above the cut-off are kept and set ES; for example, intHOPT 20
                    ' is cleared on a Sentaku slot but kept on a JUGYO slot, where the limit is
                    ' 19.
                    If Sentaku(J).JYU.intHOPT(I) < 39 Then
                        Sentaku(J).JYU.intDnum(I) = 0
                        Sentaku(J).JYU.intHnum(I) = 0
                    Else
                        ES = 1
                    End If

                Else
                    NONon = 1
                End If

            Next I
        Next J

        For J = 0 To gintJyugyo

            For I = 1 To JUGYO(J).JYU.numMAX
                ANSNO = 0
                If gintMASK.iNM(0, 0) <> 0 And JUGYO(J).JYU.intDnum(I) > 0 And JUGYO(J).JYU.intHnum(I) > 0 And gintMASK.iNM(JUGYO(J).JYU.intDnum(I), JUGYO(J).JYU.intHnum(I)) > 0 Then
                    ANSNO = 1
                End If

                If gintTeachMASK = 1 Then
                    If Teach(JUGYO(J).CRLT.intT).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If
                If gintClassMASK = 1 Then
                    If Class_Renamed(JUGYO(J).CRLT.intC).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If
                If gintLessonMASK = 1 Then
                    If Lesson(JUGYO(J).CRLT.intL).optMASK = 1 Then
                        ANSNO = 1
                    End If
                End If
                If ANSNO = False Then

                    If JUGYO(J).JYU.intHOPT(I) < 19 Then
                        JUGYO(J).JYU.intDnum(I) = 0
                        JUGYO(J).JYU.intHnum(I) = 0
                    Else
                        ES = 1
                    End If

                Else
                    NONon = 1
                End If

            Next I
        Next J

        Call sJSSETALL(True)

        Call sfrmPaintALL()
        ' As in the single-piece handler, which message appears depends on ES and NONon, and
        ' nothing is shown when both are 0.
        If ES = 1 And NONon = 0 Then
            MsgBox("確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "確定授業があります")
        Else
            If ES = 1 And NONon = 1 Then
                MsgBox("マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "マスクが有効で確定授業があります")
            Else
                If ES = 0 And NONon = 1 Then
                    MsgBox("マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい", MsgBoxStyle.Information, "マスクが有効です")
                End If
            End If
        End If
    End Sub

    Public Sub menuHelpA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHelpA.Click
        menuVER.Text = "バージョン　V " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
    End Sub

    Public Sub menuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHelp.Click
        Call subHELPOpen(CStr(0))
    End Sub

    Public Sub menuhtmlS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuhtmlS.Click
        On Error Resume Next

        ' Show is not modal, so Pic1 on the overview is disabled only while fmdcPrnSettei2 is
        ' being shown and placed at the top-left corner.
        If frmTenall2.Visible = True Then
            frmTenall2.Pic1.Enabled = False
        End If

        gintPrinter = True
        fmdcPrnSettei2.Show()
        fmdcPrnSettei2.BringToFront()
        fmdcPrnSettei2.WindowState = System.Windows.Forms.FormWindowState.Normal
        fmdcPrnSettei2.Top = 0
        fmdcPrnSettei2.Left = 0

        If frmTenall2.Visible = True Then
            frmTenall2.Pic1.Enabled = True
        End If
    End Sub

    Public Sub menuInsatuS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuInsatuS.Click
        ' Without a working printer the handler stops here, before any auto-save or unloading.
        If GBolPrinterSet = False Then
            MsgBox("プリンターが正常にインストールされていません。", MsgBoxStyle.OkOnly, "ミライのＡＩ時間割 2019 Pro 体験版　")
            Exit Sub
        End If

        ' The auto-save and the unloading of other forms both come before the print settings
        ' window opens; Err.Clear then resets anything those calls left in Err.
        Call subSaveAuto()

        Call subUNLoadAllWithOutAI()

        Err.Clear()

        gintPrinter = True
        fmdcPrnSettei.Show()
        fmdcPrnSettei.BringToFront()
        fmdcPrnSettei.WindowState = System.Windows.Forms.FormWindowState.Normal
        fmdcPrnSettei.Visible = True
        fmdcPrnSettei.Top = 0
        fmdcPrnSettei.Left = 0

    End Sub

    Public Sub menuITIRAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuITIRAN.Click
        On Error Resume Next

        frmTenall2.Show()
        frmTenall2.BringToFront()
        frmTenall2.WindowState = System.Windows.Forms.FormWindowState.Normal
        frmTenall2.Enabled = True
        ' Top and Left are only pulled back to 0 when negative, so a window dragged off the top or
        ' left edge becomes reachable again.
        If frmTenall2.Top < 0 Then frmTenall2.Top = 0
        If frmTenall2.Left < 0 Then frmTenall2.Left = 0
    End Sub

    Public Sub menuITIRAN0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuITIRAN0.Click
        ' Runs the same code as the main overview item, with menuITIRAN as sender.
        Call menuITIRAN_Click(menuITIRAN, New System.EventArgs())
    End Sub

    Private Sub menuItte_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItte.DropDownOpening

        ' Going back is enabled whenever ItteCount is above 0, but the count label shows only when
        ' gintItteFLG is above 0; ItteCount = 3 gives " ( 3手記憶)".
        If ItteCount > 0 Then
            If gintItteFLG > 0 Then
                MenuIttebar.Visible = True
                MenuIttebar.Text = " (" & Str(ItteCount) + "手記憶" & ")"

            Else
                MenuIttebar.Visible = False
                MenuIttebar.Text = "-"
            End If


            menuItteModosi.Enabled = True
        Else

            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            MenuIttebar.Text = "-"
            MenuIttebar.Visible = False
        End If


        ' Going forward is disabled when history is off, no maximum exists, or either counter has
        ' reached its maximum; otherwise the label shows ItteCountMAX - ItteCount, such as 5 - 3
        ' giving " ( 2手記憶)". This branch runs after the one above, so it can re-enable menuIttecls
        ' even when ItteCount is 0.
        If gintItteFLG = 0 Or ItteCountMAX = 0 Or ItteCount = ItteCountMAX Or TesuCNTMAX = TesuCNT Then
            menuItteModosiUndo.Enabled = False
            MenuIttebarU.Text = "-"
            MenuIttebarU.Visible = False
        Else
            MenuIttebarU.Text = " (" & Str(ItteCountMAX - ItteCount) + "手記憶" & ")"
            MenuIttebarU.Visible = True
            menuItteModosiUndo.Enabled = True
            menuIttecls.Enabled = True
        End If


        ' The items are updated first; during a run the warning appears and the drop-down is then
        ' closed.
        If gintDAME <> 0 Then
            Dim ANSWER As Object
            ANSWER = MsgBox("駒入れの作業中は他の操作を行わないでください", MsgBoxStyle.Information, )
            Call menuItte.HideDropDown()
        Else

        End If

    End Sub

    Public Sub menuIttecls_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuIttecls.Click

        Dim tmpI As Integer
        ' The mode is set to 0 only for sItteCLEAR and the repaint, then restored, so clearing
        ' leaves the chosen history mode unchanged.
        tmpI = gintItteFLG

        gintItteFLG = 0
        Call sItteCLEAR()
        Call sfrmPaintALL()
        gintItteFLG = tmpI
        System.GC.Collect()

    End Sub

    Public Sub menuItteLittle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteLittle.Click

        ' Unchecking sets mode 1; checking sets mode 2 and sizes the limits from the current
        ' counts with multipliers of 10, 16 or 20; for example, gintClass = 12 gives ItteCMAX =
        ' 120.
        If menuItteLittle.Checked Then
            menuItteLittle.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            gintItteFLG = 1
        Else
            menuItteLittle.Checked = True
            ' Coming from the off state, both step counters start again from 0.
            If menuItteNot.Checked Then
                TesuCNT = 0
                ItteCount = 0
            End If
            menuItteNot.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            ItteCMAX = gintClass * 10
            ItteRMAX = gintRoom * 10
            ItteLMAX = gintLesson * 10
            ItteTMAX = gintTeach * 16
            ItteSMAX = gintSJyugyo * 10
            ItteJMAX = gintJyugyo * 20
            gintItteFLG = 2
        End If
        ' The mode is saved under USER/ITTE with SaveSetting, so it persists between runs.
        SaveSetting("nordaLixT", "USER", "ITTE", CStr(gintItteFLG))
    End Sub

    Public Sub menuItteModosi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteModosi.Click


        ' Both the back and forward handlers do nothing while a run is active, and their item is
        ' disabled for the duration of the call, then enabled again.
        If gintDAME > 0 Then Exit Sub

        menuItteModosi.Enabled = False
        Call sItteModosi()
        menuItteModosi.Enabled = True
    End Sub

    Public Sub menuItteModosiUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteModosiUndo.Click


        If gintDAME > 0 Then Exit Sub

        menuItteModosiUndo.Enabled = False
        Call sItteModosiUndo()
        menuItteModosiUndo.Enabled = True
    End Sub

    Public Sub menuItteNot_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteNot.Click

        ' Unchecking sets mode 1 and resets both counters; checking sets mode 0, unchecks the
        ' little mode and empties the history with sItteCLEAR.
        If menuItteNot.Checked Then
            menuItteNot.Checked = False
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            gintItteFLG = 1
            TesuCNT = 0
            ItteCount = 0
        Else
            menuItteLittle.Checked = False
            menuItteNot.Checked = True
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            MenuIttebar.Text = "-"
            gintItteFLG = 0
            Call sItteCLEAR()
        End If
        SaveSetting("nordaLixT", "USER", "ITTE", CStr(gintItteFLG))
    End Sub

    Public Sub menuItteView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteView.Click
        On Error Resume Next
        ' The toggle sets gintItteView to 1 or 0 and always unchecks the view-all item; the new
        ' value is saved under OPTION/ITTEVIEW before the repaint.
        If menuItteView.Checked = False Then
            menuItteView.Checked = True
            menuItteViewAll.Checked = False
            gintItteView = 1
        Else
            menuItteView.Checked = False
            menuItteViewAll.Checked = False
            gintItteView = 0
        End If
        SaveSetting("nordaLixT", "OPTION", "ITTEVIEW", CStr(gintItteView))
        Call sfrmPaintALL()
        Dim fm As Object
        ' Any open frmOption child is updated through late binding; value 1 checks both boxes and
        ' enables CheckItteV, and 0 clears both and disables it. The form is disabled while its
        ' boxes change.
        For Each fm In Me.MdiChildren
            If fm.Name = "frmOption" Then

                fm.Enabled = False
                If gintItteView = 2 Then
                    fm.CheckItteVA.Value = 1
                    fm.CheckItteV.Enabled = True
                    fm.CheckItteV.Value = 0
                Else
                    If gintItteView = 1 Then
                        fm.CheckItteVA.Value = 1
                        fm.CheckItteV.Enabled = True
                        fm.CheckItteV.Value = 1
                    Else
                        fm.CheckItteVA.Value = 0
                        fm.CheckItteV.Enabled = False
                        fm.CheckItteV.Value = 0

                    End If
                End If
                fm.Enabled = True
            End If
        Next fm
    End Sub
    
End Class
