' Runs the main MDI form's menu commands: the full-view toggle, name registration, bulk deletion
' of lessons (JUGYO) and of selection/joint/TT lessons (Sentaku), removal of leftover pieces
' (残り駒), hour entry, teacher reset and the quick-setup wizards. The data-changing handlers share
' one order: confirm with MsgBox, raise TesuCNT and ItteCount, set gintUpdateFlg, call
' sItteJ/sItteS with 0, change the arrays and the counts gintJyugyo and gintSJyugyo, then call
' sJSSETALL(True) and repaint. The wizard items first call subUNLoadAll and open their form only
' when Application.OpenForms.Count is 1. Option Strict Off lets child forms be reached late bound
' through Object.
Option Strict Off
Option Explicit On
Partial Friend Class mdi2019
    Inherits System.Windows.Forms.Form

#Region "「表示」メニューの処理"
    Public Sub menuItteViewAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuItteViewAll.Click
        On Error Resume Next

        ' An unchecked item turns the full view on (gintItteView 2) and clears menuItteView; a
        ' second click turns both off (0). This handler never sets the value 1.
        If menuItteViewAll.Checked = False Then
            menuItteViewAll.Checked = True
            menuItteView.Checked = False
            gintItteView = 2 '全表示
        Else
            menuItteViewAll.Checked = False
            menuItteView.Checked = False
            gintItteView = 0
        End If
        ' Stored under nordaLixT / OPTION / ITTEVIEW in the VB settings area of the registry, so
        ' the choice is kept after a restart.
        SaveSetting("nordaLixT", "OPTION", "ITTEVIEW", CType(gintItteView, String)) 'レジストリへ

        ' After the repaint, any open frmOption child has CheckItteVA and CheckItteV set to match
        ' gintItteView, through late-bound calls on Object.
        sfrmPaintALL()
        For Each objForm As Object In Me.MdiChildren
            If objForm.Name = "frmOption" Then
                objForm.Enabled = False
                ' Mapping: 2 gives full view checked and CheckItteV unchecked, 1 checks both, and
                ' any other value clears both and disables CheckItteV.
                If gintItteView = 2 Then
                    objForm.CheckItteVA.Value = 1
                    objForm.CheckItteV.Enabled = True
                    objForm.CheckItteV.Value = 0
                ElseIf gintItteView = 1 Then
                    objForm.CheckItteVA.Value = 1
                    objForm.CheckItteV.Enabled = True
                    objForm.CheckItteV.Value = 1
                Else
                    objForm.CheckItteVA.Value = 0
                    objForm.CheckItteV.Enabled = False
                    objForm.CheckItteV.Value = 0
                End If
                objForm.Enabled = True
            End If
        Next
    End Sub

