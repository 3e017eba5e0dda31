' Drives the form that bulk-sets the ID field, in one of two modes chosen by giJIDJS. When the
' form loads, it binds the designer controls into indexed arrays and restores every option group
' and checkbox from the "nordaLixT"/"JID" settings section. Each option handler then saves its
' group's index back to that section (only while the form is visible) and calls PreViewmake to
' refresh the preview. One Option1 choice swaps the settings frames for Frame5, a two-column table
' that lives in gstrAtoB (rows 1..gintAtoBMAX) and is shown in grdAtoB. Every edit to that table
' is saved through sJIDSave. When the form closes, sJIDJset or sJIDSset applies the result, unless
' closetype is 2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmJID
    Inherits System.Windows.Forms.Form

    Private Sub ComDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComDel.Click
        ' The table is emptied in memory before sJIDSave runs, so the stored copy also becomes
        ' empty, and the grid is then repainted from the cleared array.
        If MsgBoxResult.Yes = MsgBox("対応表の内容をすべて削除しますか？", MsgBoxStyle.YesNo, "削除確認") Then
            gintAtoBMAX = 0
            Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
            sJIDSave()
            subgrdAtoB_Paint()
        End If
    End Sub

    Private Sub ComGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComGet.Click
        If MsgBoxResult.Yes = MsgBox("対応表にテキストファイルから読み込みますか？", MsgBoxStyle.YesNo, "読み込み確認") Then
            ' The count and array are reset before subJIDGet runs, so imported rows start at row 1
            ' rather than being appended after the old ones.
            gintAtoBMAX = 0
            Array.Clear(gstrAtoB, 0, gstrAtoB.Length)
            subJIDGet()
            sJIDSave()
            subgrdAtoB_Paint()
        End If
    End Sub

    Private Sub ComPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComPut.Click
        If MsgBoxResult.Yes = MsgBox("対応表をテキストファイルに書き出します？", MsgBoxStyle.YesNo, "書き出し確認") Then
            ' Only exports the table; nothing in memory changes, so nothing is saved or repainted.
            subJIDPut()
        End If
    End Sub

    Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn3_0.Click, _comSenPrn3_1.Click
        ' Tag 0 sets closetype 1, so FormClosing applies the settings; Tag 1 sets closetype 2, so
        ' FormClosing skips them. Any other Tag leaves the form open.
        Select Case CInt(eventSender.Tag)
            Case 0
                closetype = 1
                Me.Close()
            Case 1
                closetype = 2
                Me.Close()
        End Select
    End Sub

    Private Sub ComTuika_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComTuika.Click
        Dim i As Integer
        Dim b As Integer
        ' The limit is checked against the grid's row count before the key lookup, so once the
        ' grid is full, even an update of an existing key is refused.
        If grdAtoB.RowCount > 31 Then
            MsgBox("登録出来る数を超過しました。不要な行を削除してから追加して下さい", MsgBoxStyle.Exclamation, "登録可能数を超過")
            Exit Sub
        End If

        b = 0
        ' Searches the stored column-1 values for the trimmed key and takes the first match; b
        ' stays 0 when none matches.
        For i = 1 To gintAtoBMAX
            If gstrAtoB(i, 1) = Trim(Text1.Text) Then b = i : Exit For
        Next

        ' Example: with 3 entries, a new key makes gintAtoBMAX 4 and RowCount 5, and grid row 4 is
        ' filled (grid row 0 holds no entry). If the key matched row 2, row 2 is overwritten and
        ' the count stays 3.
        If b = 0 Then
            gintAtoBMAX = gintAtoBMAX + 1
            grdAtoB.RowCount = gintAtoBMAX + 1
            grdAtoB.Item(1, gintAtoBMAX).Value = Trim(Text1.Text)
            grdAtoB.Item(2, gintAtoBMAX).Value = Trim(Text2.Text)
        Else
            grdAtoB.Item(1, b).Value = Trim(Text1.Text)
            grdAtoB.Item(2, b).Value = Trim(Text2.Text)
        End If

        ' After an append, b is pointed at the new last row, so both paths write the array at the
        ' same row the grid just received.
        If b = 0 Then b = gintAtoBMAX
        gstrAtoB(b, 1) = Trim(Text1.Text)
        gstrAtoB(b, 2) = Trim(Text2.Text)

        Text1.Text = ""
        Text2.Text = ""

        ' Cells were set directly above, so only the save is needed here; the grid is not
        ' repainted.
        sJIDSave()
    End Sub

    Private Sub frmJID_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Nothing entries keep each slot's position equal to the button's Tag, so a saved index
        ' and a Tag address the same button.
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2, _Option1_3, _Option1_4, _Option1_5, Nothing, Nothing, _Option1_8, _Option1_9}
        Optjc = New System.Windows.Forms.RadioButton() {_Optjc_0, _Optjc_1, _Optjc_2, _Optjc_3, _Optjc_4}
        Optjl = New System.Windows.Forms.RadioButton() {_Optjl_0, _Optjl_1, _Optjl_2, Nothing, Nothing, Nothing, _Optjl_6, _Optjl_7}
        Optjr = New System.Windows.Forms.RadioButton() {_Optjr_0, _Optjr_1, _Optjr_2, _Optjr_3, Nothing, Nothing, _Optjr_6}
        Optjt = New System.Windows.Forms.RadioButton() {_Optjt_0, _Optjt_1, _Optjt_2, Nothing, Nothing, Nothing, _Optjt_6, _Optjt_7}
        Optsc = New System.Windows.Forms.RadioButton() {_Optsc_0, _Optsc_1, _Optsc_2, _Optsc_3, _Optsc_4, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Optsc_11, Nothing, _Optsc_13}
        Optsl = New System.Windows.Forms.RadioButton() {_Optsl_0, _Optsl_1, _Optsl_2, Nothing, Nothing, Nothing, _Optsl_6, _Optsl_7, Nothing, Nothing, Nothing, Nothing, _Optsl_12, _Optsl_13}
        Optsr = New System.Windows.Forms.RadioButton() {_Optsr_0, _Optsr_1, _Optsr_2, _Optsr_3, Nothing, Nothing, _Optsr_6, Nothing, Nothing, Nothing, Nothing, Nothing, _Optsr_12, _Optsr_13}
        Optss = New System.Windows.Forms.RadioButton() {_Optss_0, _Optss_1, _Optss_2, _Optss_3, _Optss_4, _Optss_5}
        Optst = New System.Windows.Forms.RadioButton() {_Optst_0, _Optst_1, _Optst_2, Nothing, Nothing, Nothing, _Optst_6, _Optst_7, Nothing, Nothing, Nothing, Nothing, _Optst_12, _Optst_13}
        TextLetter = New System.Windows.Forms.TextBox() {_TextLetter_0, _TextLetter_1, _TextLetter_2, _TextLetter_3, _TextLetter_4, _TextLetter_5}
        chkJ = New System.Windows.Forms.CheckBox() {_chkJ_0, _chkJ_1, _chkJ_2, _chkJ_3, _chkJ_4}
        chkS = New System.Windows.Forms.CheckBox() {_chkS_0, _chkS_1, _chkS_2, _chkS_3, _chkS_4, _chkS_5}
        comSenPrn3 = New System.Windows.Forms.Button() {_comSenPrn3_0, _comSenPrn3_1}
        txtJ = New System.Windows.Forms.Label() {_txtJ_0, _txtJ_1, _txtJ_2, _txtJ_3, _txtJ_4}
        txtS = New System.Windows.Forms.Label() {_txtS_0, _txtS_1, _txtS_2, _txtS_3, _txtS_4, _txtS_5}

        ' Keeps the existing contents of PwkSENTAKU while setting its upper bound to gintSJyugyo +
        ' 1.
        ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)

        ' From here to the end of Load, a failing statement is skipped instead of aborting the
        ' load. For example, a saved index that lands on a Nothing slot or past an array's end
        ' leaves that group unchanged.
        On Error Resume Next
        ' SFin is set before the restores below, so the option handlers that fire while buttons
        ' are being checked are not filtered out by their SFin checks.
        SFin = True

        ' Converts twips to pixels at 15 per pixel, then scales by the font ratio. Example: with a
        ' ratio of 1, Width is 10300/15 ≈ 687 and Height is 6650/15 ≈ 443.
        Me.Width = CInt(10300 / 15 / GSngSysFntHRatio)
        Me.Height = CInt(6650 / 15 / GSngSysFntHRatio)

        Call LessonCHG(comboL, -1)
        comboL.Visible = True
        ' comboL stays disabled until Option1 index 3 is chosen.
        comboL.Enabled = False
        comboL.SelectedIndex = 1

        ' senLetters is the value that TextLetter_Enter writes into whichever letter box receives
        ' focus.
        senLetters = 3

        ' Mode 0 shows FrameJ; any other value shows FrameS. Both are placed at the same spot
        ' (220/15 rounds to 15 pixels from the left).
        If giJIDJS = 0 Then '基本
            Me.Text = "授業ＩＤ（基本授業）の一括設定"
            FrameJ.Visible = True
            FrameS.Visible = False
            FrameJ.Top = CInt(3300 / 15 / GSngSysFntHRatio)
            FrameJ.Left = CInt(220 / 15)
        Else
            Me.Text = "授業ＩＤ（選択授業）の一括設定"
            Me.Width = CInt(10300 / 15 / GSngSysFntHRatio)
            FrameS.Visible = True
            FrameJ.Visible = False
            FrameS.Top = CInt(3300 / 15 / GSngSysFntHRatio)
            FrameS.Left = CInt(220 / 15)
            ' When giJIDSS is 0, Option1 choices 2 and 8 are disabled in this mode.
            If giJIDSS = 0 Then
                Option1(2).Enabled = False
                Option1(8).Enabled = False
            End If
        End If

        ' Each setting defaults to 0, which is CheckState.Unchecked, when no value is stored.
        ' CShort converts the stored string.
        chkJ(0).CheckState = CShort(GetSetting("nordaLixT", "JID", "chkJ0", 0))
        chkJ(1).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkJ1", Default:=0))
        chkJ(2).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkJ2", Default:=0))
        chkJ(3).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkJ3", Default:=0))
        chkJ(4).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkJ4", Default:=0))
        chkS(0).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS0", Default:=0))
        chkS(1).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS1", Default:=0))
        chkS(2).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS2", Default:=0))
        chkS(3).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS3", Default:=0))
        chkS(4).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS4", Default:=0))
        chkS(5).CheckState = CShort(GetSetting(appname:="nordaLixT", section:="JID", key:="chkS5", Default:=0))
        Option1(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="Opt1", Default:=0))).Checked = True
        Optjc(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptJC", Default:=0))).Checked = True
        Optjl(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptJL", Default:=0))).Checked = True
        Optjr(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptJR", Default:=0))).Checked = True
        Optjt(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptJT", Default:=0))).Checked = True
        Optsc(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptSC", Default:=0))).Checked = True
        Optsl(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptSL", Default:=0))).Checked = True
        Optsr(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptSR", Default:=0))).Checked = True
        Optst(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptST", Default:=0))).Checked = True
        Optss(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="OptSS", Default:=0))).Checked = True

        ' Calling the handler directly means the frame layout, enablement and preview are applied
        ' even when setting Checked raised no change event, for example when that button was
        ' already checked.
        Call Option1_CheckedChanged(Option1(CInt(GetSetting(appname:="nordaLixT", section:="JID", key:="Opt1", Default:=0))), New System.EventArgs())

        ' MESfrmJID makes the guide message show only on the first load: the text (with Chr(13)
        ' breaks) is set, frmAutoReport is shown, and the flag is raised.
        If MESfrmJID = 0 Then
            gstrGuideMES(1) = "授業ＩＤ欄の内容を編集します。" & Chr(13) & Chr(13) _
                & "上段の設定対象などを指定して、下段の設定項目と設定順を指定したあと、「設定」ボタンで設定します。" & Chr(13) & Chr(13) _
                & "下段の設定項目と設定順が実際に授業ＩＤ欄に入る内容です"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0 '01/04/11追加
            MESfrmJID = 1
        End If

    End Sub

    Private Sub frmJID_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' closetype 2 closes without applying anything; any other value applies the settings for
        ' the current mode and then repaints through sfrmPaintALL.
        If closetype = 2 Then Exit Sub
        If giJIDJS = 0 Then
            Call sJIDJset()
        Else
            Call sJIDSset()
        End If
        Call sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' A double-click deletes a table row. Example: with gintAtoBMAX 4, double-clicking row 2 moves
    ''' rows 3 and 4 up to 2 and 3, blanks row 4 and leaves the count at 3.
    ''' </summary>
    Private Sub grdAtoB_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdAtoB.CellMouseDoubleClick
        Dim i As Integer
        Dim i2 As Integer
        i2 = eventArgs.RowIndex

        ' Row 0 and rows past the last entry hold no entry, so clicks there do nothing; this also
        ' guarantees gintAtoBMAX is at least 1 below.
        If i2 < 1 Then Exit Sub
        If i2 > gintAtoBMAX Then Exit Sub
        If i2 < gintAtoBMAX Then
            For i = i2 To gintAtoBMAX - 1
                gstrAtoB(i, 1) = gstrAtoB(i + 1, 1)
                gstrAtoB(i, 2) = gstrAtoB(i + 1, 2)
            Next
        End If
        gstrAtoB(gintAtoBMAX, 1) = ""
        gstrAtoB(gintAtoBMAX, 2) = ""
        ' CShort(True) is -1 in VB, so this subtracts 1 while the count is positive and never
        ' takes it below 0.
        gintAtoBMAX = gintAtoBMAX + CShort(gintAtoBMAX > 0)
        sJIDSave()

        Call subgrdAtoB_Paint()
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged, _Option1_3.CheckedChanged, _Option1_4.CheckedChanged, _Option1_5.CheckedChanged, _Option1_8.CheckedChanged, _Option1_9.CheckedChanged
        Dim obj As Object
        ' CheckedChanged fires for both the button losing the check and the button gaining it;
        ' only the newly checked one is handled. Unlike the other option handlers, this one does
        ' not check SFin.
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="Opt1", setting:=CStr(INDEX))
            ' Frame5 is hidden first and the mode's frame is reshown, so leaving choice 5 restores
            ' the normal layout. Choice 5 below reverses this.
            Frame5.Visible = False '８５／１１／３　スクリプト位置変更(FrameJ.Visibleの次の行から)

            If giJIDJS = 0 Then '基本
                FrameJ.Visible = True
            Else                '選択
                FrameS.Visible = True
            End If

            If INDEX = 3 Then '連番
                comboL.Enabled = True
            Else
                comboL.Enabled = False
            End If

            If INDEX = 4 Then 'セル
                TextT.Enabled = True
            Else
                TextT.Enabled = False
            End If

            ' Choices 0–4 enable the settings frames and every checkbox; 8 and 9 disable them; 5
            ' replaces them with the table panel.
            Select Case INDEX
                Case 0, 1, 2, 3, 4
                    FrameJ.Enabled = True
                    FrameS.Enabled = True
                    For Each obj In chkJ
                        obj.Enabled = True
                    Next
                    For Each obj In chkS
                        obj.Enabled = True
                    Next

                Case 5
                    FrameJ.Visible = False
                    FrameS.Visible = False
                    ' The table is reloaded through sJIDLoad and repainted each time choice 5 is
                    ' selected.
                    Call sJIDLoad()
                    Call subgrdAtoB_Paint()
                    ' Frame5 takes the same position as FrameJ/FrameS in Load, with Frame4's
                    ' width.
                    Frame5.Top = CInt(3300 / 15 / GSngSysFntHRatio) '８５／１１／３　恣意的数値の除去 220*15
                    Frame5.Left = CInt(220 / 15) '８５／１１／３　恣意的数値の除去 220
                    Frame5.Width = Frame4.Width '８５／１１／３　スクリプト位置変更
                    Frame5.Visible = True
                Case 8, 9
                    FrameJ.Enabled = False
                    FrameS.Enabled = False
                    For Each obj In chkJ
                        obj.Enabled = False
                    Next
                    For Each obj In chkS
                        obj.Enabled = False
                    Next
            End Select
            PreViewmake()
        End If
    End Sub

    Private Sub Optjc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjc_0.CheckedChanged, _Optjc_1.CheckedChanged, _Optjc_2.CheckedChanged, _Optjc_3.CheckedChanged, _Optjc_4.CheckedChanged
        ' Ignored until SFin is set. Only the newly checked button saves its Tag under OptJC and
        ' refreshes the preview; the handlers below follow the same pattern with their own keys.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptJC", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optjl_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjl_0.CheckedChanged, _Optjl_1.CheckedChanged, _Optjl_2.CheckedChanged, _Optjl_6.CheckedChanged, _Optjl_7.CheckedChanged
        ' Handles only Tags 0–2, 6 and 7, which match the filled slots of Optjl; the index is
        ' saved under OptJL.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptJL", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optjr_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjr_0.CheckedChanged, _Optjr_1.CheckedChanged, _Optjr_2.CheckedChanged, _Optjr_3.CheckedChanged, _Optjr_6.CheckedChanged
        ' Index saved under OptJR; Tags 0–3 and 6 match the filled slots of Optjr.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptJR", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optjt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optjt_0.CheckedChanged, _Optjt_1.CheckedChanged, _Optjt_2.CheckedChanged, _Optjt_6.CheckedChanged, _Optjt_7.CheckedChanged
        ' Index saved under OptJT; Tags 0–2, 6 and 7 match the filled slots of Optjt.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptJT", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optsc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsc_0.CheckedChanged, _Optsc_1.CheckedChanged, _Optsc_2.CheckedChanged, _Optsc_3.CheckedChanged, _Optsc_4.CheckedChanged, _Optsc_11.CheckedChanged, _Optsc_13.CheckedChanged
        ' Index saved under OptSC; Tags 0–4, 11 and 13 match the filled slots of Optsc.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptSC", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optsl_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsl_0.CheckedChanged, _Optsl_1.CheckedChanged, _Optsl_2.CheckedChanged, _Optsl_6.CheckedChanged, _Optsl_7.CheckedChanged, _Optsl_12.CheckedChanged, _Optsl_13.CheckedChanged
        ' Index saved under OptSL; Tags 0–2, 6, 7, 12 and 13 match the filled slots of Optsl.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptSL", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optsr_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsr_0.CheckedChanged, _Optsr_1.CheckedChanged, _Optsr_2.CheckedChanged, _Optsr_3.CheckedChanged, _Optsr_6.CheckedChanged, _Optsr_12.CheckedChanged, _Optsr_13.CheckedChanged
        ' Index saved under OptSR; Tags 0–3, 6, 12 and 13 match the filled slots of Optsr.
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptSR", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub Optss_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optss_0.CheckedChanged, _Optss_1.CheckedChanged, _Optss_2.CheckedChanged, _Optss_3.CheckedChanged, _Optss_4.CheckedChanged, _Optss_5.CheckedChanged
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptSS", setting:=CStr(INDEX))
            Call PreViewmake()
            ' Besides saving under OptSS, this moves focus to the letter box with the same index,
            ' but only while the form is visible.
            If Me.Visible Then TextLetter(INDEX).Focus()
        End If
    End Sub

    Private Sub Optss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Optss_0.KeyPress, _Optss_1.KeyPress, _Optss_2.KeyPress, _Optss_3.KeyPress, _Optss_4.KeyPress, _Optss_5.KeyPress
        If Not SFin Then Exit Sub
        ' Any key pressed on a letter option sends focus to its paired TextLetter box. The
        ' character is passed back unchanged and is swallowed only if it is NUL.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim INDEX As Integer = CInt(eventSender.Tag)
        TextLetter(INDEX).Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub Optst_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optst_0.CheckedChanged, _Optst_1.CheckedChanged, _Optst_2.CheckedChanged, _Optst_6.CheckedChanged, _Optst_7.CheckedChanged, _Optst_12.CheckedChanged, _Optst_13.CheckedChanged
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim INDEX As Integer = CInt(eventSender.Tag)
            If Me.Visible Then Call SaveSetting(appname:="nordaLixT", section:="JID", key:="OptST", setting:=CStr(INDEX))
            Call PreViewmake()
        End If
    End Sub

    Private Sub TextJ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextJ.TextChanged
        ' Every edit to TextJ refreshes the preview once SFin is set.
        If Not SFin Then Exit Sub
        Call PreViewmake()
    End Sub

    Private Sub TextJ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextJ.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter and Esc are swallowed, a double quote is replaced with a single quote, and one
        ' further character code is remapped.
        Select Case KeyAscii
            Case 13 : KeyAscii = 0
            Case 27 : KeyAscii = 0
            Case 34 : KeyAscii = 39
            Case -32408 : KeyAscii = -32410
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Any text change re-runs the Leave handler for the same box, so its handling applies as the
    ''' user types and not just when focus leaves.
    ''' </summary>
    Private Sub TextLetter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_0.TextChanged, _TextLetter_1.TextChanged, _TextLetter_2.TextChanged, _TextLetter_3.TextChanged, _TextLetter_4.TextChanged, _TextLetter_5.TextChanged
        If Not SFin Then Exit Sub
        Dim INDEX As Integer = CInt(eventSender.Tag)
        Call TextLetter_Leave(TextLetter(INDEX), New System.EventArgs())
    End Sub

    Private Sub TextLetter_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_0.Enter, _TextLetter_1.Enter, _TextLetter_2.Enter, _TextLetter_3.Enter, _TextLetter_4.Enter, _TextLetter_5.Enter
        If Not SFin Then Exit Sub
        ' Entering a letter box checks its paired Optss button, which saves OptSS and refreshes
        ' the preview. It then overwrites the box with senLetters, which in turn raises
        ' TextChanged.
        Dim INDEX As Integer = CInt(eventSender.Tag)
        Optss(INDEX).Checked = True
        TextLetter(INDEX).Text = Trim(CStr(senLetters))
    End Sub

End Class
