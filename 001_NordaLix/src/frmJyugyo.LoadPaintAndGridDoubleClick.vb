Option Strict Off
Option Explicit On
Partial Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form

    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _Command3_4 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents TextName As System.Windows.Forms.TextBox

#Region "' ---- 授業一覧 -----"

    Private ik As Boolean


    Private Sub frmJyugyo_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        ' Command3 is indexed by the number in each button's name, so slots 1, 3 and 4 hold
        ' buttons and slots 0 and 2 hold Nothing; code that reads Command3(0) or Command3(2) gets
        ' Nothing.
        Command3 = New System.Windows.Forms.Button() {Nothing, _Command3_1, Nothing, _Command3_3, _Command3_4}
        Command4 = New System.Windows.Forms.Button() {_Command4_0, _Command4_1, _Command4_2}
        lblC = New System.Windows.Forms.Label() {_lblC_0, _lblC_1}
        lblK = New System.Windows.Forms.Label() {_lblK_0, _lblK_1}
        lblT = New System.Windows.Forms.Label() {_lblT_0, _lblT_1}
        Dim iFY As Integer

        ' All four change flags start at -1. grdJyu_DblClick writes the same value before it calls
        ' the matching *CHG routine again, whenever that combo holds too few items.
        CCHGFlg0 = -1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1

        MouseFlg = 0

        ' 授業一覧****
        ClassCHG(comboC, CCHGFlg0)
        ' The same four refresh calls run again at the start of frmJyugyo_Paint. Each editor combo
        ' is also refreshed in grdJyu_DblClick just before it opens.
        RoomCHG(comboR, RCHGFlg0)
        LessonCHG(comboL, LCHGFlg0)
        TeachCHG(comboT, TCHGFlg0)

        ' The grid stays disabled while it is being built. It is enabled again at the end of Load,
        ' once the resize pass and the first paint are done.
        grdJyu.Enabled = False

        ' There are 39 columns. Column 0 is hidden and holds each row's number as a marker for
        ' frmJyugyo_Paint. Columns 1 to 6 hold the name, teacher, lesson, class, room and unit
        ' count. Columns 7 to 38 are the 32 numbered slots.
        grdJyu.ColumnCount = 39
        ' Row 0 carries the titles and is hidden. Rows 1 to gintJyugyo are the lessons. One
        ' trailing blank row is used to add a lesson by double-clicking it. For example, 10
        ' lessons give 12 rows, and row 11 is the blank one.
        grdJyu.RowCount = gintJyugyo + 2
        DGVRowH(grdJyu, 16)
        grdJyu.Columns(0).Visible = False
        grdJyu(1, 0).Value = "授業ID"
        grdJyu(2, 0).Value = "先生"
        grdJyu(3, 0).Value = "科目"
        grdJyu(4, 0).Value = "クラス"
        grdJyu(5, 0).Value = "教室"
        grdJyu(6, 0).Value = "単位数"

        ToolTip1.SetToolTip(grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")

        ' Item 0 is "未設定" and item k is Str(k) for k from 1 to 32. This is why grdJyu_DblClick can
        ' use the unit count directly as SelectedIndex.
        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        For iFY = 7 To 38
            grdJyu.Columns(iFY).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdJyu.Columns(iFY).Resizable = DataGridViewTriState.False
            ' Column iFY is titled iFY - 6, so column 7 shows 1 and column 38 shows 32. Str puts a
            ' leading space before positive numbers, so the text is " 1".
            grdJyu(iFY, 0).Value = Str(iFY - 6)
            ComboN.Items.Insert(iFY - 6, Str(iFY - 6))
        Next
        grdJyu.Rows(0).Visible = False
        grdJyu.Rows(0).ReadOnly = True
        grdJyu.Rows(0).Selected = False

        'NORMAL SIZE
        Me.Width = 603 / GSngSysFntHRatio
        ' JyugyoYSize is stored as 15 times the form height (see frmJyugyo_Resize), and 0.0666… is
        ' 1/15. A saved value is reused only when it gives more than 445. For example, 9000 gives
        ' a height of 600, while 6000 (400) falls back to 445 / GSngSysFntHRatio.
        If JyugyoYSize > 0 AndAlso JyugyoYSize / 15 > 445 Then
            Me.Height = 0.06666666666666667 * JyugyoYSize
        Else
            Me.Height = 445 / GSngSysFntHRatio
        End If

        DGVColWidAdjust(grdJyu)

        ' sGetRegJ runs here. Its counterpart sSaveRegJ runs from frmJyugyo_FormClosing.
        sGetRegJ()

        ComboN.Visible = False
        ComboN.Enabled = True

        ' The count routine runs for row 1 only when at least one lesson exists.
        If gintJyugyo > 0 Then subJCount(1)

        ' JNO = -1 means no row is highlighted in frmJyugyo_Paint. JCNO = -1 is raised to 7 there
        ' on the first rebuild.
        JNO = -1
        JCNO = -1
        ' frmJyugyo_Resize returns at once until sFin is True. Any resize events raised during
        ' setup are therefore ignored, and the explicit call below does the first layout and
        ' paint.
        sFin = True

        If grdJyu.RowCount > 1 Then grdJyu(1, 1).Selected = True

        frmJyugyo_Resize(Me, New System.EventArgs())

        grdJyu.Enabled = True
        grdJyu.ClearSelection()
        grdJyu(1, 1).Selected = True

        Call Picture1_Paint(Picture1)
        ' The guide text is shown once per MESfrmJyugyo state. Setting the flag to 1 stops later
        ' loads from opening frmAutoReport again.
        If MESfrmJyugyo = 0 Then
            gstrGuideMES(1) = "授業の登録や修正、削除などを行います。" & vbCr & vbCr _
            & "一行で同一科目の授業を表します。" & vbCr & vbCr _
            & "「確定授業設定ウインドウ」をクリックして確定授業として配置したり、確定を解除したり、残り駒に戻したりできます。" _
            & vbCr & vbCr _
            & "他の授業を表示するには、右横のスライダを操作したり、「先生サーチ」に続いて「次へ」「前へ」ボタンをクリックして下さい"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmJyugyo = 1
        End If

        grdJyu.Enabled = True
    End Sub
    '---------------------------------------------------------------------------------------

    Public Sub frmJyugyo_Paint(eventSender As System.Object, ByVal GridRENEW As Boolean)
        Dim j, iJRMAX, S As Integer
        Dim ixs, iys As Integer

        ' Nothing is repainted while the form is hidden or while grdJyu.Pasting is set.
        If Not Me.Visible OrElse grdJyu.Pasting Then Exit Sub

        Me.SuspendLayout()

        ' 授業一覧****
        ClassCHG(comboC, CCHGFlg0)
        RoomCHG(comboR, RCHGFlg0)
        LessonCHG(comboL, LCHGFlg0)
        TeachCHG(comboT, TCHGFlg0)

        ' A row count other than gintJyugyo + 2 means lessons were added or removed elsewhere, so
        ' grdJyu_ALL rebuilds the grid first.
        If grdJyu.RowCount <> gintJyugyo + 2 Then grdJyu_ALL()

        grdJyu.Rows(0).Visible = False

        ' ixs holds the selected cell's row and iys its column. ixs later picks the row passed to
        ' subJCount.
        If grdJyu.SelectedCells.Count > 0 Then
            ixs = grdJyu.SelectedCells(0).RowIndex
            iys = grdJyu.SelectedCells(0).ColumnIndex
        Else
            ixs = 0
            iys = 0
        End If

        If GridRENEW = True Then
            If grdJyu.FirstDisplayedScrollingRowIndex = 1 And ixs > iJYUCount Then
                If grdJyu.FirstDisplayedScrollingRowIndex = 1 And ixs > iJYUCount Then
                Else
                    Exit Sub
                End If
            End If

            ' From here on, any runtime error, such as an index outside Teach or Room, continues
            ' at the next statement.
            On Error Resume Next

            gintDAME = 1
            ik = True

            ' JCNO is kept at 7 or more, so the highlighted column in the recolor loop is always a
            ' slot column.
            If JCNO <= 6 Then JCNO = 7

            ' S is the first visible row plus iJYUCount - 1, clamped to the last row. For example,
            ' a first visible row of 1 with iJYUCount 20 gives 20. bakR moves to the first visible
            ' row only when S does not pass it. S is then reused as the slot loop counter.
            iJRMAX = grdJyu.FirstDisplayedScrollingRowIndex
            S = grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1
            If S >= grdJyu.RowCount Then
                S = grdJyu.RowCount - 1
            Else
                If S <= bakR Then
                    bakR = iJRMAX
                End If
            End If
            If iJRMAX <= 0 Then iJRMAX = 1
            ' The trailing blank row's marker is cleared.
            grdJyu(0, grdJyu.RowCount - 1).Value = ""

            ' A row is rewritten only when its hidden column 0 does not already hold Str(j).
            ' Writing the row sets that marker, so later paints skip the row until its marker cell
            ' is cleared again.
            For j = 1 To gintJyugyo
                If grdJyu(0, j).Value <> Str(j) And j <= gintJyugyo Then
                    grdJyu(0, j).Value = Str(j)
                    grdJyu(1, j).Value = Trim(JUGYO(j).strName)
                    ' gintJColorFlg chooses whose color tints the name. 0 is black, and 1 to 4 use
                    ' the class, room, lesson or teacher color. Any other value leaves the current
                    ' color unchanged.
                    Select Case gintJColorFlg
                        Case 0
                            grdJyu(1, j).Style.ForeColor = ColorTranslator.FromOle(0)
                        Case 1
                            grdJyu(1, j).Style.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(j).CRLT.intC).lngColor)
                        Case 2
                            grdJyu(1, j).Style.ForeColor = ColorTranslator.FromOle(Room(JUGYO(j).CRLT.intR).lngColor)
                        Case 3
                            grdJyu(1, j).Style.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(j).CRLT.intL).lngColor)
                        Case 4
                            grdJyu(1, j).Style.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(j).CRLT.intT).lngColor)
                    End Select

                    ' Each of the flags gintTColorFlg, gintLColorFlg, gintCColorFlg and
                    ' gintRColorFlg, when above zero, tints its own column with that entity's
                    ' color. Otherwise the column is black.
                    If gintTColorFlg > 0 Then
                        grdJyu(2, j).Style.ForeColor = ColorTranslator.FromOle(Teach(JUGYO(j).CRLT.intT).lngColor)
                    Else
                        grdJyu(2, j).Style.ForeColor = ColorTranslator.FromOle(0)
                    End If
                    grdJyu(2, j).Value = Trim(Teach(JUGYO(j).CRLT.intT).strName)
                    If gintLColorFlg > 0 Then
                        grdJyu(3, j).Style.ForeColor = ColorTranslator.FromOle(Lesson(JUGYO(j).CRLT.intL).lngColor)
                    Else
                        grdJyu(3, j).Style.ForeColor = ColorTranslator.FromOle(0)
                    End If
                    grdJyu(3, j).Value = Trim(Lesson(JUGYO(j).CRLT.intL).strName)
                    If gintCColorFlg > 0 Then
                        grdJyu(4, j).Style.ForeColor = ColorTranslator.FromOle(Class_Renamed(JUGYO(j).CRLT.intC).lngColor)
                    Else
                        grdJyu(4, j).Style.ForeColor = ColorTranslator.FromOle(0)
                    End If
                    grdJyu(4, j).Value = Trim(Class_Renamed(JUGYO(j).CRLT.intC).strName)
                    If gintRColorFlg > 0 Then
                        grdJyu(5, j).Style.ForeColor = ColorTranslator.FromOle(Room(JUGYO(j).CRLT.intR).lngColor)
                    Else
                        grdJyu(5, j).Style.ForeColor = ColorTranslator.FromOle(0)
                    End If
                    grdJyu(5, j).Value = Trim(Room(JUGYO(j).CRLT.intR).strName)
                    grdJyu(6, j).Value = CStr(Val(CStr(JUGYO(j).JYU.numMAX)))

                    ' Each slot code maps to a symbol by its digits. A tens digit of 1 or 3 gives
                    ' the open symbols ○＜－＞, and 2 or 4 gives the fixed symbols 確≪＝≫. A units
                    ' digit of 0, 1, 2 or 3 means single, start, middle or end. For example,
                    ' intHOPT(5) = 21 shows "≪" in column 11. Codes 14–19, 34–39 and unlisted
                    ' codes leave the cell as it was.
                    For S = 1 To 32
                        Select Case JUGYO(j).JYU.intHOPT(S)
                            Case 0
                                grdJyu(6 + S, j).Value = ""
                            Case 10, 30
                                grdJyu(6 + S, j).Value = "○"
                            Case 20, 40
                                grdJyu(6 + S, j).Value = "確"
                            Case 11, 31
                                grdJyu(6 + S, j).Value = "＜"
                            Case 21, 41
                                grdJyu(6 + S, j).Value = "≪"
                            Case 12, 32
                                grdJyu(6 + S, j).Value = "－"
                            Case 22, 42
                                grdJyu(6 + S, j).Value = "＝"
                            Case 13, 33
                                grdJyu(6 + S, j).Value = "＞"
                            Case 23, 43
                                grdJyu(6 + S, j).Value = "≫"
                            Case 14, 15, 16, 17, 18, 19, 34, 35, 36, 37, 38, 39
                        End Select
                    Next
                ElseIf grdJyu(0, j).Value <> Str(j) Then
                    grdJyu(0, j).Value = ""
                    grdJyu(1, j).Value = ""
                    grdJyu(2, j).Value = ""
                    grdJyu(3, j).Value = ""
                    grdJyu(4, j).Value = ""
                    grdJyu(5, j).Value = ""
                    grdJyu(6, j).Value = ""

                    For S = 1 To 32
                        grdJyu(6 + S, j).Value = ""
                    Next
                End If
            Next
        End If
        ' The label shows the total lesson count. subJCount is called for the selected row,
        ' including row 0 when nothing is selected.
        lblK(1).Text = Str(gintJyugyo)
        If ixs <= gintJyugyo Then subJCount(ixs)
        Picture1_Paint(Picture1)
        ' Command6 is usable only while ItteCount is above zero. Command9 is disabled when
        ' ItteCountMAX is 0 or ItteCount has reached it.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command9.Enabled = False
        Else
            Command9.Enabled = True
        End If
        ik = False
        gintDAME = 0
        ' In every row except the last, empty cells in columns 0 to 6 turn pink. In row JNO, the
        ' filled cells in those columns, plus column JCNO, turn cyan. All other cells get the
        ' default color. For example, JNO = 3 and JCNO = 9 give row 3 a cyan name through
        ' unit-count block and slot 3.
        For Each r As DataGridViewRow In grdJyu.Rows
            If r.Index = JNO Then
                For Each c As DataGridViewCell In r.Cells
                    If c.Value = "" AndAlso c.ColumnIndex < 7 AndAlso c.RowIndex < grdJyu.RowCount - 1 Then
                        c.Style.BackColor = Color.LightPink
                    ElseIf (c.ColumnIndex < 7 OrElse c.ColumnIndex = JCNO) AndAlso c.RowIndex < grdJyu.RowCount - 1 Then
                        c.Style.BackColor = Color.LightCyan
                    Else
                        c.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                    End If
                Next
            Else
                For Each c As DataGridViewCell In r.Cells
                    If c.Value = "" AndAlso c.ColumnIndex < 7 AndAlso c.RowIndex < grdJyu.RowCount - 1 Then
                        c.Style.BackColor = Color.LightPink
                    Else
                        c.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                    End If
                Next
            End If
        Next

        Me.ResumeLayout()

        grdJyu.EndEdit()
        grdJyu.Refresh()
    End Sub

    ''' <summary>
    ''' The guards skip work until Load sets sFin and while the form is smaller than 140 by 200.
    ''' </summary>
    Public Sub frmJyugyo_Resize(eventSender As System.Object, eventArgs As System.EventArgs) Handles Me.Resize
        ' ********** リサイズ処理 **********
        If sFin = False Then Exit Sub
        If 15 * Me.Height < 2100 Then Exit Sub
        If 15 * Me.Width < 3000 Then Exit Sub
        On Error Resume Next

        ' For a grid 400 high with rows 16 high, this gives Int(6000 / 16) - 1 = 374.
        ' frmJyugyo_Paint uses the result to compute the last visible row.
        iJYUCount = Int((15 * grdJyu.Height) / grdJyu.Rows(0).Height) - 1 '1画面中に表示できる行数
        ' This is saved in the same 15× scale that Load divides by 15 when it restores the height.
        JyugyoYSize = 15 * Me.Height
        Picture3.Width = grdJyu.Width
        If Me.Visible = True Then
            CntMake.PictY_Paint(PicY)
            CntMake.PictJ_Paint(PicJ)
            frmJyugyo_Paint(Me, True)
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------

    Private Sub frmJyugyo_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        sSaveRegJ()
    End Sub

    Private Sub grdJyu_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Any open editor is committed first by calling its Leave handler. Then the row becomes JNO,
    ''' the blank row is turned into a new lesson, and the editor for the clicked column opens over
    ''' the cell.
    ''' </summary>
    Private Sub grdJyu_DblClick(Colin As Integer, Rowin As Integer)
        Dim i, j, n, iMax As Integer

        ' Row 0 is the hidden title row, and -1 comes from a column header double-click. Neither
        ' opens an editor.
        If Rowin < 1 Then Exit Sub

        On Error Resume Next
        ' GrdFlg is 1 only while the Leave handlers below run, so they can tell they were called
        ' from here.
        GrdFlg = 1
        n = 0

        If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
        If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
        If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
        If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
        If ComboN.Visible = True Then ComboN_Leave(ComboN, New System.EventArgs())
        If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
        GrdFlg = 0
        JNO = Rowin
        ' A row past gintJyugyo is the trailing blank row. Double-clicking it appends a lesson,
        ' increments TesuCNT and ItteCount, and marks the data as changed. sItteJ receives the new
        ' lesson's index before the count is raised.
        If JNO > gintJyugyo Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1

            sItteJ(gintJyugyo + 1)
            gintJyugyo = gintJyugyo + 1

            ' The array keeps one spare entry past the last lesson. For example, 10 lessons become
            ' gintJyugyo = 11, with upper bound 12. grdjyu_INS runs before the new entry receives
            ' its defaults.
            ReDim Preserve JUGYO(gintJyugyo + 1)
            JUGYO(gintJyugyo).Initialize()
            JUGYO(gintJyugyo + 1).Initialize()
            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""

            grdjyu_INS()

            ' The new lesson starts with no name, a unit count of 0, and index 0 for class, room,
            ' lesson and teacher. Its flag starts with "○", and slot 1 has code 10, which
            ' frmJyugyo_Paint shows as "○". iNM is seeded from gintKihon.iNM through Clone.
            JUGYO(gintJyugyo) = New tblJYUGYO(True)
            JUGYO(gintJyugyo).iOPT.iNM = gintKihon.iNM.Clone
            JUGYO(gintJyugyo).strName = ""
            JUGYO(gintJyugyo).strName1 = ""
            JUGYO(gintJyugyo).strName2 = ""
            JUGYO(gintJyugyo).JYU.numMAX = 0
            Mid$(JUGYO(gintJyugyo).CRLT.jFlg, 1, 1) = "○"
            JUGYO(gintJyugyo).CRLT.intC = 0
            JUGYO(gintJyugyo).CRLT.intR = 0
            JUGYO(gintJyugyo).CRLT.intL = 0
            JUGYO(gintJyugyo).CRLT.intT = 0
            JUGYO(gintJyugyo).JYU.intJnum(1) = 1
            JUGYO(gintJyugyo).JYU.intKnum(1) = 1
            JUGYO(gintJyugyo).JYU.intHOPT(1) = 10
            JNO = gintJyugyo
        Else
            ' An existing row is scanned over slots 1 to numMAX. Any code above 19 sets n = 1. For
            ' example, codes 10 and 20 stop at slot 2.
            iMax = JUGYO(JNO).JYU.numMAX
            For i = 1 To iMax
                If JUGYO(JNO).JYU.intHOPT(i) > 19 Then
                    n = 1 '確定授業あり
                    Exit For
                End If
            Next
        End If

        ' Entry 0 is blanked on every double-click. The name editor below reads JUGYO(JNO - 1), so
        ' a new name in row 1 copies nothing.
        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""
        JUGYO(0).CRLT.intC = 0
        JUGYO(0).CRLT.intR = 0
        JUGYO(0).CRLT.intL = 0
        JUGYO(0).CRLT.intT = 0

        ' The warning appears only for the teacher, lesson, class and room columns. It shows only
        ' when the row has a code above 19 and gintGuideMSG is 0. Name, unit-count and slot edits
        ' never warn.
        If Colin > 1 And Colin < 6 And n = 1 And gintGuideMSG = 0 Then
            MsgBox("この変更を行うと配置済みの確定授業が外れます。" _
                   & vbCr & "変更後に確定授業としてもう一度配置し直しててください。" _
                   & vbCr & vbCr & "表示＆その他オプションの「ガイドメッセージを表示しない」にチェックを付けるとメッセージ表示を省略できます")
        End If

        Select Case Colin
            Case 0
                'チェック済み
            Case 1 '****************授業名***************************
                If JNO > 0 Then
                    ' If the name cell is empty, the previous lesson's name is offered when it is
                    ' not blank. Otherwise TextName keeps whatever text it last had.
                    If grdJyu(Colin, Rowin).Value = "" Then
                        If Trim(JUGYO(JNO - 1).strName) <> "" Then TextName.Text = Trim(JUGYO(JNO - 1).strName)
                    Else
                        TextName.Text = grdJyu(Colin, Rowin).Value
                    End If
                    ' The display rectangle is relative to the grid, so the grid's own Top and
                    ' Left are added. This places the editor over the cell on the form. Its width
                    ' grows only when it is narrower than the column.
                    TextName.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TextName.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If TextName.Width < grdJyu.Columns(1).Width Then TextName.Width = grdJyu.Columns(1).Width + 6
                    TextName.Visible = True
                    Text_Sel(TextName)
                End If
            Case 2 '****************先生******************************
                If JNO > 0 Then
                    TeachCHG(comboT, TCHGFlg0)
                    comboT.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboT.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ' A combo holding no more than gintTeach items is rebuilt with the flag reset
                    ' to -1. SelectedIndex is then set straight from intT, so item positions must
                    ' match teacher indices. An index of 0 leaves the selection unchanged.
                    If comboT.Items.Count <= gintTeach Then
                        TCHGFlg0 = -1
                        TeachCHG(comboT, TCHGFlg0)
                    End If
                    If comboT.Width < grdJyu.Columns(2).Width Then comboT.Width = grdJyu.Columns(2).Width + 6
                    comboT.Visible = True
                    If JUGYO(JNO).CRLT.intT > 0 Then comboT.SelectedIndex = JUGYO(JNO).CRLT.intT
                    comboT.Focus()
                End If
            Case 3 '****************科目******************************
                If JNO > 0 Then
                    LessonCHG(comboL, LCHGFlg0)
                    comboL.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboL.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboL.Items.Count <= gintLesson Then
                        LCHGFlg0 = -1
                        LessonCHG(comboL, LCHGFlg0)
                    End If
                    If comboL.Width < grdJyu.Columns(3).Width Then comboL.Width = grdJyu.Columns(3).Width + 6
                    comboL.Visible = True
                    If JUGYO(JNO).CRLT.intL > 0 Then comboL.SelectedIndex = JUGYO(JNO).CRLT.intL
                    comboL.Focus()
                End If
            Case 4 '****************クラス******************************
                If JNO > 0 Then
                    ClassCHG(comboC, CCHGFlg0)
                    comboC.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboC.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboC.Items.Count <= gintClass Then
                        CCHGFlg0 = -1
                        ClassCHG(comboC, CCHGFlg0)
                    End If
                    If comboC.Width < grdJyu.Columns(4).Width Then comboC.Width = grdJyu.Columns(4).Width + 2
                    comboC.Visible = True
                    If JUGYO(JNO).CRLT.intC > 0 Then comboC.SelectedIndex = JUGYO(JNO).CRLT.intC
                    comboC.Focus()
                End If
            Case 5 '****************教室******************************
                If JNO > 0 Then
                    RoomCHG(comboR, RCHGFlg0)
                    comboR.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboR.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboR.Items.Count <= gintRoom Then
                        RCHGFlg0 = -1
                        RoomCHG(comboR, RCHGFlg0)
                    End If
                    ' Unlike the other combos, comboR is always resized to the column width plus
                    ' 2, even when it is already wider.
                    comboR.Width = grdJyu.Columns(5).Width + 2
                    comboR.Visible = True
                    If JUGYO(JNO).CRLT.intR > 0 Then comboR.SelectedIndex = JUGYO(JNO).CRLT.intR
                    comboR.Focus()
                End If
            Case 6 '****************単位数******************************
                If JNO > 0 Then
                    ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ComboN.Visible = True
                    If JUGYO(JNO).JYU.numMAX > 0 Then ComboN.SelectedIndex = JUGYO(JNO).JYU.numMAX
                    ComboN.Focus()
                End If
            ' A slot column maps to slot Colin - 6. A slot beyond the unit count only shows a
            ' warning. For example, numMAX 3 with a double-click on column 11 gives slot 5, which
            ' is above 3, so the warning appears.
            Case 7 To 38
                If JNO > 0 Then
                    j = Colin - 6
                    If j > (JUGYO(JNO).JYU.numMAX) Then
                        MsgBox("指定した単位数を超えています", MsgBoxStyle.Critical, "警告")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' MouseFlg records that a press happened. COLI and ROWI keep the slot cell where the press
    ''' began, but only for slot columns in lesson rows. This is the drag the grid tooltip describes
    ''' for setting ＜＞.
    ''' </summary>
    Private Sub grdJyu_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDown
        MouseFlg = 1

        If e.RowIndex > 0 And e.ColumnIndex > 6 Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If
    End Sub

#End Region

End Class
