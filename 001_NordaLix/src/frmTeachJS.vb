''' <summary>
''' Shows, for one teacher, a grid of every JUGYO entry and every Sentaku CRLT slot whose intT
''' equals the teacher index, and lets the user edit the lesson, class, room and count through combo
''' boxes floated over a double-clicked cell. frmTeachJS_Paint is the central refresh: it reloads
''' the teacher index from lblTeach, updates the hour total and the Command9/Command10 enablement,
''' then calls prnTeaJYUGYO to rebuild the rows. Each data row carries its source indexes in hidden
''' columns 6 and 7, which grdJyu_DblClick decodes into SNo and JNO. The combo Leave handlers then
''' write the choice into JUGYO or Sentaku through those two fields, call sItteJ or sItteS and
''' sJchange or sSchange with the old value before assigning, and finish with sJSSETALL(False) and
''' sfrmPaintALL. Window and column sizes persist through SaveSetting and GetSetting, multiplied by
''' 15 on save and divided by 15 on load.
''' </summary>
Friend Class frmTeachJS
    Inherits System.Windows.Forms.Form
    Private GrdFlg As Integer
    ''' <summary>
    ''' Index into Teach for the teacher shown. lblTeach.Text keeps the lasting copy, and
    ''' frmTeachJS_Paint reloads tNO from it on every refresh, so navigation code must set the label
    ''' before repainting.
    ''' </summary>
    Private tNO As Integer
    ''' <summary>
    ''' Sentaku index of the row last opened by grdJyu_DblClick, or 0 when that row came from JUGYO;
    ''' every combo handler branches on this value.
    ''' </summary>
    Private SNo As Integer
    ''' <summary>
    ''' With SNo = 0 this is a JUGYO index; otherwise it is a CRLT slot index inside Sentaku(SNo),
    ''' and it may lie beyond Sentaku(SNo).intCRLTMAX, which the Leave handlers then extend.
    ''' </summary>
    Private JNO As Integer
    ''' <summary>
    ''' Set in grdJyu_CellMouseUp to the grid's first displayed scrolling row index.
    ''' </summary>
    Private rNO As Integer
    Private fonSZ As Single
    Private fonSZW As Single
    Private DwnFlg As Integer
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    Private optGflg As Integer
    ''' <summary>
    ''' RCHGFlg0, LCHGFlg0 and CCHGFlg0 start at -1 in Load and are passed to modShell.RoomCHG,
    ''' LessonCHG and ClassCHG each time the matching combo is refilled.
    ''' </summary>
    Private RCHGFlg0 As Integer
    Private LCHGFlg0 As Integer
    Private CCHGFlg0 As Integer
    ''' <summary>
    ''' Row count returned by subTeaJyuPRN for the current teacher; it presizes grdJyu to that many
    ''' data rows plus the header row.
    ''' </summary>
    Private SJyugyo As Integer
    ''' <summary>
    ''' sSaveRegT returns at once while this is False, so the column widths that sGetRegT applies
    ''' during Load, which raise ColumnWidthChanged, are not written back before the form is ready.
    ''' </summary>
    Dim sFin As Boolean = False ''フォームの初期化中
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The form becomes an MDI child of mdi2019, which is shown here; Command4_Click and
        ' Command5_Click search mdi2019.MdiChildren for sibling copies of this form.
        MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows below header row 0, so data starts at gRow 1: first the Sentaku
    ''' entries in index order, then the JUGYO entries. Column 6 receives the CRLT slot or JUGYO
    ''' index and column 7 the Sentaku index, left blank for JUGYO rows. On Error Resume Next makes
    ''' a failing statement, such as a bad array index, be skipped rather than stopping the refresh.
    ''' </summary>
    Public Sub prnTeaJYUGYO()
        On Error Resume Next
        Dim i, j As Integer
        Dim gRow As Integer = 0
        Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"
        Dim sCnt, x, y, k, bJnum, tCnt, jCnt, dCnt, errS As Integer
        SJyugyo = subTeaJyuPRN(CShort(tNO))
        sCnt = SJyugyo
        ' Resetting RowCount drops rows left from the previous paint. The grid then grows by one
        ' row whenever gRow reaches RowCount, so gRow always addresses an existing row even when
        ' subTeaJyuPRN returned fewer rows than are listed.
        grdJyu.RowCount = SJyugyo + 1
        For j = 1 To gintSJyugyo
            ' errS becomes j when any CRLT slot of Sentaku(j) has a class, room, lesson or teacher
            ' index of 0 or above its maximum, and the first bad slot ends the scan; every row of
            ' that entry then gets the &HFFC0FF back colour in column 1.
            errS = 0
            For x = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(x).intC = 0 Or Sentaku(j).CRLT(x).intC > gintClass Then
                    errS = j
                    Exit For
                End If
                If Sentaku(j).CRLT(x).intR = 0 Or Sentaku(j).CRLT(x).intR > gintRoom Then
                    errS = j
                    Exit For
                End If
                If Sentaku(j).CRLT(x).intL = 0 Or Sentaku(j).CRLT(x).intL > gintLesson Then
                    errS = j
                    Exit For
                End If
                If Sentaku(j).CRLT(x).intT = 0 Or Sentaku(j).CRLT(x).intT > gintTeach Then
                    errS = j
                    Exit For
                End If
            Next
            ' With SViewFLG 0 only the slots taught by tNO are listed. Otherwise the first
            ' matching slot lists every slot of the entry, and the Exit For below stops the scan,
            ' so the entry appears once even when tNO teaches several of its slots.
            For i = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(i).intT = tNO Then
                    If SViewFLG = 0 Then
                        gRow = gRow + 1
                        If grdJyu.RowCount = gRow Then
                            grdJyu.RowCount = gRow + 1
                        End If
                        grdJyu.Item(0, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        grdJyu.Item(0, gRow).Value = Trim(Sentaku(j).JName(i))
                        If errS = j Then
                            grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                        Else
                            grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        End If
                        grdJyu.Item(1, gRow).Value = Trim(Sentaku(j).strName)
                        grdJyu.Item(2, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu.Item(2, gRow).Value = Trim(Lesson(Sentaku(j).CRLT(i).intL).strName)
                        grdJyu.Item(3, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu.Item(3, gRow).Value = Trim(Class_Renamed(Sentaku(j).CRLT(i).intC).strName)
                        grdJyu.Item(4, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu.Item(4, gRow).Value = Trim(Room(Sentaku(j).CRLT(i).intR).strName)
                        jCnt = 0
                        bJnum = 0
                        dCnt = 0
                        If Sentaku(j).JYU.numMAX > 0 Then
                            For x = 1 To Sentaku(j).JYU.numMAX
                                If Mid(Sentaku(j).CRLT(i).jFlg, x, 1) = "○" Then
                                    dCnt = dCnt + 1
                                    ' jCnt counts changes of JYU.intJnum across the marked
                                    ' positions, starting from bJnum 0. Example: marked positions
                                    ' with intJnum 1, 1, 2 give jCnt 2.
                                    If Sentaku(j).JYU.intJnum(x) <> bJnum Then
                                        jCnt = jCnt + 1
                                        bJnum = Sentaku(j).JYU.intJnum(x)
                                    End If
                                End If
                            Next
                        End If
                        grdJyu.Item(5, gRow).Value = Str(dCnt)
                        tCnt = tCnt + dCnt
                        grdJyu.Item(6, gRow).Value = Str(i)
                        grdJyu.Item(7, gRow).Value = Str(j)
                    Else
                        ' Unlike the branch above, this listing checks each lesson, class and room
                        ' index against its range. An out-of-range index shows 未設定 with the
                        ' &HFFC0FF colour instead of indexing Lesson, Class_Renamed or Room.
                        For y = 1 To Sentaku(j).intCRLTMAX
                            gRow = gRow + 1
                            If grdJyu.RowCount = gRow Then
                                grdJyu.RowCount = gRow + 1
                            End If
                            grdJyu.Item(0, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                            grdJyu.Item(0, gRow).Value = Trim(Sentaku(j).JName(y))
                            If errS = j Then
                                grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                            Else
                                grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                            End If
                            grdJyu.Item(1, gRow).Value = Trim(Sentaku(j).strName)
                            If Sentaku(j).CRLT(y).intL <= 0 Or Sentaku(j).CRLT(y).intL > gintLesson Then
                                grdJyu.Item(2, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                                grdJyu.Item(2, gRow).Value = "未設定"
                            Else
                                grdJyu.Item(2, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu.Item(2, gRow).Value = Trim(Lesson(Sentaku(j).CRLT(y).intL).strName)
                            End If
                            If Sentaku(j).CRLT(y).intC <= 0 Or Sentaku(j).CRLT(y).intC > gintClass Then
                                grdJyu.Item(3, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                                grdJyu.Item(3, gRow).Value = "未設定"
                            Else
                                grdJyu.Item(3, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu.Item(3, gRow).Value = Trim(Class_Renamed(Sentaku(j).CRLT(y).intC).strName)
                            End If
                            If Sentaku(j).CRLT(y).intR <= 0 Or Sentaku(j).CRLT(y).intR > gintRoom Then
                                grdJyu.Item(4, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                                grdJyu.Item(4, gRow).Value = "未設定"
                            Else
                                grdJyu.Item(4, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu.Item(4, gRow).Value = Trim(Room(Sentaku(j).CRLT(y).intR).strName)
                            End If
                            jCnt = 0
                            bJnum = 0
                            dCnt = 0
                            If Sentaku(j).JYU.numMAX > 0 Then
                                For x = 1 To Sentaku(j).JYU.numMAX
                                    If Mid(Sentaku(j).CRLT(y).jFlg, x, 1) = "○" Then
                                        dCnt = dCnt + 1
                                        If Sentaku(j).JYU.intJnum(x) <> bJnum Then
                                            jCnt = jCnt + 1
                                            bJnum = Sentaku(j).JYU.intJnum(x)
                                        End If
                                    End If
                                Next
                            End If
                            grdJyu.Item(5, gRow).Value = Str(dCnt)
                            tCnt = tCnt + dCnt
                            grdJyu.Item(6, gRow).Value = Str(y)
                            grdJyu.Item(7, gRow).Value = Str(j)
                        Next
                        ' Leaves the slot loop for this j once all of its slots are listed.
                        Exit For
                    End If
                End If
            Next
        Next
        ' JUGYO entries taught by tNO come after the Sentaku rows. Column 1 stays blank and column
        ' 7 is set to "", which grdJyu_DblClick reads as a JUGYO row.
        For k = 1 To gintJyugyo
            If JUGYO(k).CRLT.intT = tNO Then
                gRow = gRow + 1
                If grdJyu.RowCount = gRow Then
                    grdJyu.RowCount = gRow + 1
                End If
                grdJyu.Item(0, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF0F0F0)
                grdJyu.Item(0, gRow).Value = Trim(JUGYO(k).strName)
                grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                grdJyu.Item(1, gRow).Value = ""
                If JUGYO(k).CRLT.intL <= 0 Or JUGYO(k).CRLT.intL > gintLesson Then
                    grdJyu.Item(2, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu.Item(2, gRow).Value = "未設定"
                Else
                    grdJyu.Item(2, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu.Item(2, gRow).Value = Trim(Lesson(JUGYO(k).CRLT.intL).strName)
                End If
                If JUGYO(k).CRLT.intC <= 0 Or JUGYO(k).CRLT.intC > gintClass Then
                    grdJyu.Item(3, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu.Item(3, gRow).Value = "未設定"
                Else
                    grdJyu.Item(3, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu.Item(3, gRow).Value = Trim(Class_Renamed(JUGYO(k).CRLT.intC).strName)
                End If
                If JUGYO(k).CRLT.intR <= 0 Or JUGYO(k).CRLT.intR > gintRoom Then
                    grdJyu.Item(4, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    grdJyu.Item(4, gRow).Value = "未設定"
                Else
                    grdJyu.Item(4, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu.Item(4, gRow).Value = Trim(Room(JUGYO(k).CRLT.intR).strName)
                End If
                jCnt = 0
                bJnum = 0
                If JUGYO(k).JYU.numMAX > 0 Then
                    For x = 1 To JUGYO(k).JYU.numMAX
                        If JUGYO(k).JYU.intJnum(x) <> bJnum Then
                            jCnt = jCnt + 1
                            bJnum = JUGYO(k).JYU.intJnum(x)
                        End If
                    Next
                End If
                ' For JUGYO rows column 5 is JYU.numMAX itself, not a count of jFlg marks.
                grdJyu.Item(5, gRow).Value = Str(JUGYO(k).JYU.numMAX)
                tCnt = tCnt + JUGYO(k).JYU.numMAX
                grdJyu.Item(6, gRow).Value = Str(k)
                grdJyu.Item(7, gRow).Value = ""
            End If
        Next
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Maps the checkbox to SViewFLG 0 or 1, persists it under nordaLixT/OPTION/SVIEWFLG and
    ''' repaints, so prnTeaJYUGYO switches listing mode. If frmTeachJS_Paint's own assignment to
    ''' CheckSS.CheckState raises this event, the nested Paint call returns at once through its
    ''' isRunning guard.
    ''' </summary>
    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged
        If CheckSS.CheckState = CheckState.Unchecked Then
            SViewFLG = 0
        Else
            SViewFLG = 1
        End If
        SaveSetting("nordaLixT", "OPTION", "SVIEWFLG", CStr(SViewFLG))
        frmTeachJS_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' For Enter and Escape, KeyChar becomes Chr(0) and Handled is set, so the combo does not
    ''' process those keys itself.
    ''' </summary>
    Private Sub ComboL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboL.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter commits through the Leave handler. Escape first selects the value stored in
        ' JUGYO(JNO).CRLT.intL, or in Sentaku(SNo).CRLT(JNO).intL for an elective row, and then
        ' commits, so an unchanged value records no step.
        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ' SelectedIndex and intL are used interchangeably throughout the form, so item n of
            ' comboL must be Lesson(n) for this restore and for the commit to agree.
            comboL.SelectedIndex = If(SNo = 0, JUGYO(JNO).CRLT.intL, Sentaku(SNo).CRLT(JNO).intL)
            KeyAscii = 0
            ComboL_Leave(comboL, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits the lesson chosen in comboL to the row being edited. Only an index above 0 that
    ''' differs from the stored one counts. In that case TesuCNT and ItteCount rise, gintUpdateFlg
    ''' becomes 1, and sItteJ/sJchange (kind 3) or sItteS/sSchange receive the old intL before it is
    ''' overwritten. The combo is hidden whether or not anything was committed.
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        On Error Resume Next
        Dim sNOT As Integer
        Dim i As Integer
        Dim col As Integer
        Dim row As Integer
        ' Column 4 of the selected cell's row receives the room text below. With no selected cell
        ' the handler exits before hiding the combo.
        If grdJyu.SelectedCells.Count > 0 Then
            col = grdJyu.SelectedCells(0).ColumnIndex
            row = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        If comboL.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboL.SelectedIndex <> JUGYO(JNO).CRLT.intL Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 3, JUGYO(JNO).CRLT.intL, comboL.SelectedIndex)
                    If comboL.SelectedIndex > 0 Then
                        JUGYO(JNO).CRLT.intL = comboL.SelectedIndex
                        ' A lesson whose intRoom is above 0 also sets the row's room and shows
                        ' that room's name in column 4 at once.
                        If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                            JUGYO(JNO).CRLT.intR = Lesson(comboL.SelectedIndex).intRoom
                            grdJyu.Item(4, row).Value = Trim(Room(JUGYO(JNO).CRLT.intR).strName)
                        End If
                    End If
                    ' sJSSETALL(False) and sfrmPaintALL run after each committed change, here and
                    ' in the other Leave handlers.
                    Call sJSSETALL(False)
                    Call sfrmPaintALL()
                End If
            Else
                If comboL.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intL And comboL.SelectedIndex > 0 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 3, Sentaku(SNo).CRLT(JNO).intL, comboL.SelectedIndex, JNO)
                    ' A JNO beyond intCRLTMAX adds slots: intCRLTMAX becomes JNO and positions
                    ' sNOT+1 through JYU.numMAX of CRLT(JNO).jFlg get "○". Example: intCRLTMAX 2,
                    ' JNO 3 and numMAX 4 mark positions 3 and 4.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        sNOT = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i = sNOT + 1 To Sentaku(SNo).JYU.numMAX
                            Mid(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                        Next
                    End If
                    If comboL.SelectedIndex > 0 Then
                        Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex
                        If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                            Sentaku(SNo).CRLT(JNO).intR = Lesson(comboL.SelectedIndex).intRoom
                            grdJyu.Item(4, row).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)
                        End If
                        Call sJSSETALL(False)
                        Call sfrmPaintALL()
                    End If
                End If
            End If
        End If
        comboL.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Escape puts back JUGYO(JNO).JYU.numMAX, the count the combo was opened with, and commits.
    ''' Because it equals the stored count, ComboN_Leave records nothing.
    ''' </summary>
    Private Sub ComboN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboN.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            ComboN.SelectedIndex = JUGYO(JNO).JYU.numMAX
            KeyAscii = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sets the number of JYU entries of a JUGYO row; Sentaku rows are refused with a message. Item
    ''' n of ComboN shows n for 1 to 32, so SelectedIndex is the count; text that matches no item
    ''' leaves SelectedIndex at -1 and is parsed instead.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboN.Leave
        On Error Resume Next
        Dim i, j As Integer
        Dim st As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            Dim col As Integer = grdJyu.SelectedCells(0).ColumnIndex
            Dim row As Integer = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        If SNo = 0 Then
            If ComboN.SelectedIndex <> JUGYO(JNO).JYU.numMAX Then
                ' StrConv to narrow turns full-width digits into ASCII before Val, and the result
                ' is clamped to 1..32. Example: "４０" becomes 40 and then 32; "abc" gives 0 and
                ' then 1.
                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                    j = Val(StrConv(ComboN.Text, vbNarrow))
                    If j <= 0 Then j = 1
                    If j > 32 Then j = 32
                    st = j
                Else
                    ' Index 0, the 未設定 item, gives st 0, which clears every slot below; -1 with
                    ' empty text gives 1.
                    If ComboN.SelectedIndex >= 0 Then
                        st = ComboN.SelectedIndex
                    Else
                        st = 1
                    End If
                End If
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                sItteJ(JNO)
                ' When the count shrinks, each dropped entry's iOPT.iNM cell at (intDnum, intHnum)
                ' is reset from gintKihon. This must happen before the loop below clears those
                ' indexes, or it would read zeros.
                If JUGYO(JNO).JYU.numMAX > st Then
                    For j = st + 1 To JUGYO(JNO).JYU.numMAX
                        i = JUGYO(JNO).JYU.intDnum(j)
                        Dim i2 As Integer = JUGYO(JNO).JYU.intHnum(j)
                        JUGYO(JNO).iOPT.iNM(i, i2) = gintKihon.iNM(i, i2)
                    Next
                End If
                JUGYO(JNO).JYU.numMAX = st
                ' In VB True is -1, so -v * (j <= st) keeps v up to st and yields 0 beyond it.
                ' Example with st 3: intJnum(2) = 2 and intJnum(5) = 0; jFlg gets "○" in positions
                ' 1 to 3 and a full-width space in 4 to 32; a zero intHOPT within range becomes
                ' 10.
                For j = 1 To 32
                    If j <= st And JUGYO(JNO).JYU.intHOPT(j) = 0 Then
                        JUGYO(JNO).JYU.intHOPT(j) = 10
                    Else
                        JUGYO(JNO).JYU.intHOPT(j) = -JUGYO(JNO).JYU.intHOPT(j) * (j <= st)
                    End If
                    If j <= st Then
                        ' The Mid statement overwrites characters in place and does not lengthen
                        ' jFlg, so it writes only within jFlg's existing length.
                        Mid(JUGYO(JNO).CRLT.jFlg, j, 1) = "○"
                    Else
                        Mid(JUGYO(JNO).CRLT.jFlg, j, 1) = "　"
                    End If
                    JUGYO(JNO).JYU.intDnum(j) = -JUGYO(JNO).JYU.intDnum(j) * (j <= st)
                    JUGYO(JNO).JYU.intHnum(j) = -JUGYO(JNO).JYU.intHnum(j) * (j <= st)
                    JUGYO(JNO).JYU.intJnum(j) = -j * (j <= st)
                    JUGYO(JNO).JYU.intKnum(j) = -j * (j <= st)
                Next
                Call sJSSETALL(False)
                Call sfrmPaintALL()
            End If
        Else
            MsgBox("ここからは変更できません。選択授業の設定を使って変更して下さい", 0, "注意")
        End If
        ComboN.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same Enter and Escape handling as ComboL_KeyPress, restoring intR from JUGYO or Sentaku
    ''' depending on SNo.
    ''' </summary>
    Private Sub comboR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboR.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            comboR.SelectedIndex = If(SNo = 0, JUGYO(JNO).CRLT.intR, Sentaku(SNo).CRLT(JNO).intR)
            KeyAscii = 0
            comboR_Leave(comboR, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits the room chosen in comboR, with kind 2 passed to sJchange or sSchange. The rules are
    ''' the same as ComboL_Leave: index above 0, a change against the stored intR, history calls
    ''' before assignment, and the combo hidden afterwards.
    ''' </summary>
    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        On Error Resume Next
        Dim sNOT As Integer
        Dim i As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            Dim col As Integer = grdJyu.SelectedCells(0).ColumnIndex
            Dim row As Integer = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        If comboR.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboR.SelectedIndex <> JUGYO(JNO).CRLT.intR Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 2, JUGYO(JNO).CRLT.intR, comboR.SelectedIndex)
                    If comboR.SelectedIndex > 0 Then
                        JUGYO(JNO).CRLT.intR = comboR.SelectedIndex
                    End If
                    Call sJSSETALL(False)
                    Call sfrmPaintALL()
                End If
            Else
                If comboR.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intR Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 2, Sentaku(SNo).CRLT(JNO).intR, comboR.SelectedIndex, JNO)
                    ' Same slot extension as in ComboL_Leave when JNO lies beyond
                    ' Sentaku(SNo).intCRLTMAX.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        sNOT = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i = sNOT + 1 To Sentaku(SNo).JYU.numMAX
                            Mid(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                        Next
                    End If
                    If comboR.SelectedIndex > 0 Then
                        Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
                    End If
                    Call sJSSETALL(False)
                    Call sfrmPaintALL()
                End If
            End If
        End If
        comboR.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same Enter and Escape handling as ComboL_KeyPress, restoring intC.
    ''' </summary>
    Private Sub comboC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comboC.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            comboC_Leave(comboC, New System.EventArgs())
        ElseIf KeyAscii = 27 Then
            comboC.SelectedIndex = If(SNo = 0, JUGYO(JNO).CRLT.intC, Sentaku(SNo).CRLT(JNO).intC)
            KeyAscii = 0
            comboC_Leave(comboC, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits the class chosen in comboC, with kind 1 passed to sJchange or sSchange. For JUGYO
    ''' rows, column 3 of the selected row is rewritten from the combo's own item text through
    ''' FandS.CMBGetItemString.
    ''' </summary>
    Private Sub comboC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
        On Error Resume Next
        Dim sNOT As Integer
        Dim i As Integer
        Dim col As Integer
        Dim row As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            col = grdJyu.SelectedCells(0).ColumnIndex
            row = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        If comboC.SelectedIndex > 0 Then
            If SNo = 0 Then
                If comboC.SelectedIndex <> JUGYO(JNO).CRLT.intC Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(JNO)
                    sJchange(JNO, 1, JUGYO(JNO).CRLT.intC, comboC.SelectedIndex)
                    If comboC.SelectedIndex > 0 Then
                        JUGYO(JNO).CRLT.intC = comboC.SelectedIndex
                        grdJyu.Item(3, row).Value = Trim(FandS.CMBGetItemString(comboC, comboC.SelectedIndex))
                    End If
                    Call sJSSETALL(False)
                    Call sfrmPaintALL()
                End If
            Else
                If comboC.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intC Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    sSchange(SNo, 1, Sentaku(SNo).CRLT(JNO).intC, comboC.SelectedIndex, JNO)
                    ' Same slot extension as in ComboL_Leave.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        sNOT = Sentaku(SNo).intCRLTMAX
                        Sentaku(SNo).intCRLTMAX = JNO
                        For i = sNOT + 1 To Sentaku(SNo).JYU.numMAX
                            Mid(Sentaku(SNo).CRLT(JNO).jFlg, i, 1) = "○"
                        Next
                    End If
                    If comboC.SelectedIndex > 0 Then
                        Sentaku(SNo).CRLT(JNO).intC = comboC.SelectedIndex
                    End If
                    Call sJSSETALL(False)
                    Call sfrmPaintALL()
                End If
            End If
        End If
        comboC.Visible = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Closing raises FormClosing, which saves the window and column sizes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Restores the default size, 443 by 352 divided by GSngSysFntHRatio, sets columns 0 to 5 to 60
    ''' divided by the same ratio, and hides columns 6 to 8. Example: with ratio 1.25 the window
    ''' becomes 354 by 282 after Integer rounding.
    ''' </summary>
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        Width = 443 / GSngSysFntHRatio
        Height = 352 / GSngSysFntHRatio
        grdJyu.Columns(0).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(1).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(2).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(3).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(4).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(5).Width = 60 / GSngSysFntHRatio
        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
        grdJyu.Columns(8).Visible = False
    End Sub
    ''' <summary>
    ''' Moves to the next teacher, wrapping from gintTeach to 1. If another frmTeachJS child already
    ''' shows that teacher in its LblTeach text, that window is restored and brought forward and
    ''' this one closes, so this path does not open a second window for the same teacher.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        tNO = tNO + 1
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        If tNO > gintTeach Then tNO = 1
        ' ActiveForm is typed Object, so Name and LblTeach are reached by late binding; inside
        ' this method the name hides the inherited Form.ActiveForm.
        Dim ActiveForm As [Object]
        For Each ActiveForm In mdi2019.MdiChildren()
            If "frmTeachJS" = ActiveForm.Name AndAlso ActiveForm IsNot Me Then
                If Val(ActiveForm.LblTeach.Text) = tNO Then
                    ActiveForm.Show()
                    ActiveForm.WindowState = 0
                    ActiveForm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        ' lblTeach is written before frmTeachJS_Paint because Paint reads tNO back from it.
        lblTeach.Text = Str(tNO)
        frmTeachJS_Paint(Me)
    End Sub
    ''' <summary>
    ''' Moves to the previous teacher, wrapping from 1 to gintTeach, and otherwise searches sibling
    ''' windows like Command4_Click. Under On Error Resume Next, a late-bound call that fails on a
    ''' child is skipped.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        tNO = tNO - 1
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        If tNO <= 0 Then
            tNO = gintTeach
        End If
        On Error Resume Next
        Dim ActiveForm As [Object]
        For Each ActiveForm In mdi2019.MdiChildren()
            If "frmTeachJS" = ActiveForm.Name AndAlso ActiveForm IsNot Me Then
                If Val(ActiveForm.LblTeach.Text) = tNO Then
                    ActiveForm.Show()
                    ActiveForm.WindowState = 0
                    ActiveForm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        lblTeach.Text = Str(tNO)
        Call frmTeachJS_Paint(Me)
    End Sub
    ''' <summary>
    ''' Static isRunning drops clicks that arrive while sItteModosi is still running, for example
    ''' through DoEvents, and nothing runs while gintDAME is above 0. frmTeachJS_Paint enables this
    ''' button only when ItteCount is above 0.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static isRunning As Boolean
        If isRunning Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
        Call sItteModosi()
        isRunning = False
    End Sub
    ''' <summary>
    ''' Same guard around sItteModosiUndo. Paint enables this button only when ItteCountMAX is
    ''' nonzero and ItteCount differs from it.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Static isRunning As Boolean
        If isRunning Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
        Call sItteModosiUndo()
        isRunning = False
    End Sub
    ''' <summary>
    ''' Reloads tNO from lblTeach and closes the window when it is 0 or above gintTeach.
    ''' </summary>
    Sub frmTeachJS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        tNO = Val(lblTeach.Text)
        If tNO = 0 Or tNO > gintTeach Then
            Me.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Takes the teacher from gintTNO, fills the three combos, builds the header row and ComboN's
    ''' items, restores saved sizes, then paints. The grid stays disabled until the first paint
    ''' finishes. The guide text is shown only while MESfrmTeachJS is 0.
    ''' </summary>
    Private Sub frmTeachJS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        gintUpdateFlg = 1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        CCHGFlg0 = -1

        ' lblTeach is set here because frmTeachJS_Paint takes tNO from it, not from gintTNO.
        tNO = gintTNO
        lblTeach.Text = Str(tNO)
        optGflg = 0
        Width = 443 / GSngSysFntHRatio
        Height = 352 / GSngSysFntHRatio
        Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"
        SJyugyo = subTeaJyuPRN(CShort(tNO))
        Call modShell.RoomCHG(comboR, RCHGFlg0)
        Call modShell.LessonCHG(comboL, LCHGFlg0)
        Call modShell.ClassCHG(comboC, CCHGFlg0)
        grdJyu.Enabled = False

        grdJyu.IsReadOnly = True
        ' Columns 0 to 5 hold the visible data. Columns 6 (JJ) and 7 (SS) hold the source indexes
        ' read by grdJyu_DblClick and are hidden by sGetRegT. Column 8 is hidden here.
        grdJyu.ColumnCount = 9
        grdJyu.RowCount = 1 + SJyugyo
        FandS.DGVHead(grdJyu)
        FandS.DGVRowH(grdJyu, 16)
        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Item(0, 0).Value = "授業ID"
        grdJyu.Item(1, 0).Value = "選択授業"
        grdJyu.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Item(2, 0).Value = "科目"
        grdJyu.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Item(3, 0).Value = "クラス"
        grdJyu.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Item(4, 0).Value = "教室"
        grdJyu.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Item(5, 0).Value = "単位数"
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdJyu.Item(6, 0).Value = "JJ"
        grdJyu.Item(7, 0).Value = "SS"
        grdJyu.Item(8, 0).Value = ""
        grdJyu.Columns(8).Visible = False
        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        ' i - 6 runs from 1 to 32, so item n shows Str(n), with its leading space, and
        ' SelectedIndex equals the count; index 0 is 未設定.
        For i = 7 To 38
            ComboN.Items.Insert(i - 6, Str(i - 6))
        Next i
        ' Sizes are restored only after the columns exist, because sGetRegT sets widths for
        ' columns 0 to 5.
        Call sGetRegT()
        ComboN.Visible = False
        ComboN.Enabled = True
        Call frmTeachJS_Paint(Me)
        grdJyu.Enabled = True
        ' The guide message goes into gstrGuideMES(1), frmAutoReport is shown, and MESfrmTeachJS
        ' is set to 1, so later loads skip this block.
        If MESfrmTeachJS = 0 Then
            gstrGuideMES(1) = "受け持ちの授業や選択・合同・展開・ＴＴ授業時数の明細を表示します。" _
            + vbCr + vbCr + "明細行をダブルクリックしてコンボボックスから修正したり、授業や選択・合同・展開・ＴＴ授業のウインドウを開いて明細を確認し編集できます"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmTeachJS = 1
        End If
        ' From here on, sSaveRegT writes sizes on resize, column change and close.
        sFin = True
    End Sub
    ''' <summary>
    ''' Static isRunning makes a nested call return at once, for example from
    ''' CheckSS_CheckStateChanged or from the combo handlers' repaint chain. The teacher comes from
    ''' lblTeach and an out-of-range value closes the form. fTJcheck fills stJHour for Label1, and a
    ''' result above 0 switches Label1 to the &amp;HFF colour.
    ''' </summary>
    Public Sub frmTeachJS_Paint(ByVal eventSender As System.Object)
        Static isRunning As Boolean
        If isRunning Then Exit Sub
        isRunning = True
        Dim col, Row As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            col = grdJyu.SelectedCells(0).ColumnIndex
            Row = grdJyu.SelectedCells(0).RowIndex
        End If

        tNO = Val(lblTeach.Text)
        Dim stJJ, stJHour, stJsin, stJDAME, s As Integer
        If tNO = 0 Or tNO > gintTeach Then Me.Close() : Exit Sub
        Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"
        CheckSS.Enabled = False
        ' CheckSS is disabled around the assignment and re-enabled afterwards.
        CheckSS.CheckState = SViewFLG
        CheckSS.Enabled = True
        s = fTJcheck(tNO, stJJ, stJsin, stJHour, stJDAME)
        If s > 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        Label1.Text = "合計 " & Str(stJHour) & " 時間"
        Call prnTeaJYUGYO()

        ' The selection captured before the rebuild is reset to row 0, column 1 when it falls
        ' outside the rebuilt grid.
        If Row >= grdJyu.RowCount Or col >= grdJyu.ColumnCount Then
            Row = 0
            col = 1
        End If

        If ItteCount > 0 Then
            Command9.Enabled = True
        Else
            Command9.Enabled = False
        End If
        ' Command10 is off when ItteCountMAX is 0 or when ItteCount has reached it.
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command10.Enabled = False
        Else
            Command10.Enabled = True
        End If
        isRunning = False
    End Sub
    ''' <summary>
    ''' Unless minimized, and only once the scaled size passes 500 or 1400, the grid tracks the
    ''' window: width minus 30/GSngSysFntHRatio and height minus 90/GSngSysFntHRatio. Example: with
    ''' ratio 1 a 443 by 352 window gives a 413 by 262 grid.
    ''' </summary>
    Private Sub frmTeachJS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            If 15 * Me.Width > 500 Then grdJyu.Width = (15 * Me.Width - 450 / GSngSysFntHRatio) * (1 / 15)
            If 15 * Me.Height > 1400 Then grdJyu.Height = (15 * Me.Height - 1350 / GSngSysFntHRatio) * (1 / 15)
        End If
    End Sub

    ''' <summary>
    ''' Saves window and column sizes, which sSaveRegT skips if Load did not finish.
    ''' </summary>
    Private Sub frmTeachJS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call sSaveRegT()
    End Sub
    ''' <summary>
    ''' Ignores the header row and an empty grid. Any visible combo is committed first through its
    ''' Leave handler, so a pending edit applies to the old SNo and JNO before they are overwritten.
    ''' The row's hidden indexes then choose between a JUGYO and a Sentaku row, open the matching
    ''' window, and for columns 2 to 5 float an editor over the clicked cell.
    ''' </summary>
    Private Sub grdJyu_DblClick(ByVal ColBak As Integer, ByVal RowBak As Integer)
        Dim sIdx, jIdx As Integer
        If grdJyu.RowCount <= 1 OrElse RowBak <= 0 Then Exit Sub

        If comboL.Visible = True Then Call ComboL_Leave(comboL, New System.EventArgs())
        If comboR.Visible = True Then Call comboR_Leave(comboR, New System.EventArgs())
        If comboC.Visible = True Then Call comboC_Leave(comboC, New System.EventArgs())
        If ComboN.Visible = True Then Call ComboN_Leave(ComboN, New System.EventArgs())

        GrdFlg = 0
        ' A blank column 7 means a JUGYO row (sIdx 0). Example: column 6 " 2" and column 7 " 5"
        ' give SNo 5 and JNO 2, that is Sentaku(5).CRLT(2); CShort accepts the leading space Str
        ' adds.
        If grdJyu.Item(7, RowBak).Value <> "" Then
            sIdx = CShort(grdJyu.Item(7, RowBak).Value)
        Else
            sIdx = 0
        End If
        If grdJyu.Item(6, RowBak).Value <> "" Then
            jIdx = CShort(grdJyu.Item(6, RowBak).Value)
        Else
            jIdx = 0
        End If
        ' The rectangle is in grid coordinates, so adding grdJyu.Top and Left places a combo over
        ' the cell only when the combo and the grid share the same parent.
        Dim r As System.Drawing.Rectangle = grdJyu.GetCellDisplayRectangle(ColBak, RowBak, False)
        If sIdx = 0 Then
            JNO = jIdx
            SNo = 0
            ' A JUGYO index up to gintJyugyo opens frmJyugyo, scrolls it to jIdx and selects
            ' column 1 of row JNO there. A larger index sets JNO to 0, which disables every editor
            ' below.
            If JNO <= gintJyugyo Then
                frmJyugyo.Show()
                frmJyugyo.BringToFront()
                System.Windows.Forms.Application.DoEvents()
                If jIdx <> 0 Then frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = jIdx
                frmJyugyo.Activate()
                frmJyugyo.grdJyu.ClearSelection()
                frmJyugyo.grdJyu.Item(1, JNO).Selected = True
            Else
                JNO = 0
            End If
            ' Columns 0 and 1 only open the other window. Columns 2, 3 and 4 refill and show
            ' comboL, comboC or comboR, and column 5 shows ComboN; each is preselected with the
            ' stored value when that value is above 0.
            Select Case ColBak
                Case 0, 1
                Case 2
                    If JNO > 0 Then
                        Call modShell.LessonCHG(comboL, LCHGFlg0)
                        comboL.Top = grdJyu.Top + r.Top
                        comboL.Left = grdJyu.Left + r.Left
                        comboL.Visible = True
                        comboL.Width = r.Width
                        If JUGYO(JNO).CRLT.intL > 0 Then comboL.SelectedIndex = JUGYO(JNO).CRLT.intL
                        comboL.Focus()
                    End If
                Case 3
                    If JNO > 0 Then
                        Call modShell.ClassCHG(comboC, CCHGFlg0)
                        comboC.Top = grdJyu.Top + r.Top
                        comboC.Left = grdJyu.Left + r.Left
                        comboC.Visible = True
                        comboC.Width = r.Width
                        If JUGYO(JNO).CRLT.intC > 0 Then comboC.SelectedIndex = JUGYO(JNO).CRLT.intC
                        comboC.Focus()
                    End If
                Case 4
                    If JNO > 0 Then
                        Call modShell.RoomCHG(comboR, RCHGFlg0)
                        comboR.Top = grdJyu.Top + r.Top
                        comboR.Left = grdJyu.Left + r.Left
                        comboR.Visible = True
                        comboR.Width = r.Width
                        If JUGYO(JNO).CRLT.intR > 0 Then comboR.SelectedIndex = JUGYO(JNO).CRLT.intR
                        comboR.Focus()
                    End If
                Case 5
                    If JNO > 0 Then
                        ComboN.Top = grdJyu.Top + r.Top
                        ComboN.Left = grdJyu.Left + r.Left
                        ComboN.Visible = True
                        ComboN.Width = r.Width
                        If JUGYO(JNO).JYU.numMAX > 0 Then ComboN.SelectedIndex = JUGYO(JNO).JYU.numMAX
                        ComboN.Focus()
                    End If
            End Select
        Else
            ' A Sentaku row opens frmSJyugyo with its ComboS set to SNo. An SNo above gintSJyugyo
            ' resets both indexes to 0. Column 5 is refused here because counts are not edited
            ' from this form for Sentaku rows.
            SNo = sIdx
            JNO = jIdx
            If SNo <= gintSJyugyo Then
                frmSJyugyo.Show()
                frmSJyugyo.BringToFront()
                System.Windows.Forms.Application.DoEvents()
                frmSJyugyo.ComboS.SelectedIndex = SNo
            Else
                SNo = 0
                JNO = 0
            End If
            Select Case ColBak
                Case 0, 1
                Case 2
                    Call modShell.LessonCHG(comboL, LCHGFlg0)
                    comboL.Top = grdJyu.Top + r.Top
                    comboL.Left = grdJyu.Left + r.Left
                    comboL.Visible = True
                    comboL.Width = r.Width
                    If Sentaku(SNo).CRLT(JNO).intL > 0 Then comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
                    comboL.Focus()
                Case 3
                    Call modShell.ClassCHG(comboC, CCHGFlg0)
                    comboC.Top = grdJyu.Top + r.Top
                    comboC.Left = grdJyu.Left + r.Left
                    comboC.Visible = True
                    comboC.Width = r.Width
                    If Sentaku(SNo).CRLT(JNO).intC > 0 Then comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
                    comboC.Focus()
                Case 4
                    Call modShell.RoomCHG(comboR, RCHGFlg0)
                    comboR.Top = grdJyu.Top + r.Top
                    comboR.Left = grdJyu.Left + r.Left
                    comboR.Visible = True
                    comboR.Width = r.Width
                    If Sentaku(SNo).CRLT(JNO).intR > 0 Then comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
                    comboR.Focus()
                Case 5
                    MsgBox("ここからは変更できません。選択授業の設定を使って変更して下さい", 0, "注意")
            End Select
        End If
        ' Brings this form, which owns the floating combo, back in front of the window opened
        ' above.
        Me.BringToFront()
    End Sub

    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enter or Space (KeyValue 13 or 32) acts like a double-click on the single selected cell; a
    ''' multi-cell selection is ignored.
    ''' </summary>
    Private Sub grdJyu_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp
        If grdJyu.SelectedCells.Count <> 1 Then Exit Sub
        Dim ro As Integer = grdJyu.SelectedCells(0).RowIndex
        Dim co As Integer = grdJyu.SelectedCells(0).ColumnIndex
        Select Case e.KeyValue
            Case 13
                Call grdJyu_DblClick(co, ro)
            Case 32
                Call grdJyu_DblClick(co, ro)
        End Select
    End Sub

    Private Sub grdJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyDown
        ' Enter keeps the current row selected so that KeyUp acts on it.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Saves sizes, subject to the sFin check in sSaveRegT.
    ''' </summary>
    Private Sub grdJyu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call sSaveRegT()
    End Sub
    ''' <summary>
    ''' Subtracts the header height from E.Y, then walks down from the first displayed row, taking
    ''' one row height per step until the remainder is no longer positive, and steps back one.
    ''' Example: header 16 and E.Y 40 leave 24, which two 16-high rows exhaust, so rr ends one past
    ''' the first displayed row. rNO keeps the first displayed row.
    ''' </summary>
    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal E As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim SS As Single = E.Y
        SS = SS - grdJyu.Rows(0).Height
        If SS <= 0 Or grdJyu.RowCount <= 1 Then Exit Sub 'ヘッダのみの時
        Dim rr As Integer = grdJyu.FirstDisplayedScrollingRowIndex
        rNO = rr
        Do While SS > 0 And rr < grdJyu.RowCount
            SS = SS - grdJyu.Rows(E.RowIndex).Height
            rr += 1
        Loop
        rr = rr - 1
        If rr > gintJyugyo + 1 Then Exit Sub ''+ cr行のdummy行
    End Sub

    ''' <summary>
    ''' Hides every floating combo and TextName so none is left over a cell that has scrolled away.
    ''' </summary>
    Private Sub grdJyu_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static isRunning As Boolean
        isRunning = True
        If comboC.Visible = True Then comboC.Visible = False
        If comboR.Visible = True Then comboR.Visible = False
        If comboL.Visible = True Then comboL.Visible = False
        If ComboN.Visible = True Then ComboN.Visible = False
        If TextName.Visible = True Then TextName.Visible = False
        isRunning = False
    End Sub

    ''' <summary>
    ''' Writes the window size and the widths of columns 0 to 5, each multiplied by 15, under
    ''' nordaLixT/TSIZE. Example: a 60-wide column is stored as "900".
    ''' </summary>
    Private Sub sSaveRegT()
        If sFin = False Then Exit Sub
        SaveSetting("nordaLixT", "TSIZE", "MeW", CStr(15 * Me.Width))
        SaveSetting("nordaLixT", "TSIZE", "MeH", CStr(15 * Me.Height))

        SaveSetting("nordaLixT", "TSIZE", "COLW00", CStr(15 * grdJyu.Columns(0).Width))
        SaveSetting("nordaLixT", "TSIZE", "COLW01", CStr(15 * grdJyu.Columns(1).Width))
        SaveSetting("nordaLixT", "TSIZE", "COLW02", CStr(15 * grdJyu.Columns(2).Width))
        SaveSetting("nordaLixT", "TSIZE", "COLW03", CStr(15 * grdJyu.Columns(3).Width))
        SaveSetting("nordaLixT", "TSIZE", "COLW04", CStr(15 * grdJyu.Columns(4).Width))
        SaveSetting("nordaLixT", "TSIZE", "COLW05", CStr(15 * grdJyu.Columns(5).Width))
    End Sub

    ''' <summary>
    ''' Reverses sSaveRegT by dividing each stored value by 15. With no stored width the default
    ''' 5860 gives 391 after rounding, which passes the minimum check when the ratio is 1. A width
    ''' below 5860/GSngSysFntHRatio in the stored scale falls back to 443/GSngSysFntHRatio. The
    ''' height default is the current height, so it is kept, and a height below
    ''' 4000/GSngSysFntHRatio falls back to 352/GSngSysFntHRatio.
    ''' </summary>
    Private Sub sGetRegT()
        Me.Width = CSng(GetSetting("nordaLixT", "TSIZE", "MeW", CStr(5860))) * (1 / 15)
        If 15 * Me.Width < 5860 / GSngSysFntHRatio Then Me.Width = 443 / GSngSysFntHRatio
        Me.Height = CSng(GetSetting("nordaLixT", "TSIZE", "MeH", CStr(15 * Height))) * (1 / 15)
        If 15 * Me.Height < 4000 / GSngSysFntHRatio Then Me.Height = 352 / GSngSysFntHRatio

        ' A missing column entry defaults to "900", which gives a width of 60.
        grdJyu.Columns(0).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW00", CStr(900))) * (1 / 15)
        grdJyu.Columns(1).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW01", CStr(900))) * (1 / 15)
        grdJyu.Columns(2).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW02", CStr(900))) * (1 / 15)
        grdJyu.Columns(3).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW03", CStr(900))) * (1 / 15)
        grdJyu.Columns(4).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW04", CStr(900))) * (1 / 15)
        grdJyu.Columns(5).Width = CInt(GetSetting("nordaLixT", "TSIZE", "COLW05", CStr(900))) * (1 / 15)
        ' The index columns are hidden again after every restore, because the grid still needs
        ' their values.
        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
    End Sub
    ''' <summary>
    ''' A double-click on the header row arrives with RowIndex -1, which grdJyu_DblClick rejects
    ''' through its RowBak &lt;= 0 check.
    ''' </summary>
    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        Call grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Each column resize saves every size, but only after Load has set sFin.
    ''' </summary>
    Private Sub grdJyu_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdJyu.ColumnWidthChanged
        Call sSaveRegT()
    End Sub
End Class