#End Region
#Region "名前の登録メニューボタン"
    Public Sub menuJName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJName.Click
        ' With On Error Resume Next, a failing step, such as hiding frmAutoReport, is skipped and
        ' the handler goes on.
        On Error Resume Next
        gintDAME = 1
        frmAutoReport.Hide() '自動帳票が表示されていたら透明にする（2004/02/05追加）
        subUNLoadAll()
        ' A count of 1 means only the main form is left after subUNLoadAll. If any other form
        ' stays open, nothing is shown. sinkiMODE is set to 1 before frmsinki is shown.
        If Application.OpenForms.Count = 1 Then
            sinkiMODE = 1
            frmsinki.Show()
            frmsinki.BringToFront()
            frmsinki.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If

    End Sub


    ''' <summary>
    ''' Same flow as menuJName_Click, but it opens frmJName and leaves sinkiMODE alone.
    ''' </summary>
    Public Sub menuJName2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJName2.Click
        On Error Resume Next
        gintDAME = 1

        frmAutoReport.Hide() '自動帳票が表示されていたら透明にする（2004/02/05追加）
        subUNLoadAll()
        If Application.OpenForms.Count = 1 Then
            frmJName.Show()
            frmJName.BringToFront()
            frmJName.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If

    End Sub
#End Region
#Region "授業処理の削除メニューボタン"
    Public Sub menuJugyoDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDel.Click
        ' The message appears only when both counts are zero. One lesson of either kind is enough
        ' to go on.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MsgBox("登録されている授業や選択合同展開ＴＴ授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "授業未登録")
        Else
            If MsgBoxResult.No = MsgBox("登録されている授業や選択合同展開ＴＴ授業をすべて削除しますか？", MsgBoxStyle.YesNo, "全授業の削除確認") Then
                Exit Sub
            End If

            ' The counters and gintUpdateFlg are changed before sItteJ(0) and sItteS(0) are
            ' called, the same order the other deleting handlers here use.
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1

            gintUpdateFlg = 1
            sItteJ(0)
            sItteS(0)

            ' Only the counts are reset. The JUGYO and Sentaku entries stay in the arrays, beyond
            ' the new count of zero.
            gintJyugyo = 0
            gintSJyugyo = 0
            sJSSETALL(True)

            sfrmPaintALL()
        End If
    End Sub

    Public Sub menuJugyoDel2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDel2.Click
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MsgBox("登録されている授業や選択合同展開ＴＴ授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "授業未登録")
        Else
            ' The main form is disabled before frmJSNenDSEL is shown modally. No code runs in this
            ' handler after ShowDialog.
            Enabled = False

            frmJSNenDSEL.ShowDialog(Me)
        End If
    End Sub
    Public Sub menuJugyoDel3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDel3.Click
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MsgBox("登録されている授業や選択合同展開ＴＴ授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "授業未登録")
            Exit Sub
        Else
            Enabled = False
            ' Same pattern as menuJugyoDel2_Click, but the dialog is frmJDHDel.
            frmJDHDel.ShowDialog(Me)
        End If
    End Sub

    Public Sub menuJugyoDelJ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDelJ.Click
        ' Only gintJyugyo is checked, and only JUGYO lessons are removed. Sentaku lessons and
        ' gintSJyugyo are kept.
        If gintJyugyo = 0 Then
            MsgBox("登録されている授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "授業未登録")
            Exit Sub
        Else
            If MsgBoxResult.No = MsgBox("選択合同展開ＴＴ授業以外の授業をすべて削除しますか？", MsgBoxStyle.YesNo, "授業の削除確認") Then
                Exit Sub
            End If
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1

            sItteJ(0)
            gintJyugyo = 0

            sJSSETALL(True)
            sfrmPaintALL()
        End If
    End Sub


    ''' <summary>
    ''' Removes every slot whose intDnum is 0 from each JUGYO and Sentaku row, moves the later slots
    ''' down, and drops rows that have no slot left.
    ''' </summary>
    Public Sub menuJugyoDelNokori_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDelNokori.Click
        Dim i, x, j, k, cA, SJCNT As Integer

        sCountKOMA()

        ' gintNOKORI is read right after sCountKOMA(). When it is 0 the handler stops with a
        ' message and changes nothing.
        If gintNOKORI = 0 Then
            MsgBox("削除するべき残り駒がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "残り駒無し")
            Exit Sub
        Else
            If MsgBoxResult.No = MsgBox("残り駒を全て削除して良いですか？", MsgBoxStyle.YesNo, "残り駒の全削除確認") Then
                Exit Sub
            End If
        End If

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        gintUpdateFlg = 1

        sItteJ(0)
        sItteS(0)

        Dim MaxK As Integer : MaxK = gintNOKORI

        ' SJCNT counts the rows that still hold slots and becomes the new gintJyugyo.
        SJCNT = 0
        j = gintJyugyo
        ' Rows are walked from last to first and slots from numMAX down to 1. A shift therefore
        ' moves only slots that have already been checked.
        Do While j >= 1
            cA = 0
            i = JUGYO(j).JYU.numMAX
            Do While i >= 1
                If JUGYO(j).JYU.intDnum(i) = 0 Then
                    If i < JUGYO(j).JYU.numMAX Then
                        ' Each later slot moves down one place, and its intJnum and intKnum drop
                        ' by 1. Example: numMAX 3, intDnum 5,0,7. Slot 3 is kept, slot 2 is 0 so
                        ' slot 3 moves into it, slot 1 is kept.
                        For x = i To JUGYO(j).JYU.numMAX - 1
                            JUGYO(j).JYU.intDnum(x) = JUGYO(j).JYU.intDnum(x + 1)
                            JUGYO(j).JYU.intHnum(x) = JUGYO(j).JYU.intHnum(x + 1)
                            JUGYO(j).JYU.intHOPT(x) = JUGYO(j).JYU.intHOPT(x + 1)
                            JUGYO(j).JYU.intJnum(x) = JUGYO(j).JYU.intJnum(x + 1) - 1
                            JUGYO(j).JYU.intKnum(x) = JUGYO(j).JYU.intKnum(x + 1) - 1
                        Next
                        ' When the For loop ends, x equals numMAX, so this clears the last slot,
                        ' which the shift left as a duplicate.
                        JUGYO(j).JYU.intDnum(x) = 0
                        JUGYO(j).JYU.intHnum(x) = 0
                        JUGYO(j).JYU.intHOPT(x) = 0
                        JUGYO(j).JYU.intJnum(x) = 0
                        JUGYO(j).JYU.intKnum(x) = 0
                    Else
                        JUGYO(j).JYU.intDnum(i) = 0
                        JUGYO(j).JYU.intHnum(i) = 0
                        JUGYO(j).JYU.intHOPT(i) = 0
                        JUGYO(j).JYU.intJnum(i) = 0
                        JUGYO(j).JYU.intKnum(i) = 0
                    End If
                Else
                    cA = cA + 1
                End If
                i = i - 1
            Loop
            ' cA counts the slots with a non-zero intDnum. In the example above cA is 2, so numMAX
            ' becomes 2.
            If cA > 0 Then
                JUGYO(j).JYU.numMAX = cA
                SJCNT = SJCNT + 1
            Else
                ' A row with no slot left is removed by copying each later row down with Clones.
                ' The loop reads JUGYO(gintJyugyo + 1), so an entry must exist one past the count.
                If j < gintJyugyo Then
                    For x = j To gintJyugyo
                        JUGYO(x) = JUGYO(x + 1).Clones
                    Next
                End If
            End If

            j = j - 1
        Loop

        gintJyugyo = SJCNT

        SJCNT = 0

        j = gintSJyugyo
        ' The same compaction runs for Sentaku. In addition, one character of each CRLT row's jFlg
        ' string moves with its slot.
        Do While j >= 1
            cA = 0
            ' Only entries with at least one CRLT row are compacted; the others are kept as they
            ' are and counted in SJCNT too.
            If Sentaku(j).intCRLTMAX > 0 Then

                i = Sentaku(j).JYU.numMAX
                Do While i >= 1
                    If Sentaku(j).JYU.intDnum(i) = 0 Then
                        If i < Sentaku(j).JYU.numMAX Then
                            For x = i To Sentaku(j).JYU.numMAX - 1
                                Sentaku(j).JYU.intDnum(x) = Sentaku(j).JYU.intDnum(x + 1)
                                Sentaku(j).JYU.intHnum(x) = Sentaku(j).JYU.intHnum(x + 1)
                                Sentaku(j).JYU.intJnum(x) = Sentaku(j).JYU.intJnum(x + 1) - 1
                                Sentaku(j).JYU.intKnum(x) = Sentaku(j).JYU.intKnum(x + 1) - 1
                                Sentaku(j).JYU.intHOPT(x) = Sentaku(j).JYU.intHOPT(x + 1)
                                For k = 1 To Sentaku(j).intCRLTMAX
                                    Mid(Sentaku(j).CRLT(k).jFlg, x, 1) = Mid(Sentaku(j).CRLT(k).jFlg, x + 1, 1)
                                Next
                            Next
                            Sentaku(j).JYU.intDnum(x) = 0
                            Sentaku(j).JYU.intHnum(x) = 0
                            Sentaku(j).JYU.intJnum(x) = 0
                            Sentaku(j).JYU.intKnum(x) = 0
                            Sentaku(j).JYU.intHOPT(x) = 0
                            For k = 1 To Sentaku(j).intCRLTMAX
                                Mid(Sentaku(j).CRLT(k).jFlg, x, 1) = "　"
                            Next
                        Else
                            Sentaku(j).JYU.intDnum(i) = 0
                            Sentaku(j).JYU.intHnum(i) = 0
                            Sentaku(j).JYU.intJnum(i) = 0
                            Sentaku(j).JYU.intKnum(i) = 0
                            Sentaku(j).JYU.intHOPT(i) = 0

                            For k = 1 To Sentaku(j).intCRLTMAX
                                Mid(Sentaku(j).CRLT(k).jFlg, i, 1) = "　"
                            Next

                        End If
                    Else
                        cA = cA + 1
                    End If
                    i = i - 1
                Loop
                If cA > 0 Then
                    Sentaku(j).JYU.numMAX = cA
                    SJCNT = SJCNT + 1
                Else
                    If j < gintSJyugyo Then
                        For x = j To gintSJyugyo
                            Sentaku(x) = Sentaku(x + 1).Clones
                        Next
                    End If
                End If
            Else
                ' An entry with intCRLTMAX 0 counts as kept whatever its slots hold.
                SJCNT = SJCNT + 1
            End If
            j = j - 1
        Loop

        gintSJyugyo = SJCNT

        sJSSETALL(True)
        sfrmPaintALL()
        Err.Clear()

    End Sub
#End Region
#Region "授業処理の選択合同展開メニューボタン"
    Public Sub menuJugyoDelS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoDelS.Click
        ' Only Sentaku lessons are deleted. sItteS(0) is called, but sItteJ is not, and JUGYO is
        ' kept.
        If gintSJyugyo = 0 Then
            MsgBox("登録されている選択合同展開ＴＴ授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "選択合同展開ＴＴ授業未登録")
        Else
            If MsgBoxResult.No = MsgBox("登録されている選択合同展開ＴＴ授業をすべて削除しますか？", MsgBoxStyle.YesNo, "全選択合同展開ＴＴ授業の削除確認") Then
                Exit Sub
            End If
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1

            gintUpdateFlg = 1
            sItteS(0)

            gintSJyugyo = 0

            sJSSETALL(True)
            sfrmPaintALL()
        End If

    End Sub
#End Region
#Region "授業処理の時数登録メニューボタン"
    Public Sub menuJugyoJisuJ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoJisuJ.Click
        ' The Static kFLG keeps its value between calls. It is set on entry and cleared at the
        ' end, so a click that arrives while this call is still running returns at once.
        Static kFLG As Boolean
        If kFLG = True Then Exit Sub
        kFLG = True
        If gintJyugyo = 0 Then
            MsgBox("登録されている授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "授業未登録")
        Else
            ' When gintJTANI is 0 it defaults to 3 and gstrSJNAME is cleared. A non-zero value is
            ' kept.
            If gintJTANI = 0 Then
                gstrSJNAME = ""
                gintJTANI = 3
            End If

            ' gintJNameJJ and gintJNameSFlg are reset before the dialog. After the dialog closes,
            ' sJSSETALL and the repaint run whatever the result.
            gintJNameJJ = 0
            gintJNameSFlg = 0
            frmJTLessonSEL.ShowDialog(Me)
            sJSSETALL(True)
            sfrmPaintALL()
        End If
        kFLG = False

    End Sub
    Public Sub menuJugyoJisuS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoJisuS.Click
        If gintSJyugyo = 0 Then
            MsgBox("登録されている選択・合同・展開・ＴＴ授業がありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "選択授業未登録")
        Else
            frmSTChoice.ShowDialog(Me)
            sJSSETALL(True)
            sfrmPaintALL()
        End If
    End Sub
    Public Sub menuJugyoTTDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJugyoTTDel.Click
        Dim i, j, ja As Integer
        ' Cancel stops the handler. OK resets the teacher column (先生欄) of every lesson, and placed
        ' lessons become leftover pieces.
        If MsgBoxResult.Cancel = MsgBox("登録されている全授業の先生欄を未設定に戻しますか？" + vbCr + vbCr + "配置済みの授業はすべて残り駒になります", MsgBoxStyle.OkCancel, "削除の確認") Then
            Exit Sub
        End If

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        gintUpdateFlg = 1

        sItteJ(0)
        sItteS(0)

        If gintJyugyo > 0 Then
            For j = 1 To gintJyugyo
                With JUGYO(j)
                    If .JYU.numMAX > 0 Then
                        ' intDnum and intHnum are zeroed for each slot. intHOPT 30–33 becomes
                        ' 10–13 (for example 32 becomes 12), and other values are unchanged. The
                        ' row's CRLT.intT is then zeroed.
                        For i = 1 To .JYU.numMAX
                            .JYU.intDnum(i) = 0
                            .JYU.intHnum(i) = 0
                            Select Case .JYU.intHOPT(i)
                                Case 33 : .JYU.intHOPT(i) = 13
                                Case 32 : .JYU.intHOPT(i) = 12
                                Case 31 : .JYU.intHOPT(i) = 11
                                Case 30 : .JYU.intHOPT(i) = 10
                            End Select
                        Next
                    End If
                    .CRLT.intT = 0
                End With
            Next

        End If
        If gintSJyugyo > 0 Then


            For i = 1 To gintSJyugyo
                If Sentaku(i).JYU.numMAX > 0 Then
                    For ja = 1 To Sentaku(i).JYU.numMAX
                        Sentaku(i).JYU.intDnum(ja) = 0
                        Sentaku(i).JYU.intHnum(ja) = 0
                        ' For Sentaku, 40–43 becomes 20–23 (for example 41 becomes 21), and every
                        ' CRLT row's intT is zeroed. The inner loop repeats once per slot with the
                        ' same result.
                        Select Case Sentaku(i).JYU.intHOPT(ja)
                            Case 43 : Sentaku(i).JYU.intHOPT(ja) = 23
                            Case 42 : Sentaku(i).JYU.intHOPT(ja) = 22
                            Case 41 : Sentaku(i).JYU.intHOPT(ja) = 21
                            Case 40 : Sentaku(i).JYU.intHOPT(ja) = 20
                        End Select

                        For j = 1 To Sentaku(i).intCRLTMAX
                            Sentaku(i).CRLT(j).intT = 0
                        Next
                    Next
                End If
            Next
        End If

        sJSSETALL(True)
        ' The repaint goes through sfrmPaintALLnMe(Me) instead of sfrmPaintALL, and then the main
        ' form is enabled.
        sfrmPaintALLnMe(Me)
        Enabled = True
    End Sub
#End Region
#Region "今年度の登録処理メニューボタン"
    Public Sub menuJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJyugyo.Click
        On Error Resume Next
        ' Shows frmJyugyo modelessly, brings it to the front and restores it from minimized.
        ' Errors are ignored.
        frmJyugyo.Show()
        frmJyugyo.BringToFront()
        frmJyugyo.WindowState = System.Windows.Forms.FormWindowState.Normal

    End Sub
#End Region
#Region "簡単セッテング"
    Public Sub menuKantan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantan.Click
        On Error Resume Next
        subUNLoadAll()
        ' The wizard opens only when the main form is the only one still open after subUNLoadAll.
        If Application.OpenForms.Count = 1 Then
            frmSetteiWZ.ShowDialog(Me)
        End If

    End Sub
    Public Sub menuKantanE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanE.Click
        On Error Resume Next
        subUNLoadAll()
        If Application.OpenForms.Count = 1 Then
            ' Same check as menuKantan_Click, but the wizard is frmSetteiWZ1a.
            frmSetteiWZ1a.ShowDialog(Me)
        End If

    End Sub
#End Region
#Region "簡単教科 数値入力 可能時数無制限"
    Public Sub menuKantanJ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanJ.Click
        On Error Resume Next
        ' Classes must be registered (gintClass greater than 0) before the subject wizard can run.
        If gintClass = 0 Then
            MsgBox("簡単設定でクラスなどを登録してから使用してください", MsgBoxStyle.Information, "クラス未登録")
            Exit Sub
        End If
        KYomuFlg = 0

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        ' All six sItte calls with 0 run before the child forms are closed.
        sItteC(0)
        sItteL(0)
        sItteT(0)
        sItteR(0)
        sItteJ(0)
        sItteS(0)

        subUNLoadAll()
        If Application.OpenForms.Count = 1 Then
            ' If any lesson of either kind exists, frmSetteiWZ2a opens. Otherwise frmSetteiWZ2
            ' opens.
            If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                frmSetteiWZ2a.ShowDialog(Me)
            Else
                frmSetteiWZ2.ShowDialog(Me)
            End If
        End If

    End Sub

    Public Sub menuKantanJK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanJK.Click
        On Error Resume Next

        subUNLoadAll()
        ' Unlike the other wizard items, this one opens frmSetteiWZ1b without checking
        ' Application.OpenForms.Count.
        frmSetteiWZ1b.ShowDialog(Me)
    End Sub
#End Region
#Region "簡単行事会議"
    Public Sub menuKantanK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanK.Click
        On Error Resume Next

        If gintClass = 0 Then
            MsgBox("簡単設定でクラスなどを登録してから使用してください", MsgBoxStyle.Information, "クラス未登録")
            Exit Sub
        End If
        ' Cancel stops the handler before any counter changes.
        If MsgBoxResult.Cancel = MsgBox("会議を選択授業として登録します", MsgBoxStyle.OkCancel, "確認") Then
            Exit Sub
        End If

        KYomuFlg = 0

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        sItteC(0)
        sItteL(0)
        sItteT(0)
        sItteR(0)
        sItteJ(0)
        sItteS(0)
        ' frmSJyugyo is shown, and DoEvents lets pending messages run before SentakuCHG2 and
        ' ComboS are used below.
        frmSJyugyo.Show()
        System.Windows.Forms.Application.DoEvents()
        gintUpdateFlg = 1

        ' sItteS gets the index the new meeting will take, before the count is raised. For
        ' example, a count of 4 calls sItteS(5) and then becomes 5.
        sItteS(gintSJyugyo + 1)
        gintSJyugyo = gintSJyugyo + 1
        ' Grows the array to one past the new count when needed and keeps the existing entries.
        If UBound(Sentaku) < gintSJyugyo + 1 Then
            ReDim Preserve Sentaku(gintSJyugyo + 1)
            Sentaku(gintSJyugyo + 1) = New tblGOUDO(True)
        End If
        ' Slot 0 of Sentaku is not counted as a lesson. Only its three names are cleared.
        Sentaku(0).strName = ""
        Sentaku(0).strName1 = ""
        Sentaku(0).strName2 = ""

        ' A fresh tblGOUDO(True) replaces whatever was stored at the new index.
        Sentaku(gintSJyugyo) = New tblGOUDO(True)
        Sentaku(gintSJyugyo).intNum = gintSJyugyo
        Sentaku(gintSJyugyo).iOPT.iNM = gintKihon.iNM.Clone

        ' Str puts a leading space before a positive number, so the fifth entry is named "会議 5".
        Sentaku(gintSJyugyo).strName = "会議" & Str(gintSJyugyo)
        Sentaku(gintSJyugyo).strName1 = ""
        Sentaku(gintSJyugyo).strName2 = ""
        Sentaku(gintSJyugyo).JName(0) = ""
        Sentaku(gintSJyugyo).JName1(0) = ""
        Sentaku(gintSJyugyo).JName2(0) = ""
        ' The meeting gets one slot with intHOPT 30 and intJnum and intKnum 1. The value 30 lies
        ' outside the 40–43 range that menuJugyoTTDel remaps for Sentaku.
        Sentaku(gintSJyugyo).JYU.numMAX = 1
        Sentaku(gintSJyugyo).JName(1) = ""
        Sentaku(gintSJyugyo).JName1(1) = ""
        Sentaku(gintSJyugyo).JName2(1) = ""
        Sentaku(gintSJyugyo).JYU.intHOPT(1) = 30
        Sentaku(gintSJyugyo).JYU.intJnum(1) = 1
        Sentaku(gintSJyugyo).JYU.intKnum(1) = 1

        frmSJyugyo.SentakuCHG2()
        ' The combo selects the new entry by the index that equals gintSJyugyo.
        frmSJyugyo.ComboS.SelectedIndex = gintSJyugyo
        gstrSNAME = "会議"
        gstrSNAME1 = "会議"
        gstrSNAME2 = "会議"

        ' The three name globals are set to 会議, gintSNameSS points at the new entry and
        ' gintSNameSFlg is 8 before frmSName opens modally.
        gintSTANI = 1
        gintSNameSS = gintSJyugyo
        gintSNameSFlg = 8
        frmSName.ShowDialog(Me)


    End Sub
#End Region

    Public Sub menuKantanN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanN.Click
        Dim keZ As Integer
        ' gintItteFLG is kept in keZ and held at 0 while the other forms close and NendoHenko
        ' runs. It is restored before the data refresh and the repaint.
        keZ = gintItteFLG
        gintItteFLG = 0
        subUNLoadWithoutME(Me.Name)
        NendoHenko()
        gintItteFLG = keZ
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub
End Class
