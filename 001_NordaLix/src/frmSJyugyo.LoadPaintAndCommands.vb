' Edits one selected-subject group at a time: SNo picks an entry of Sentaku, and grdSJyu lists
' that entry's CRLT rows with teacher, lesson, class and room names, a count column and 32 slot
' columns. Load builds the grid headers and ComboN items, then frmSJyugyo_Paint refreshes the
' combos, labels and undo/redo buttons and calls GridRenew to fill the rows. The navigation,
' colour and sort handlers change SNo or Sentaku and then repaint. sFin is cleared while a repaint
' or a step runs and set again when it finishes, and Resize does nothing while it is False. The
' three Boolean fields stop the step, undo and redo handlers from re-entering themselves.
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only for the duration of Command4_Click, so a second click arriving while message boxes
    ''' or repaints are running is ignored.
    ''' </summary>
    Private groupStepRunning As Boolean
    ''' <summary>
    ''' Guards Command6_Click around its call to sItteModosi.
    ''' </summary>
    Private undoRunning As Boolean
    ''' <summary>
    ''' Guards Command7_Click around its call to sItteModosiUndo.
    ''' </summary>
    Private redoRunning As Boolean

    Private Sub Command4_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles _Command4_1.Click, _Command4_0.Click

        ' The Tag converts late-bound to the button index: 0 steps forward and 1 steps back, per
        ' the Select Case below.
        Dim Index As Integer = eventSender.Tag

        ' Load sets SNo to -1 when gintSJyugyo is 0, so this message is what a click gets when no
        ' group exists.
        If SNo < 1 Then
            MsgBox("[新規]ボタンをクリックして、選択科目を登録して下さい", MsgBoxStyle.OkOnly, "選択科目が存在しません")
            Exit Sub
        End If

        ' groupStepRunning blocks re-entry while a step is in progress. Every path that leaves after this point
        ' clears groupStepRunning again.
        If groupStepRunning = True Then Exit Sub
        sFin = False
        groupStepRunning = True

        ' Each open in-place editor is hidden and its Leave handler is run now, so that whatever
        ' the handler does happens for the current group before SNo moves to another one.
        If comboC.Visible Then
            comboC.Hide()
            comboC_Leave(comboC, New System.EventArgs())
        End If

        If comboL.Visible Then
            comboL.Hide()
            ComboL_Leave(comboL, New System.EventArgs())
        End If

        If comboR.Visible Then
            comboR.Hide()
            comboR_Leave(comboR, New System.EventArgs())
        End If

        If comboT.Visible Then
            comboT.Hide()
            comboT_Leave(comboT, New System.EventArgs())
        End If

        If TextName.Visible Then
            TextName.Hide()
            TextName_Leave(TextName, New System.EventArgs())
        End If

        Select Case Index
            Case 0 '[>]
                If SNo < gintSJyugyo Then
                    SNo = SNo + 1
                    ComboS.SelectedIndex = SNo
                    ' ComboN is disabled while its SelectedIndex is set; frmSJyugyo_Paint uses the
                    ' same disable, set, enable order.
                    ComboN.Enabled = False
                    ' ComboN item 0 is the unset entry and items 1 to 32 are the numbers, so
                    ' numMAX is used directly as the index, e.g. numMAX 5 selects " 5".
                    ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                    ComboN.Enabled = True
                Else
                    ' At the last group there is no wrap forward; OK hands over to Command3_Click
                    ' to add a group, and both answers leave without repainting here.
                    Select Case MsgBox("次はありません。新しい選択科目を登録しますか？", MsgBoxStyle.OkCancel, "次の選択科目")
                        Case MsgBoxResult.Ok
                            Call Command3_Click(_Command3_1, New System.EventArgs())
                            groupStepRunning = False
                            Exit Sub
                        Case MsgBoxResult.Cancel
                            groupStepRunning = False
                            Exit Sub
                    End Select
                End If
            Case 1 '[<]
                If SNo > 1 Then
                    SNo = SNo - 1
                    ComboS.SelectedIndex = SNo
                    ComboN.Enabled = False
                    ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                    ComboN.Enabled = True
                Else
                    ' At the first group OK wraps to the last one, e.g. with 4 groups SNo goes
                    ' from 1 to 4.
                    Select Case MsgBox("前はありません。末尾に移動しますか？", MsgBoxStyle.OkCancel, "前の選択科目")
                        Case MsgBoxResult.Ok
                            SNo = gintSJyugyo
                            ComboS.SelectedIndex = SNo
                            ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                        Case MsgBoxResult.Cancel
                            groupStepRunning = False
                            Exit Sub
                    End Select
                End If
        End Select

        ' Dropping to one row first discards every old data row, so the new rows have an empty
        ' hidden column 0 and GridRenew fills all of them instead of skipping rows it thinks are
        ' current. Example: intCRLTMAX 3 gives RowCount 5, with header row 0, data rows 1 to 3 and
        ' one blank row 4.
        grdSJyu.RowCount = 1
        grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        ''''DBDataGridViewの設定''''
        frmSJyugyo_Paint(Me)

        If grdSJyu.RowCount > 1 Then
            ' Column 0 is hidden, so the first visible cell of the first data row is selected.
            grdSJyu.Item(1, 1).Selected = True
        End If

        sFin = True
        groupStepRunning = False

    End Sub

    Private Sub Command5_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Command5.Click
        ' Shows frmMark without an owner and without waiting.
        frmMark.Show()
    End Sub

    Private Sub Command6_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Command6.Click

        ' undoRunning blocks re-entry, and nothing is undone while gintDAME > 0.
        If undoRunning = True Then Exit Sub

        ' Undo is skipped while gintDAME is positive; undoRunning is set only around the call.
        If gintDAME > 0 Then Exit Sub
        undoRunning = True
        Call sItteModosi()
        undoRunning = False

    End Sub

    Private Sub Command7_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Command7.Click

        ' redoRunning blocks re-entry, and nothing is redone while gintDAME > 0.
        If redoRunning = True Then Exit Sub

        ' Same gate as Command6_Click, but it calls sItteModosiUndo.
        If gintDAME > 0 Then Exit Sub
        redoRunning = True
        sItteModosiUndo()
        redoRunning = False

    End Sub

    Private Sub Command8_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Command8.Click
        ' The sort dialog runs modally with mdi2019 as owner; only after it closes are the groups
        ' renumbered, the combos rebuilt and every view repainted, in that order.
        frmSSort.ShowDialog(mdi2019)
        Call ReNumSJyugyo(gintSJyugyo)
        SentakuCHG()
        Call sJSSETALL(False)
        Call sfrmPaintALL()

    End Sub

    Private Sub Command9_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Command9.Click

        Dim lngC As Integer

        ' lngC is compared with the stored colour after comColorSetl returns; only on a difference
        ' are TesuCNT and ItteCount raised and sItteS(SNo) called, while lngColor still holds the
        ' old value, before the new colour is stored.
        lngC = Sentaku(SNo).lngColor
        comColorSetl(lngC)
        If lngC <> Sentaku(SNo).lngColor Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            Call sItteS(SNo)
            Sentaku(SNo).lngColor = lngC
        End If
        If Sentaku(SNo).lngColor = 0 Then
            'NOP
        Else
            'NOP
        End If
        Call sfrmPaintALL()
    End Sub

    Private Sub frmSJyugyo_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Me.Click
        ' A click on the form background passes focus to the grid.
        grdSJyu.Focus()
    End Sub

    Public Sub frmSJyugyo_DoubleClick( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles Me.DoubleClick

        '全解除

        Dim i As Integer

        ' Blanking the hidden column 0 of every data row makes GridRenew see each row as not yet
        ' filled, so the repaint below rewrites all of them.
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next i

        frmSJyugyo_Paint(Me)

    End Sub

    Private Sub frmSJyugyo_Load( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles MyBase.Load

        Dim iC As Integer

        ' The form stays disabled until setup and the first repaint are done.
        Me.Enabled = False
        CCHGFlg0 = -1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1
        MouseFlg = 0

        SentakuCHG()
        Call ClassCHG(comboC, CCHGFlg0)
        Call RoomCHG(comboR, RCHGFlg0)
        Call LessonCHG(comboL, LCHGFlg0)
        Call TeachCHG(comboT, TCHGFlg0)

        ' Column 0 is a hidden row marker, columns 1 to 6 hold the row's fields and the slot
        ' count, and columns 7 to 38 are the 32 slot columns.
        grdSJyu.ColumnCount = 39
        grdSJyu.RowCount = 1
        Call DGVRowH(grdSJyu, 16)
        grdSJyu.Columns.Item(0).Visible = False
        grdSJyu.Item(1, 0).Value = "授業ID"
        grdSJyu.Item(2, 0).Value = "先生"
        grdSJyu.Item(3, 0).Value = "科目"
        grdSJyu.Item(4, 0).Value = "クラス"
        grdSJyu.Item(5, 0).Value = "教室"
        grdSJyu.Item(6, 0).Value = "時数"
        ToolTip1.SetToolTip(grdSJyu, "選択科目ごとに授業の組み合わせを設定します")

        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        ' Str adds a leading space to positive numbers, so column 7 gets " 1" and column 38 gets "
        ' 32"; ComboN ends with 33 items whose index equals the number.
        For iC = 7 To 38
            grdSJyu.Columns.Item(iC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdSJyu.Columns.Item(iC).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdSJyu.Item(iC, 0).Value = Str(iC - 6)
            ComboN.Items.Insert(iC - 6, Str(iC - 6))
        Next iC

        Me.Width = 527
        If SentakYSize > 0 Then
            ' Resize stores SentakYSize as 15 times the height, so multiplying by 1/15 restores
            ' it, e.g. 6000 gives 400.
            Me.Height = 0.06666666666666667 * SentakYSize
        Else
            ' With no stored size, the default height of 380 is scaled by GSngSysFntHRatio.
            Me.Height = 380 / GSngSysFntHRatio
        End If
        ComboN.Visible = True
        ComboN.Enabled = True

        ' Opens on group 1 when any group exists; otherwise SNo -1 makes frmSJyugyo_Paint skip all
        ' group-dependent work.
        If gintSJyugyo > 0 Then
            SNo = 1
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
            _Command3_0.Enabled = True
            ComboS.SelectedIndex = 1
            ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
        Else
            _Command3_0.Enabled = False
            SNo = -1
        End If

        ''''DBDataGridViewの設定''''
        Call sGetRegS()
        Call frmSJyugyo_Paint(Me)
        sFin = True

        If grdSJyu.RowCount > 1 Then
            ' The grid was given 39 columns above, so the Else branch runs whenever a data row
            ' exists.
            If grdSJyu.ColumnCount <= 6 Then
            Else
                grdSJyu.ClearSelection()
                grdSJyu.Item(1, 1).Selected = True
                ' A left click on slot column 7 of row 1 is replayed through the grid's own mouse
                ' handlers, so COLI, ROWI, cellMouseR and cellMouseCol start out as if the user
                ' had clicked that cell.
                Call grdSJyu_CellMouseDown(grdSJyu, New DataGridViewCellMouseEventArgs(7, 1, 1, 1, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 0)))
                Call grdSJyu_CellMouseUp(grdSJyu, New DataGridViewCellMouseEventArgs(7, 1, 1, 1, New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 0)))
            End If
        End If
        ' The guide text is shown only while MESfrmSJyugyo is 0, and setting it to 1 keeps later
        ' loads from showing it again.
        If MESfrmSJyugyo = 0 Then
            gstrGuideMES(1) = "選択・合同・展開・ＴＴ授業の登録や修正、削除などを行います。" & vbCr & vbCr & "一度に表示される明細の組み合わせが一緒に授業される授業になります、○印のありなしで授業のありなしとなります。" & vbCr & vbCr & "「確定授業設定ウインドウ」をクリックして確定授業として配置したり、確定を解除したり、残り駒に戻したりできます。" & vbCr & vbCr & "他の選択授業を表示するには、「選択授業Jump」や「次へ」「前へ」ボタンをクリックして下さい"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmSJyugyo = 1
        End If
        Me.Enabled = True

    End Sub

    Private Sub frmSJyugyo_MouseDown( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
    Handles Me.MouseDown

        Dim Button0 As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift0 As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X0 As Single = eventArgs.X
        Dim Y0 As Single = eventArgs.Y

        ' Form-level mouse state: MouseFlg is 1 after a press, 2 after any move (with or without a
        ' button held) and 0 after release.
        MouseFlg = 1

    End Sub

    Private Sub frmSJyugyo_MouseMove( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
    Handles Me.MouseMove

        Dim Button0 As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift0 As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X0 As Single = eventArgs.X
        Dim Y0 As Single = eventArgs.Y

        MouseFlg = 2

    End Sub

    Private Sub frmSJyugyo_MouseUp( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
    Handles Me.MouseUp

        Dim Button0 As Integer = CInt(eventArgs.Button) \ &H100000
        Dim Shift0 As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X0 As Single = eventArgs.X
        Dim Y0 As Single = eventArgs.Y

        MouseFlg = 0

    End Sub


    Public Sub frmSJyugyo_Paint(ByVal eventSender As System.Object)
        ' With On Error Resume Next, any failing statement, such as an out-of-range index into
        ' Sentaku or the grid, is skipped and painting continues with the next one.
        On Error Resume Next
        Dim lngIY As Integer
        Dim lngEndY As Integer
        Dim ednum As Integer
        Dim dataNum As Integer
        Dim J As Integer
        Dim P1, P2, P3, P4 As Integer
        Dim C1, C2, C3, C4 As Integer
        ' sFin stays False until the end of the full repaint, so layout changes made here do not
        ' trigger the resize logic.
        sFin = False
        Me.SuspendLayout()

        SentakuCHG()
        Call ClassCHG(comboC, CCHGFlg0)
        Call RoomCHG(comboR, RCHGFlg0)
        Call LessonCHG(comboL, LCHGFlg0)
        Call TeachCHG(comboT, TCHGFlg0)

        ' With no grid rows or a negative SNo, only the combos are rebuilt; the labels and the
        ' grid keep their old contents.
        If grdSJyu.RowCount < 1 Then
            Me.ResumeLayout(True)
        ElseIf SNo < 0 Then
            Me.ResumeLayout(True)
        Else
            ' SNo 0 reaches this branch and disables _Command3_0.
            If SNo > 0 Then
                _Command3_0.Enabled = True
            Else
                _Command3_0.Enabled = False
            End If
            ' JCNO is kept at 7 or above, the first slot column; GridRenew highlights column JCNO.
            If JCNO <= 6 Then
                JCNO = 7
            End If
            If ComboN.SelectedIndex <> Sentaku(SNo).JYU.numMAX Then
                ComboN.Enabled = False
                ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                ComboN.Enabled = True
            End If

            TextRY1.Text = Sentaku(SNo).strName1
            TextRY2.Text = Sentaku(SNo).strName2

            ' Command9 is enabled only when gintSColorFlg is positive, and only then does ComboS
            ' show the group's own colour.
            If gintSColorFlg > 0 Then
                Command9.Enabled = True
                If Sentaku(SNo).lngColor = 0 Then
                    ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                Else
                    ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SNo).lngColor)
                End If
            Else
                Command9.Enabled = False
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If
            ' A match at index 0 is treated like no match (-1), and both leave ComboZ unchanged.
            If ComboZ.FindStringExact(Sentaku(SNo).JName(0)) > 0 Then
                ComboZ.SelectedIndex = ComboZ.FindStringExact(Sentaku(SNo).JName(0))
            End If
            lngIY = 1
            ' All data rows from 1 to the last grid row are passed to GridRenew.
            ednum = grdSJyu.RowCount - 1
            Call GridRenew(lngIY, ednum)

            Dim intSCRLT As Integer
            ' The labels follow the row of the first selected cell; a header-row selection or no
            ' selection falls back to row 1.
            If grdSJyu.SelectedCells.Count > 0 Then
                intSCRLT = grdSJyu.SelectedCells(0).RowIndex
                If intSCRLT <= 0 Then
                    If grdSJyu.RowCount > 1 Then
                        intSCRLT = 1
                    End If
                End If
            Else
                intSCRLT = 1
            End If

            Dim intC As Integer = Sentaku(SNo).CRLT(intSCRLT).intC
            Dim intT As Integer = Sentaku(SNo).CRLT(intSCRLT).intT
            dataNum = Sentaku(SNo).JYU.numMAX
            ' The label colour changes when fTJcheck returns a positive result, and the P2 and P3
            ' left by that call are shown as "P2 / P3".
            If fTJcheck(intT, P1, P2, P3, P4) > 0 Then
                _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            Else
                _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            ' A teacher name is shown only for an index from 1 to gintTeach.
            If intT <= gintTeach And intT > 0 Then
                _lblT_0.Text = Trim(Teach(intT).strName) & "先生の授業"
            Else
                _lblT_0.Text = ""
            End If
            _lblT_1.Text = Str(P2) & " / " & Str(P3)

            ' Same pattern as the teacher labels, using fCJcheck and the class entry of the
            ' selected row.
            If fCJcheck(intC, C1, C2, C3, C4) > 0 Then
                _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            Else
                _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            If intC <= gintClass And intC > 0 Then
                _lblC_0.Text = Trim(Class_Renamed(intC).strName) & " の授業"
            Else
                _lblC_0.Text = ""
            End If
            _lblC_1.Text = Str(C2) & " / " & Str(C3)


            If lngEndY < lngIY Then
            Else
            End If
            _lblK_1.Text = Str(gintSJyugyo)
            Call Picture1_Paint(Picture1)
            ' Undo is enabled when ItteCount is positive; redo is disabled when ItteCountMAX is 0
            ' or ItteCount has reached it, e.g. ItteCount 2 of 5 enables both, 5 of 5 disables
            ' redo.
            If ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command7.Enabled = False
            Else
                Command7.Enabled = True
            End If

            ''''DBDataGridViewの設定''''
            grdSJyu.Item(1, 0).Value = "授業ID"
            grdSJyu.Item(2, 0).Value = "先生"
            grdSJyu.Item(3, 0).Value = "科目"
            grdSJyu.Item(4, 0).Value = "クラス"
            grdSJyu.Item(5, 0).Value = "教室"
            grdSJyu.Item(6, 0).Value = "時数"

            ' The headers and slot column styles are written again on every repaint, matching what
            ' Load set up.
            For J = 7 To 38
                grdSJyu.Columns.Item(J).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                grdSJyu.Columns.Item(J).DefaultCellStyle.WrapMode = DataGridViewTriState.True
                grdSJyu.Item(J, 0).Value = Str(J - 6)
            Next J
            sFin = True

            ' Layout resumes only after every cell has been written, then Refresh redraws the form
            ' once.
            Me.ResumeLayout(True)
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Handles each row in three ways: a row whose hidden column 0 does not yet hold Str(i) is
    ''' filled from Sentaku(SNo).CRLT(i) if it is a data row, or blanked if it lies past intCRLTMAX;
    ''' a row already marked only has its slot column backgrounds redone.
    ''' </summary>
    Private Sub GridRenew(igrdST As Integer, igrdED As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim iFLGNum As Integer = 0
        Dim iHOPT As Short
        For i = igrdST To igrdED
            If grdSJyu.Item(0, i).Value <> Str(i) And i <= Sentaku(SNo).intCRLTMAX Then
                grdSJyu.Item(0, i).Value = Str(i)
                grdSJyu.Item(1, i).Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                grdSJyu.Item(1, i).Value = Trim(Sentaku(SNo).JName(i))
                ' gintJColorFlg 1 to 4 takes the ID colour from the row's class, room, lesson or
                ' teacher entry; 0 uses colour 0 and any other value leaves the colour unchanged.
                Select Case gintJColorFlg
                    Case 0
                        grdSJyu.Item(1, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    Case 1
                        grdSJyu.Item(1, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Sentaku(SNo).CRLT(i).intC).lngColor)
                    Case 2
                        grdSJyu.Item(1, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Sentaku(SNo).CRLT(i).intR).lngColor)
                    Case 3
                        grdSJyu.Item(1, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Sentaku(SNo).CRLT(i).intL).lngColor)
                    Case 4
                        grdSJyu.Item(1, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Sentaku(SNo).CRLT(i).intT).lngColor)
                End Select
                ' A teacher index of 0 or above gintTeach gets a different background and is reset
                ' to 0 in Sentaku itself, so the name shown is Teach(0).strName; lesson, class and
                ' room below follow the same rule.
                If Sentaku(SNo).CRLT(i).intT = 0 Or Sentaku(SNo).CRLT(i).intT > gintTeach Then
                    grdSJyu.Item(2, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(i).intT = 0
                Else
                    grdSJyu.Item(2, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                End If
                If gintTColorFlg > 0 Then
                    grdSJyu.Item(2, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Sentaku(SNo).CRLT(i).intT).lngColor)
                Else
                    grdSJyu.Item(2, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdSJyu.Item(2, i).Value = Trim(Teach(Sentaku(SNo).CRLT(i).intT).strName)
                If Sentaku(SNo).CRLT(i).intL = 0 Or Sentaku(SNo).CRLT(i).intL > gintLesson Then
                    grdSJyu.Item(3, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(i).intL = 0
                Else
                    grdSJyu.Item(3, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                End If
                If gintLColorFlg > 0 Then
                    grdSJyu.Item(3, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Sentaku(SNo).CRLT(i).intL).lngColor)
                Else
                    grdSJyu.Item(3, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdSJyu.Item(3, i).Value = Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName)
                If Sentaku(SNo).CRLT(i).intC = 0 Or Sentaku(SNo).CRLT(i).intC > gintClass Then
                    grdSJyu.Item(4, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(i).intC = 0
                Else
                    grdSJyu.Item(4, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                End If
                If gintCColorFlg > 0 Then
                    grdSJyu.Item(4, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Sentaku(SNo).CRLT(i).intC).lngColor)
                Else
                    grdSJyu.Item(4, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdSJyu.Item(4, i).Value = Trim(Class_Renamed(Sentaku(SNo).CRLT(i).intC).strName)
                If Sentaku(SNo).CRLT(i).intR = 0 Or Sentaku(SNo).CRLT(i).intR > gintRoom Then
                    grdSJyu.Item(5, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    Sentaku(SNo).CRLT(i).intR = 0
                Else
                    grdSJyu.Item(5, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                End If
                If gintRColorFlg > 0 Then
                    grdSJyu.Item(5, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Sentaku(SNo).CRLT(i).intR).lngColor)
                Else
                    grdSJyu.Item(5, i).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdSJyu.Item(5, i).Value = Trim(Room(Sentaku(SNo).CRLT(i).intR).strName)
                iFLGNum = 0
                For j = 1 To 32

                    ' The JCNO column is highlighted in data rows that are not the last grid row
                    ' or that equal intCRLTMAX. Example: intCRLTMAX 3 and RowCount 5 highlight
                    ' rows 1 to 3 but not row 4.
                    If JCNO = 6 + j And i > 0 And (i < grdSJyu.RowCount - 1 Or i = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    End If
                    ' The j-th character of jFlg marks slot j; its symbol comes from
                    ' JYU.intHOPT(j) in pairs such as 10 and 30, and values not listed leave the
                    ' cell as it was. Example: intHOPT(1) 20 and intHOPT(2) 0 show column 7 as the
                    ' second symbol and column 8 empty.
                    If Mid(New String(Sentaku(SNo).CRLT(i).jFlg), j, 1) = "○" Then
                        iHOPT = Sentaku(SNo).JYU.intHOPT(j)
                        Select Case iHOPT
                            Case 0, 1 'empty
                                grdSJyu.Item(6 + j, i).Value = ""
                            Case 10, 30
                                grdSJyu.Item(6 + j, i).Value = "○"
                            Case 20, 40
                                grdSJyu.Item(6 + j, i).Value = "確"
                            Case 11, 31
                                grdSJyu.Item(6 + j, i).Value = "＜"
                            Case 21, 41
                                grdSJyu.Item(6 + j, i).Value = "≪"
                            Case 12, 32
                                grdSJyu.Item(6 + j, i).Value = "－"
                            Case 22, 42
                                grdSJyu.Item(6 + j, i).Value = "＝"
                            Case 13, 33
                                grdSJyu.Item(6 + j, i).Value = "＞"
                            Case 23, 43
                                grdSJyu.Item(6 + j, i).Value = "≫"
                        End Select
                        ' The count includes marked slots that display as empty, so in the example
                        ' above column 6 shows 2.
                        iFLGNum = iFLGNum + 1
                    Else
                        grdSJyu.Item(6 + j, i).Value = ""
                    End If
                Next j
                grdSJyu.Item(6, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                grdSJyu.Item(6, i).Value = Str(iFLGNum)
            ElseIf grdSJyu.Item(0, i).Value <> Str(i) And i > Sentaku(SNo).intCRLTMAX Then
                grdSJyu.Item(0, i).Value = Str(i)
                grdSJyu.Item(1, i).Value = ""
                grdSJyu.Item(2, i).Value = ""
                grdSJyu.Item(3, i).Value = ""
                grdSJyu.Item(4, i).Value = ""
                grdSJyu.Item(5, i).Value = ""
                For j = 1 To 32
                    grdSJyu.Item(6 + j, i).Value = ""
                    If JCNO = 6 + j And i > 0 And (i < grdSJyu.RowCount - 1 Or i = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    End If
                Next j
            Else
                ' Already-filled rows only have the highlight redone, so moving JCNO does not
                ' refill their data.
                For j = 1 To 32
                    If JCNO = 6 + j And i > 0 And (i < grdSJyu.RowCount - 1 Or i = Sentaku(SNo).intCRLTMAX) Then
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(6 + j, i).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    End If
                Next j
            End If
        Next i

        ' DGVHead runs after every row has been handled.
        Call DGVHead(grdSJyu)

    End Sub

    Public Sub frmSJyugyo_Resize( _
     ByVal eventSender As System.Object, _
     ByVal eventArgs As System.EventArgs) _
     Handles Me.Resize
        ' Ignored during a repaint or step, and below 140 by 200 in form units (the 15 factor
        ' gives 2100 and 3000).
        If sFin = False Then Exit Sub
        If 15 * Me.Height < 2100 Then Exit Sub
        If 15 * Me.Width < 3000 Then Exit Sub

        On Error Resume Next
        ' iJYUCount comes from the grid height scaled by 15, divided by the font size and by 22,
        ' minus one, e.g. height 300 at 9 points gives 4500 / 9 / 22 = 22.7, truncated to 22, so
        ' 21.
        iJYUCount = CInt(Int(15 * grdSJyu.Height / grdSJyu.Font.SizeInPoints / 22) - 1)
        ' Stored in the same times-15 scale that Load divides back out.
        SentakYSize = 15 * Me.Height

        ' PicY and PicJ are repainted only while the form is visible.
        If Me.Visible Then
            Call PictY_Paint(PicY)
            Call PictJ_Paint(PicJ)
        End If
    End Sub


    Private Sub frmSJyugyo_FormClosing( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing

        ' Any error while saving is skipped, so closing goes on.
        On Error Resume Next
        Call sSaveRegS()
    End Sub


    Private Sub grdSJyu_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDown
        MouseFlg = 1

        ' COLI and ROWI change only for cells past the header row and the hidden column 0, while
        ' cellMouseR and cellMouseCol always take the raw indices, including -1 for header cells.
        If e.RowIndex > 0 And e.ColumnIndex > 0 Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If
        cellMouseR = e.RowIndex
        cellMouseCol = e.ColumnIndex
    End Sub

    Private Sub grdSJyu_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDoubleClick
        ' grdSJyu_DblClick takes the column index first and the row second.
        Call grdSJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub

End Class
