' Lists every lesson in the grid grdJyu, one row per lesson (rows 1 to gintJyugyo), with its name,
' teacher, subject, class, room, unit count and 32 slot columns, and draws the selected lesson's
' day-by-hour placement map in Picture1. Selecting a cell sets the current row JNO and slot column
' JCNO, then calls frmJyugyo_Paint. That refills the rows whose hidden column-0 marker is stale,
' recolours backgrounds, updates the teacher and class labels through subJCount and redraws
' Picture1. A teacher search shows Picture3 as a grid of teacher names; clicking a name sets
' iSerch and starts the forward search. Window and column sizes are read from the VB registry
' settings on load and written back on closing.
Imports VB = Microsoft.VisualBasic
Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' OLE colours are stored as BGR, so &amp;HFF is pure red when passed to
    ''' ColorTranslator.FromOle.
    ''' </summary>
    Private Const vbRed As Integer = &HFF
    ''' <summary>
    ''' The high bit marks an OLE system-colour index rather than an RGB value, so FromOle resolves
    ''' this to the system button-text colour.
    ''' </summary>
    Private Const vbButtonText As Integer = &H80000012

#Region "変数"
    ''' <summary>
    ''' The number of grid rows that fit, recomputed in frmJyugyo_Resize; frmJyugyo_Paint uses it
    ''' for the visible-row range.
    ''' </summary>
    Dim iJYUCount As Integer
    ''' <summary>
    ''' Grid column index of the chosen slot column (7 to 38). Paint raises anything below 7 to 7,
    ''' and Picture1_Paint outlines the tile whose unit number equals JCNO - 6.
    ''' </summary>
    Dim JCNO As Integer
    ''' <summary>
    ''' Grid row of the current lesson. It is -1 after load and 0 when a teacher search starts, and
    ''' the search steps on from it. Paint tints this row.
    ''' </summary>
    Dim JNO As Integer
    Dim DwnFlg As Integer
    ''' <summary>
    ''' Vertical tile pitch of Picture1, set by Picture1_Paint. While it is 0, Picture1_MouseMove
    ''' ignores the mouse.
    ''' </summary>
    Dim pYY As Single
    ''' <summary>
    ''' Horizontal tile pitch of Picture1, set by Picture1_Paint. While it is 0, Picture1_MouseMove
    ''' ignores the mouse.
    ''' </summary>
    Dim pXX As Single
    ''' <summary>
    ''' Set to 1 only while grdJyu_DblClick pumps pending messages.
    ''' </summary>
    Dim GrdFlg As Integer
    ''' <summary>
    ''' Columns and rows of the teacher-name layout in Picture3, worked out in Picture3_GotFocus.
    ''' </summary>
    Dim TxX As Integer, TyY As Integer
    ''' <summary>
    ''' Cell width and height of that layout. Picture3_MouseUp divides by them to turn a click back
    ''' into a teacher number.
    ''' </summary>
    Dim TxSize As Single, TySize As Single
    ''' <summary>
    ''' Teacher number picked in Picture3. Any value outside 1 to gintTeach stops the next and
    ''' previous searches.
    ''' </summary>
    Dim iSerch As Integer
    '以下は一時変数
    Dim CCHGFlg0 As Integer, RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer, TCHGFlg0 As Integer
    ''' <summary>
    ''' Set to 1 whenever a grid cell is pressed and to 0 at load.
    ''' </summary>
    Dim MouseFlg As Integer
    ''' <summary>
    ''' Stays False until frmJyugyo_Load has finished, so resize events raised during setup do
    ''' nothing.
    ''' </summary>
    Dim sFin As Boolean = False
    Dim bakR As Integer, bakC As Integer
    ''' <summary>
    ''' COLI and ROWI record the slot cell (row above 0, column above 6) where the mouse was last
    ''' pressed.
    ''' </summary>
    Dim COLI As Integer, COLSEL As Integer, ROWI As Integer, ROWSEL As Integer
#End Region
#Region "授業"
    ''' <summary>
    ''' Fills the teacher and class labels for lesson JJ. The name label turns red when fTJcheck or
    ''' fCJcheck returns a value above 0. A name is shown only when the teacher or class number lies
    ''' inside the loaded range; otherwise the label is blanked. The two count labels show the
    ''' values in i/iJYU and iCi/iCJYU after the checks, as "x / y".
    ''' </summary>
    Public Sub subJCount(ByRef JJ As Integer)
        Dim iC As Integer, iL As Integer, iR As Integer, iT As Integer, iJYU As Integer, i As Integer, j As Integer
        Dim iCJYU As Integer, iCi As Integer, iCj As Integer
        iC = JUGYO(JJ).CRLT.intC
        iT = JUGYO(JJ).CRLT.intT
        If fTJcheck(CShort(iT), i, j, iJYU) > 0 Then lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(vbRed) Else lblT(0).ForeColor = System.Drawing.ColorTranslator.FromOle(vbButtonText)
        If iT <= gintTeach And iT > 0 Then lblT(0).Text = Trim(Teach(iT).strName) & "先生の授業" Else lblT(0).Text = ""
        lblT(1).Text = Str(i) & " / " & Str(iJYU)
        If fCJcheck(CShort(iC), iCi, iCj, iCJYU) > 0 Then lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(vbRed) Else lblC(0).ForeColor = System.Drawing.ColorTranslator.FromOle(vbButtonText)
        If iC <= gintClass And iC > 0 Then lblC(0).Text = Trim(Class_Renamed(iC).strName) & " の授業" Else lblC(0).Text = ""
        lblC(1).Text = Str(iCi) & " / " & Str(iCJYU)
    End Sub
    ''' <summary>
    ''' Resizes the grid to gintJyugyo + 2 rows: a hidden header row 0, one row per lesson and one
    ''' trailing row. It clears the column-0 marker of every row from 1 on, so the next Paint pass
    ''' rewrites every lesson row.
    ''' </summary>
    Sub grdJyu_ALL()
        grdJyu.RowCount = gintJyugyo
        grdJyu.RowCount = gintJyugyo + 2
        Dim R As Integer
        For R = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, R).Value = ""
        Next R
        If bakR < grdJyu.RowCount Then

        End If

    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        subHELPOpen("html/05045m7k.htm")
    End Sub

    ''' <summary>
    ''' One handler for the three search buttons. Index comes from the button's Tag: 0 opens the
    ''' teacher picker, 1 finds the next lesson of teacher iSerch after row JNO, and 2 finds the
    ''' previous one.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_1.Click, _Command4_0.Click, _Command4_2.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim intND As Integer
        ' With no lessons there is nothing to search, so it warns and stops before touching the
        ' grid.
        If gintJyugyo = 0 Then
            MsgBox("授業が未登録です", MsgBoxStyle.Exclamation, "授業のサーチ")
            Exit Sub
        End If

        With grdJyu
            Select Case Index
                Case 0 '先生サーチ
                    ' Showing and focusing Picture3 triggers Picture3_GotFocus, which lays out the
                    ' names and hides the grid. The choice arrives later in Picture3_MouseUp.
                    Picture3.Visible = True
                    Picture3.Focus()
                    ' The search for a teacher starts at row 1.
                    JNO = 0
                Case 1 '次へ
                    ' Searching needs a teacher number inside 1 to gintTeach. When JNO is already
                    ' the last lesson, nothing happens and no message is shown.
                    If iSerch > 0 And iSerch <= gintTeach Then
                        If JNO < gintJyugyo Then
                            ' Scans forward from the row after JNO. The first lesson taught by
                            ' iSerch is scrolled to the top, and its teacher cell (column 2)
                            ' becomes the only selection.
                            For intND = JNO + 1 To gintJyugyo
                                If iSerch = JUGYO(intND).CRLT.intT Then
                                    Me.grdJyu.FirstDisplayedScrollingRowIndex = intND
                                    .ClearSelection()
                                    JNO = intND
                                    If grdJyu.Enabled Then grdJyu.Focus()
                                    .Item(2, intND).Selected = True
                                    Exit For
                                End If
                            Next intND
                            ' After Exit For, intND equals the new JNO. A loop that runs out
                            ' leaves intND at gintJyugyo + 1, which cannot equal JNO. For example,
                            ' with JNO = 3, five lessons and no match, intND ends at 6 and the
                            ' end-reached message appears.
                            If intND <> JNO Then
                                MsgBox("最後までサーチしました", MsgBoxStyle.OkOnly, "授業のサーチ")
                            End If
                        End If
                    End If

                Case 2 '前へ
                    If iSerch > 0 And iSerch <= gintTeach Then
                        ' Searching backward needs a row above 1 to start from. This branch
                        ' scrolls and moves JNO but does not change the selection.
                        If JNO > 1 Then
                            For intND = JNO - 1 To 1 Step -1
                                If iSerch = JUGYO(intND).CRLT.intT Then
                                    Me.grdJyu.FirstDisplayedScrollingRowIndex = intND
                                    JNO = intND
                                    If grdJyu.Enabled Then grdJyu.Focus()
                                    Exit For
                                End If
                            Next intND
                            ' A backward loop that runs out leaves intND at 0, which differs from
                            ' JNO, so the start-reached message appears.
                            If intND <> JNO Then
                                MsgBox("先頭までサーチしました", MsgBoxStyle.OkOnly, "授業のサーチ")
                            End If
                        End If
                    End If

            End Select
        End With
        ' Repaints so the row tint follows the new JNO.
        frmJyugyo_Paint(Me)
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMark.Show()
    End Sub

    ''' <summary>
    ''' Clears every row's column-0 marker, so the following Paint rebuilds all lesson rows from the
    ''' JUGYO data.
    ''' </summary>
    Public Sub frmJyugyo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        Dim R As Integer
        Dim iRCOUNT As Integer
        With grdJyu
            For R = 1 To .RowCount - 1
                .Item(0, R).Value = ""
            Next R
            If iRCOUNT <= gintJyugyo Then
                subJCount(iRCOUNT)
            Else
                iRCOUNT = iRCOUNT
            End If
            frmJyugyo_Paint(Me)
        End With
    End Sub

    Private Sub frmJyugyo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Gathers the designer's separate buttons and labels into the indexed arrays used
        ' elsewhere. For example, subJCount writes lblT(0), lblT(1), lblC(0) and lblC(1), and
        ' Picture3_MouseUp enables Command4(1) and Command4(2).
        Command4 = New System.Windows.Forms.Button() {_Command4_0, _Command4_1, _Command4_2}
        lblC = New System.Windows.Forms.Label() {_lblC_0, _lblC_1}
        lblK = New System.Windows.Forms.Label() {_lblK_0, _lblK_1}
        lblT = New System.Windows.Forms.Label() {_lblT_0, _lblT_1}

        ' Puts the flags in a known state and keeps the grid disabled until the end of setup.
        CCHGFlg0 = -1
        RCHGFlg0 = -1
        LCHGFlg0 = -1
        TCHGFlg0 = -1
        MouseFlg = 0
        grdJyu.Enabled = False
        ' Column 0 is the hidden refresh marker, columns 1 to 6 hold the lesson's text fields and
        ' columns 7 to 38 are the 32 slots.
        grdJyu.ColumnCount = 39
        ' The minimum of 2 rows guarantees that cell (1,1) exists for the selections further down,
        ' even with no lessons.
        grdJyu.RowCount = 2 + gintJyugyo
        DGVRowH(grdJyu, 16)
        Dim C As Integer
        grdJyu.Columns(0).Visible = False ''番号
        ' Row 0 holds the column titles but is hidden below, so the titles never show as data.
        grdJyu.Item(1, 0).Value = "授業ID"
        grdJyu.Item(2, 0).Value = "先生"
        grdJyu.Item(3, 0).Value = "科目"
        grdJyu.Item(4, 0).Value = "クラス"
        grdJyu.Item(5, 0).Value = "教室"
        grdJyu.Item(6, 0).Value = "単位数"
        ToolTip1.SetToolTip(grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")
        For C = 7 To 38 ''時間
            grdJyu.Columns(C).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdJyu.Columns(C).Resizable = DataGridViewTriState.False
            ' Slot titles run 1 to 32 (column index minus 6).
            grdJyu.Item(C, 0).Value = Str(C - 6)
        Next C
        grdJyu.Rows(0).Visible = False
        grdJyu.Rows(0).ReadOnly = True
        grdJyu.Rows(0).Selected = False

        ' Sets a starting size scaled by the system font ratio; sGetRegJ then replaces it with the
        ' stored size.
        Me.Width = CInt(526.6666666666666 / GSngSysFntHRatio)
        Me.Height = CInt(370.3333333333333 / GSngSysFntHRatio)
        DGVColWidAdjust(grdJyu)
        ' Column widths are read after DGVColWidAdjust has run, so the stored widths win.
        sGetRegJ()
        If gintJyugyo > 0 Then
            subJCount(1)
        End If

        ' Starts with no current row or slot column, so no row is tinted until a cell is selected.
        JNO = -1
        JCNO = -1
        ' Only now may Resize work. It is called directly to compute iJYUCount and paint once
        ' before the grid is enabled.
        sFin = True
        ''AutoSel の確認
        If grdJyu.RowCount > 1 Then grdJyu.Item(1, 1).Selected = True
        frmJyugyo_Resize(Me, New System.EventArgs())
        grdJyu.Enabled = True
        ' Selecting cell (1,1) raises SelectionChanged, which makes lesson 1 current and repaints.
        grdJyu.Item(1, 1).Selected = True
        Picture1_Paint(Picture1)
        grdJyu.Enabled = True '2011.03.15
    End Sub


    ''' <summary>
    ''' Refreshes the grid and its side panels. A row is rewritten only when its column-0 marker
    ''' does not equal Str of its row number, so unchanged rows cost no rework. The method then
    ''' recolours every cell, updates the labels and redraws Picture1.
    ''' </summary>
    Public Sub frmJyugyo_Paint(ByVal sender As System.Object)
        Static ar As Boolean

        ' Nothing is drawn while the form is hidden or while the grid reports Pasting.
        If Not Me.Visible Then Exit Sub
        If grdJyu.Pasting Then Exit Sub
        Me.SuspendLayout()
        ' When the lesson count has changed since the last layout, grdJyu_ALL resizes the grid and
        ' clears the markers so every row is rebuilt.
        If grdJyu.RowCount <> gintJyugyo + 2 Then grdJyu_ALL()
        grdJyu.Rows(0).Visible = False

        Dim iFTRojJ As Integer
        Dim R As Integer, C As Integer
        Dim i As Integer, j As Integer
        Dim FRow As Integer, LRow As Integer, iJYU As Integer, k As Integer
        Dim iRowSel As Integer, iColSel As Integer

        ' The first selected cell decides which lesson's counts are shown. With nothing selected,
        ' row 0 is used.
        If grdJyu.SelectedCells.Count > 0 Then
            iRowSel = grdJyu.SelectedCells(0).RowIndex
            iColSel = grdJyu.SelectedCells(0).ColumnIndex
        Else
            iRowSel = 0
            iColSel = 0
        End If

        If grdJyu.FirstDisplayedScrollingRowIndex = 1 And iRowSel > iJYUCount Then
            If grdJyu.FirstDisplayedScrollingRowIndex = 1 And iRowSel > iJYUCount Then
            Else
                Exit Sub
            End If
        End If

        ' gintDAME stays 1 while the refresh runs and is set back to 0 after Picture1 has been
        ' redrawn.
        gintDAME = 1

        ar = True

        ' JCNO must point at a slot column, so anything at or below 6 (including the -1 set at
        ' load) becomes 7, the first slot.
        If JCNO <= 6 Then JCNO = 7
        ' Derives the first and last visible rows from the scroll position and iJYUCount. The last
        ' row is clipped to the grid's last row, and the first row is kept at 1 or above.
        FRow = grdJyu.FirstDisplayedScrollingRowIndex
        LRow = grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1
        If LRow >= grdJyu.RowCount Then
            LRow = grdJyu.RowCount - 1
        ElseIf LRow <= bakR Then
            bakR = FRow
        End If
        If FRow <= 0 Then FRow = 1
        ' The trailing row's marker is always blanked.
        grdJyu.Item(0, grdJyu.RowCount - 1).Value = ""
        ' Str(R) yields a leading space for positive numbers (for example " 3"), so the marker
        ' must be written with Str, as it is here, or every refresh would rebuild the row.
        For R = 1 To gintJyugyo
            If grdJyu.Item(0, R).Value <> Str(R) And R <= gintJyugyo Then
                grdJyu.Item(0, R).Value = Str(R)
                grdJyu.Item(1, R).Value = Trim(JUGYO(R).strName)
                ' gintJColorFlg chooses whose colour tints the lesson name: 0 black, 1 the class,
                ' 2 the room, 3 the subject, 4 the teacher. Any other value leaves the previous
                ' colour.
                Select Case gintJColorFlg
                    Case 0
                        grdJyu.Item(1, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    Case 1 'クラス別
                        grdJyu.Item(1, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(JUGYO(R).CRLT.intC).lngColor)
                    Case 2 '教室別
                        grdJyu.Item(1, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(JUGYO(R).CRLT.intR).lngColor)
                    Case 3 '科目別
                        grdJyu.Item(1, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(JUGYO(R).CRLT.intL).lngColor)
                    Case 4 '先生別
                        grdJyu.Item(1, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(R).CRLT.intT).lngColor)
                End Select

                ' Each of the teacher, subject, class and room columns takes that entity's own
                ' colour when its flag is above 0, and black (OLE 0) otherwise.
                If gintTColorFlg > 0 Then
                    grdJyu.Item(2, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(R).CRLT.intT).lngColor)
                Else
                    grdJyu.Item(2, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdJyu.Item(2, R).Value = Trim(Teach(JUGYO(R).CRLT.intT).strName)
                If gintLColorFlg > 0 Then
                    grdJyu.Item(3, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(JUGYO(R).CRLT.intL).lngColor)
                Else
                    grdJyu.Item(3, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdJyu.Item(3, R).Value = Trim(Lesson(JUGYO(R).CRLT.intL).strName)
                If gintCColorFlg > 0 Then
                    grdJyu.Item(4, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(JUGYO(R).CRLT.intC).lngColor)
                Else
                    grdJyu.Item(4, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdJyu.Item(4, R).Value = Trim(Class_Renamed(JUGYO(R).CRLT.intC).strName)
                If gintRColorFlg > 0 Then
                    grdJyu.Item(5, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(JUGYO(R).CRLT.intR).lngColor)
                Else
                    grdJyu.Item(5, R).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                grdJyu.Item(5, R).Value = Trim(Room(JUGYO(R).CRLT.intR).strName)
                ' The unit count is shown through a Val/CStr round trip, so it appears as a plain
                ' number.
                grdJyu.Item(6, R).Value = CStr(Val(CStr(JUGYO(R).JYU.numMAX)))
                ' Maps each of the 32 slot codes to a symbol in column 6 + j. Codes in the 10s and
                ' 30s share symbols, as do codes in the 20s and 40s. The last digit gives the
                ' position: 0 single, 1 start, 2 middle, 3 end. For example, intHOPT(3) = 21 puts
                ' "≪" in column 9. Codes 14 to 19 and 34 to 39, and any unlisted code, leave the
                ' cell text unchanged.
                For j = 1 To 32
                    Select Case JUGYO(R).JYU.intHOPT(j)
                        Case 0
                            grdJyu.Item(6 + j, R).Value = ""
                        Case 10, 30
                            grdJyu.Item(6 + j, R).Value = "○"
                        Case 20, 40
                            grdJyu.Item(6 + j, R).Value = "確"
                        Case 11, 31
                            grdJyu.Item(6 + j, R).Value = "＜"
                        Case 21, 41
                            grdJyu.Item(6 + j, R).Value = "≪"
                        Case 12, 32
                            grdJyu.Item(6 + j, R).Value = "－"
                        Case 22, 42
                            grdJyu.Item(6 + j, R).Value = "＝"
                        Case 13, 33
                            grdJyu.Item(6 + j, R).Value = "＞"
                        Case 23, 43
                            grdJyu.Item(6 + j, R).Value = "≫"
                        Case 14
                        Case 15
                        Case 16
                        Case 17
                        Case 18
                        Case 19
                        Case 34
                        Case 35
                        Case 36
                        Case 37
                        Case 38
                        Case 39
                    End Select
                Next j
            ElseIf grdJyu.Item(0, R).Value <> Str(R) Then
                grdJyu.Item(0, R).Value = ""
                grdJyu.Item(1, R).Value = ""
                grdJyu.Item(2, R).Value = ""
                grdJyu.Item(3, R).Value = ""
                grdJyu.Item(4, R).Value = ""
                grdJyu.Item(5, R).Value = ""
                grdJyu.Item(6, R).Value = ""
                For j = 1 To 32
                    grdJyu.Item(6 + j, R).Value = ""
                Next j
            Else
            End If
        Next R
        ' Shows the total number of lessons.
        lblK(1).Text = Str(gintJyugyo)
        ' Refreshes the teacher and class labels for the selected lesson. A selection on the
        ' trailing row is skipped.
        If iRowSel <= gintJyugyo Then subJCount(iRowSel)
        Picture1_Paint(Picture1)
        ar = False
        gintDAME = 0


        ' Background pass over every row. Empty text cells (columns 0 to 6, trailing row excluded)
        ' turn pink, because a never-filled Value of Nothing compares equal to "". On row JNO, the
        ' filled text cells and the JCNO slot cell turn cyan; for example, JNO = 4 and JCNO = 9
        ' tints row 4's columns 1 to 6 and column 9. All other cells return to the default colour.
        For Each rw As DataGridViewRow In grdJyu.Rows
            If rw.Index = JNO Then
                For Each dgvcl As DataGridViewCell In rw.Cells
                    If dgvcl.Value = "" AndAlso dgvcl.ColumnIndex < 7 AndAlso dgvcl.RowIndex < grdJyu.RowCount - 1 Then
                        dgvcl.Style.BackColor = Color.LightPink
                    ElseIf (dgvcl.ColumnIndex < 7 OrElse dgvcl.ColumnIndex = JCNO) AndAlso dgvcl.RowIndex < grdJyu.RowCount - 1 Then
                        dgvcl.Style.BackColor = Color.LightCyan
                    Else
                        dgvcl.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                    End If
                Next dgvcl
            Else
                For Each dgvcl As DataGridViewCell In rw.Cells
                    If dgvcl.Value = "" AndAlso dgvcl.ColumnIndex < 7 AndAlso dgvcl.RowIndex < grdJyu.RowCount - 1 Then
                        dgvcl.Style.BackColor = Color.LightPink
                    Else
                        dgvcl.Style.BackColor = grdJyu.DefaultCellStyle.BackColor
                    End If
                Next dgvcl
            End If
        Next rw


        ' Resumes layout, ends any pending cell edit and redraws the grid.
        Me.ResumeLayout()
        grdJyu.EndEdit()
        grdJyu.Refresh()
    End Sub
    Public Sub frmJyugyo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Until load finishes, or while the form is below 2100 by 3000 in 15-per-pixel units (140
        ' by 200 pixels), resizing does nothing.
        If sFin = False Then Exit Sub
        If (15 * Height) < 2100 Then Exit Sub
        If (15 * Width) < 3000 Then Exit Sub
        ' iJYUCount is Int(15 × grid height ÷ height of row 0) − 1.
        iJYUCount = CInt(Int(CDbl(15 * grdJyu.Height) / grdJyu.Rows(0).Height) - 1)

        ' Keeps the teacher picker as wide as the grid it covers.
        Picture3.Width = grdJyu.Width
        If Me.Visible = True Then frmJyugyo_Paint(Me)
    End Sub
    Private Sub frmJyugyo_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stores the window and column sizes so sGetRegJ can restore them on the next load.
        sSaveRegJ()
    End Sub

    Private Sub grdJyu_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        grdJyu_DblClick()
    End Sub

    ''' <summary>
    ''' Makes the selected cell's row current. Rows past the last lesson, such as the trailing row,
    ''' fall back to the last lesson.
    ''' </summary>
    Private Sub grdJyu_DblClick()
        If grdJyu.SelectedCells IsNot Nothing Then
            JNO = grdJyu.SelectedCells(0).RowIndex
        Else
            JNO = gintJyugyo
        End If
        ' GrdFlg is 1 only while DoEvents runs, so handlers fired by the pumped messages can see
        ' that a double-click is in progress.
        GrdFlg = 1
        System.Windows.Forms.Application.DoEvents()
        GrdFlg = 0
        If JNO > gintJyugyo Then
            JNO = gintJyugyo
        End If
    End Sub

    Private Sub grdJyu_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDown
        MouseFlg = 1
        ' Only slot cells (lesson rows, columns above 6) are recorded; header and text columns
        ' leave COLI and ROWI unchanged.
        If e.RowIndex > 0 And e.ColumnIndex > 6 Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If
    End Sub
#End Region

#Region "配置の確定"

    ''' <summary>
    ''' Works out which day and hour tile of Picture1 the mouse is over and builds a status code k
    ''' in layers, setting the tooltip at each layer: the lesson's own slot state, then the class,
    ''' room, subject and teacher availability, then clashes with other lessons. The tooltip set
    ''' last is the one shown.
    ''' </summary>
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Static isRunning As Boolean
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim i As Integer, j As Integer
        Dim R As Integer, C As Integer
        ' pXX and pYY are 0 until Picture1_Paint has drawn a lesson, so this check also prevents
        ' division by zero.
        If X < 0 Or Y < 0 Or pXX = 0 Or pYY = 0 Then Exit Sub
        ' The static isRunning flag blocks re-entry while DoEvents at the end pumps further mouse
        ' moves. Every exit path clears it.
        If isRunning = True Then Exit Sub
        isRunning = True
        With grdJyu
            ' The lesson is the row of the first selected cell.
            If grdJyu.SelectedCells.Count > 0 Then
                C = grdJyu.SelectedCells(0).RowIndex
            Else
                isRunning = False
                Exit Sub
            End If
            R = C
            ' Tiles are 1-based. For example, with pXX = 50, X = 120 gives day Int(2.4) + 1 = 3.
            i = CInt(Int(X / pXX) + 1)
            j = CInt(Int(Y / pYY) + 1)
            If i > gintDay OrElse j > gintHour Then
                isRunning = False
                Exit Sub
            End If
            ' k starts as the lesson's raw code for this tile and keeps it when no case below
            ' matches. The later clash checks act only on k values such as 1 or 9 that reach them
            ' this way.
            Dim k As Integer = JUGYO(R).iOPT.iNM(i, j)
            Select Case JUGYO(R).iOPT.iNM(i, j)
                Case 10 '予約済み
                    k = 2
                    ToolTip1.SetToolTip(Picture1, "授業が配置されています")
                Case 11, 12, 13 '＜
                    k = 58
                    ToolTip1.SetToolTip(Picture1, "授業が配置されています")
                Case 20 '確定授業済
                    k = 6
                    ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
                Case 21, 22, 23 '≪
                    k = 62
                    ToolTip1.SetToolTip(Picture1, "確定授業として配置されています")
                Case 40 '確定選択授業済
                    k = 4
                    ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
                Case 41, 42, 43 '≫
                    k = 60
                    ToolTip1.SetToolTip(Picture1, "確定選択授業として配置されています")
                Case 90, 91 '禁制科目
                    k = 41
                    ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
                Case 99 '禁制先生
                    k = 49
                    ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
            End Select '先生及び科目の禁制時間及び禁制科目の時間
            '        03/31/03 クラスの禁制時間をOptionをチェック
            Select Case Class_Renamed(JUGYO(R).CRLT.intC).iOPT.iNM(i, j)
                Case 0, 90, 99
                    k = 100
                    ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
            End Select
            '    クラス関連の授業に顔を赤くする禁制の授業が含まれていないかを調査
            '    2002.07.08
            If InClass(JUGYO(R).CRLT.intC).DDHH(i, j).intNum(0) > 0 Then
                Dim ii As Integer, iJYU As Integer
                Dim iDDHH As Byte
                For ii = 1 To InClass(JUGYO(R).CRLT.intC).DDHH(i, j).intNum(0)
                    iDDHH = InClass2(JUGYO(R).CRLT.intC).DDHH(i, j).intHOPT(ii)
                    Select Case iDDHH
                        Case 20 To 23
                            If k = 1 Or k = 9 Then
                                k = 30
                                ToolTip1.SetToolTip(Picture1, "クラスに他の確定授業が配置されています")
                            End If
                        Case 30 To 33
                            If k = 1 Or k = 9 Or k = 30 Then
                                k = 27
                                ToolTip1.SetToolTip(Picture1, "クラスに他の選択授業が配置されています")
                            End If
                        Case 40 To 43
                            If k = 1 Or k = 9 Or k = 30 Then
                                k = 31
                                ToolTip1.SetToolTip(Picture1, "クラスに他の確定の選択授業が配置されています")
                            End If
                    End Select
                Next ii
            End If
            '        03/31/03 教室の禁制時間をOptionをチェック
            Select Case Room(JUGYO(R).CRLT.intR).iOPT.iNM(i, j)
                Case 0, 90, 99
                    '08/25/2011
                    If k = 100 Then
                        k = 210
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    Else
                        k = 200
                        ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                    End If
            End Select
            '    ' 03/31/03 科目の禁制時間をOptionをチェック
            Select Case Lesson(JUGYO(R).CRLT.intL).iOPT.iNM(i, j)
                Case 0, 90, 99
                    If k = 100 Then
                        k = 410
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    ElseIf k = 210 Then
                        k = 430
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    ElseIf k = 200 Then
                        k = 420
                        ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                    Else
                        k = 400
                        ToolTip1.SetToolTip(Picture1, "科目の禁制時間です")
                    End If
            End Select
            '03/31/03 先生の禁制時間をOptionをチェック
            Select Case Teach(JUGYO(R).CRLT.intT).iOPT.iNM(i, j)
                Case 0, 90, 99
                    If k = 100 Then
                        k = 810
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    ElseIf k = 210 Or k = 410 Or k = 430 Then
                        k = k + 800
                        ToolTip1.SetToolTip(Picture1, "ここには授業が配置できません")
                    ElseIf k = 200 Then
                        k = 820
                        ToolTip1.SetToolTip(Picture1, "指定された教室が使用できません")
                    ElseIf k = 400 Then
                        k = 840
                        ToolTip1.SetToolTip(Picture1, "先生と科目の禁制時間です")
                    Else
                        k = 800
                        ToolTip1.SetToolTip(Picture1, "先生の禁制時間です")
                    End If
            End Select
            ' The same clash scan as for the class, over the teacher's other lessons at this tile,
            ' giving 26, 27 or 28.
            If InTeach(JUGYO(R).CRLT.intT).DDHH(i, j).intNum(0) > 0 Then
                Dim ii As Integer, iDDHH As Byte
                Dim iJYU As Integer
                For ii = 1 To InTeach(JUGYO(R).CRLT.intT).DDHH(i, j).intNum(0)
                    iDDHH = InTeach2(JUGYO(R).CRLT.intT).DDHH(i, j).intHOPT(ii)
                    Select Case iDDHH
                        Case 20 To 23
                            If k = 1 Or k = 9 Or k = 33 Then
                                k = 26
                                ToolTip1.SetToolTip(Picture1, "先生に他の確定授業が配置されています")
                            End If
                        Case 30 To 33
                            If k = 1 Or k = 9 Or k = 30 Or k = 33 Then
                                k = 27
                                ToolTip1.SetToolTip(Picture1, "先生に他の選択授業が配置されています")
                            End If
                        Case 40 To 43
                            If k = 1 Or k = 9 Or k = 30 Or k = 33 Then
                                k = 28
                                ToolTip1.SetToolTip(Picture1, "先生に他の選択の確定授業が配置されています")
                            End If
                    End Select
                Next ii
            End If
            My.Application.DoEvents()
            isRunning = False
        End With
    End Sub

    ''' <summary>
    ''' Draws one image per day-by-hour tile for the selected lesson. The image index iNUM starts
    ''' from the lesson's own slot code and is then overridden by class, room, subject and teacher
    ''' availability and by clashes with other lessons. Placed tiles are labelled with their unit
    ''' number, and the tile for unit JCNO - 6 gets a blue outline.
    ''' </summary>
    Private Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim i As Integer, j As Integer, k As Integer
        Dim TmpLeft As Single, TmpTop As Single
        Dim TmpWidth As Single, TmpHeight As Single
        Dim R As Integer, C As Integer, iNUM As Integer, iFLG As Integer
        Dim LeftHOSEI As Single, TopHOSEI As Single
        Dim Fgcolor As Single = 2
        ClsP(Picture1)
        With grdJyu
            Dim iRowSel As Integer
            If grdJyu.SelectedCells.Count > 0 Then
                iRowSel = grdJyu.SelectedCells(0).RowIndex
            Else
                Exit Sub
            End If
            ' Only lesson rows are drawn, and only when the day and hour counts are above 0;
            ' otherwise the picture stays cleared.
            If iRowSel > gintJyugyo Or iRowSel <= 0 Then Exit Sub
            R = iRowSel
            If gintDay = 0 Or gintHour = 0 Then Exit Sub
            ' A lesson without units, class, subject or teacher has nothing to show, so the
            ' cleared picture is kept.
            If JUGYO(R).JYU.numMAX = 0 _
                    Or JUGYO(R).CRLT.intC = 0 _
                    Or JUGYO(R).CRLT.intL = 0 _
                    Or JUGYO(R).CRLT.intT = 0 Then
                ClsP(Picture1)
            Else
                ' Draws onto the bitmap in Picture1.Image; the Graphics object is disposed after
                ' the loops.
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
                Picture1.SuspendLayout()

                '7/25/2011
                TmpWidth = CSng(Picture1.ClientRectangle.Width / (gintDay + 1))
                pXX = CSng(Picture1.ClientRectangle.Width / (gintDay) * 0.98)
                TmpHeight = CSng(Picture1.ClientRectangle.Height / (gintHour + 1))
                pYY = CSng(Picture1.ClientRectangle.Height / (gintHour) * 0.98)
                For i = 1 To gintDay
                    TmpLeft = pXX * (i - 1) + pXX * 0.1
                    For j = 1 To gintHour
                        TmpTop = pYY * (j - 1) + pYY * 0.1!
                        k = 0
                        iNUM = JUGYO(R).iOPT.iNM(i, j)
                        ' The raw code becomes an image index: 10 becomes 2, 11 to 13 become 58,
                        ' 20 becomes 6, 21 to 23 become 62, 40 becomes 4, 41 to 43 become 60, 90
                        ' and 91 become 41, and 99 becomes 49. Other codes are used as they are.
                        Select Case JUGYO(R).iOPT.iNM(i, j)
                            Case 10 '予約済み
                                iNUM = 2
                            Case 11, 12, 13 '＜
                                iNUM = 58
                            Case 20 '確定授業済
                                iNUM = 6
                            Case 21, 22, 23 '≪
                                iNUM = 62
                            Case 40 '確定選択授業済
                                iNUM = 4
                            Case 41, 42, 43 '≫
                                iNUM = 60
                            Case 90, 91 '禁制科目
                                iNUM = 41
                            Case 99 '禁制先生
                                iNUM = 49
                        End Select
                        '先生及び科目の禁制時間及び禁制科目の時間
                        If JUGYO(R).iOPT.iNM(i, j) < 90 And iNUM > 0 And JUGYO(R).JYU.numMAX > 0 Then
                            For C = 1 To JUGYO(R).JYU.numMAX
                                If i = JUGYO(R).JYU.intDnum(C) And j = JUGYO(R).JYU.intHnum(C) Then
                                    k = C
                                    Exit For
                                End If
                            Next C
                        End If
                        '    '03/31/03 クラスの禁制時間をOptionをチェック
                        Select Case Class_Renamed(JUGYO(R).CRLT.intC).iOPT.iNM(i, j)
                            Case 0, 90, 99
                                iNUM = 0
                        End Select
                        '    クラス関連の授業に顔を赤くする禁制の授業が含まれていないかを調査
                        '    2002.07.08
                        If InClass(JUGYO(R).CRLT.intC).DDHH(i, j).intNum(0) > 0 Then
                            Dim ii As Integer
                            Dim iDDHH As Byte
                            For ii = 1 To InClass(JUGYO(R).CRLT.intC).DDHH(i, j).intNum(0)
                                iDDHH = InClass2(JUGYO(R).CRLT.intC).DDHH(i, j).intHOPT(ii)
                                Select Case iDDHH
                                    Case 20 To 23
                                        If iNUM = 1 Or iNUM = 9 Then
                                            iNUM = 30
                                        End If
                                    Case 30 To 33
                                        If iNUM = 1 Or iNUM = 9 Or iNUM = 30 Then
                                            iNUM = 27
                                        End If
                                    Case 40 To 43
                                        If iNUM = 1 Or iNUM = 9 Or iNUM = 30 Then
                                            iNUM = 31
                                        End If
                                End Select
                            Next ii
                        End If
                        '    '03/31/03 教室の禁制時間をOptionをチェック
                        Select Case Room(JUGYO(R).CRLT.intR).iOPT.iNM(i, j)
                            Case 0, 90, 99
                                iNUM = 0
                        End Select
                        ' Subject code 0 also sets 0. Codes 90, 91 and 99 turn an index between 1
                        ' and 49 into 33, or into 49 when it is already 33 or 41.
                        Select Case Lesson(JUGYO(R).CRLT.intL).iOPT.iNM(i, j)
                            Case 0
                                iNUM = 0 '05/25/2011
                            Case 90, 91, 99 '05/25/2011
                                '08/28/2011
                                If iNUM < 50 And iNUM > 0 Then
                                    If iNUM = 33 Or iNUM = 41 Then
                                        iNUM = 49
                                    Else
                                        iNUM = 33
                                    End If
                                End If

                        End Select
                        '05/25/2011
                        Select Case Teach(JUGYO(R).CRLT.intT).iOPT.iNM(i, j)
                            Case 0
                                iNUM = 0
                            Case 90, 91, 99 '05/25/2011
                                If iNUM = 33 Or iNUM = 41 Then
                                    iNUM = 49
                                Else
                                    iNUM = 41
                                End If
                        End Select
                        If InTeach(JUGYO(R).CRLT.intT).DDHH(i, j).intNum(0) > 0 Then
                            Dim ii As Integer
                            Dim iDDHH As Byte
                            For ii = 1 To InTeach(JUGYO(R).CRLT.intT).DDHH(i, j).intNum(0)
                                iDDHH = InTeach2(JUGYO(R).CRLT.intT).DDHH(i, j).intHOPT(ii)
                                Select Case iDDHH
                                    Case 20 To 23
                                        If iNUM = 1 Or iNUM = 9 Or iNUM = 33 Then
                                            iNUM = 26
                                        End If
                                    Case 30 To 33
                                        If iNUM = 1 Or iNUM = 9 Or iNUM = 30 Or iNUM = 33 Then
                                            iNUM = 27
                                        End If
                                    Case 40 To 43
                                        If iNUM = 1 Or iNUM = 9 Or iNUM = 30 Or iNUM = 33 Then
                                            iNUM = 28
                                        End If
                                End Select
                            Next ii
                        End If

                        ' ClsO supplies the image for the final index, stretched to the tile size.
                        g.DrawImage(ClsO(iNUM), TmpLeft, TmpTop, TmpWidth, TmpHeight)
                        '08/29/2011
                        If k > 0 Then
                            LeftHOSEI = TmpLeft
                            TopHOSEI = TmpTop
                            Using br As New SolidBrush(Picture1.ForeColor)
                                g.DrawString(CStr(k), Picture1.Font, br, LeftHOSEI, TopHOSEI)
                            End Using

                            ' JCNO - 6 is compared with the unit number, so selecting column 9
                            ' outlines the tile labelled 3, in a 2-pixel blue pen.
                            If JCNO - 6 = k Then
                                Using pn As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 128, 255)), Fgcolor)
                                    g.DrawRectangle(pn, TmpLeft, TmpTop, TmpWidth, TmpHeight)
                                End Using
                            End If
                        End If
                    Next j
                Next i
                g.Dispose()
                Picture1.ResumeLayout(False)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Lays the teacher picker over the grid and hides the grid, then chooses a column count TxX so
    ''' that all gintTeach names fit in TxX × TyY cells without many empty rows.
    ''' </summary>
    Private Sub Picture3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture3.GotFocus
        Dim A As Single
        Dim i As Integer, j As Integer
        Dim TmpLeft As Single, TmpTop As Single
        With grdJyu '2011.01.30
            Picture3.Top = .Top
            Picture3.Left = .Left
            Picture3.Height = .Height
            Picture3.Width = .Width
        End With

        grdJyu.Visible = False

        ' A is 7 × height ÷ width (the factors of 15 cancel), and the rows per layout are TxX × A.
        ' TxX starts at 6 the first time and afterwards keeps its last value.
        A = CSng(15 * (Picture3.Height / (15 * Picture3.Width) * 7))
        If TxX = 0 Then
            TxX = 6
        End If
        ' Widens while the cells are too few, and narrows while more than 2 rows would be spare
        ' and one column fewer would still fit. For example, with width 700, height 300 (A = 3)
        ' and 40 teachers, it goes 6, 5, 4 and stops at 4 columns and 12 rows, since 12 − 10 = 2.
        Do Until 1 = 0
            TyY = CInt(TxX * A)
            ' The font size is recomputed for each trial column count.
            Picture3.Font = CFontSize(Picture3.Font, CSng(Picture3.Width / 7 / TxX * 0.75))
            If TxX * TyY < gintTeach Then
                TxX = TxX + 1
            ElseIf (TyY - Int(gintTeach / TxX) > 2) And ((TxX - 1) * Int((TxX - 1) * A) > gintTeach) Then
                TxX = TxX - 1
            Else
                Exit Do
            End If
        Loop
        ' Cell width is seven characters' worth of the chosen font and cell height is 1.3 times
        ' its size, both scaled by the system font ratio.
        TxSize = Picture3.Font.SizeInPoints * 7 / GSngSysFntHRatio
        TySize = Picture3.Font.SizeInPoints * 1.3! / GSngSysFntHRatio
        ClsP(Picture3)
        '-----２００１・１０・２３　■新規作成■　-----
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture3.Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' Teachers are numbered row by row as i + (j − 1) × TxX. Names are cut to 6 characters and
        ' tinted with the teacher's colour when gintTColorFlg is above 0.
        For j = 1 To TyY
            TmpTop = (j - 1) * TySize
            For i = 1 To TxX
                If i + (j - 1) * TxX > gintTeach Then Exit For
                If gintTColorFlg > 0 Then
                    Picture3.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i + (j - 1) * TxX).lngColor)
                Else
                    Picture3.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                TmpLeft = (i - 1) * TxSize + 6.6!

                PSTRMaker(TmpLeft, TmpTop, Picture3.Font, Picture3.ForeColor, g,
                    Trim(VB.Left(Teach(i + (j - 1) * TxX).strName, 6)))
            Next i
        Next j
    End Sub

    ''' <summary>
    ''' Turns the click back into a teacher number using the layout from Picture3_GotFocus. J is the
    ''' 0-based row. For example, with TxSize = 70, TySize = 13 and TxX = 4, a click at (150, 30)
    ''' gives I = 3, J = 2 and teacher 3 + 8 = 11.
    ''' </summary>
    Private Sub Picture3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture3.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Dim J As Integer, I As Integer, Z As Integer
        I = CInt(Int((X - 6.6!) / TxSize + 1))
        J = CInt(Int((Y + 1) / TySize))
        Z = I + J * TxX
        ' A click outside the names warns and clears iSerch, which disables the next and previous
        ' buttons.
        If Z > 0 And Z <= gintTeach Then
            iSerch = Z
        Else
            MsgBox("先生の名前をクリックして下さい", MsgBoxStyle.Exclamation, "授業のサーチ")
            iSerch = 0
        End If
        ' Hides the picker again and shows the grid.
        Picture3.Visible = False
        grdJyu.Visible = True
        ' Command4(0) reset JNO to 0, so this first forward search starts at lesson 1.
        If (iSerch > 0) Then
            Command4_Click(Command4(1), New System.EventArgs())
            Command4(1).Enabled = True
            Command4(2).Enabled = True
        Else
            Command4(1).Enabled = False
            Command4(2).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Redraws the names with the current TxX, TyY and cell sizes without recomputing the layout,
    ''' all in Picture3's single ForeColor.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As System.Object)
        Dim i As Integer, j As Integer, iLeft As Single, iTop As Single
        ClsP(Picture3)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture3.Image)
        Picture3.Font = CFontSize(Picture3.Font, CSng(Picture3.Width / 7 / TxX * 0.75))
        For j = 1 To TyY
            iTop = (j - 1) * TySize
            For i = 1 To TxX
                If i + (j - 1) * TxX > gintTeach Then Exit For
                iLeft = (i - 1) * TxSize + 6.66!
                PSTRMaker(iLeft, iTop, Picture3.Font, Picture3.ForeColor, g, Trim(VB.Left(Teach(i + (j - 1) * TxX).strName, 6)))
            Next
        Next j
    End Sub

    ''' <summary>
    ''' Sizes are stored as 15 × pixels × font ratio under the JSIZE section. Column 0 is always
    ''' saved as 0, and slot columns use keys COLW07 to COLW38 through Format "00".
    ''' </summary>
    Private Sub sSaveRegJ()
        SaveSetting(gconstRegName, "JSIZE", "MeW", CStr(15.0! * (Me.Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "MeH", CStr(15.0! * (Me.Height * GSngSysFntHRatio)))

        SaveSetting(gconstRegName, "JSIZE", "COLW00", CStr(0))
        SaveSetting(gconstRegName, "JSIZE", "COLW01", CStr(15.0! * (grdJyu.Columns(1).Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "COLW02", CStr(15.0! * (grdJyu.Columns(2).Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "COLW03", CStr(15.0! * (grdJyu.Columns(3).Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "COLW04", CStr(15.0! * (grdJyu.Columns(4).Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "COLW05", CStr(15.0! * (grdJyu.Columns(5).Width * GSngSysFntHRatio)))
        SaveSetting(gconstRegName, "JSIZE", "COLW06", CStr(15.0! * (grdJyu.Columns(6).Width * GSngSysFntHRatio)))
        Dim C As Integer
        For C = 7 To 38
            SaveSetting(gconstRegName, "JSIZE", "COLW" & Format(C, "00"), CStr(15.0! * (grdJyu.Columns(C).Width * GSngSysFntHRatio)))
        Next C
    End Sub

    ''' <summary>
    ''' Reverses sSaveRegJ: 15 ÷ 225 equals 1 ÷ 15, and dividing by the font ratio restores pixels.
    ''' When no value is stored, the width default is 7900 and the height default is the current
    ''' height.
    ''' </summary>
    Private Sub sGetRegJ()

        Me.Width = CInt(15 / 225 * CSng(GetSetting(gconstRegName, "JSIZE", "MeW", CStr(7900))) / GSngSysFntHRatio)
        ' Enforces minimum sizes. For example, with a ratio of 1 a stored width of 7500 gives 500
        ' pixels; 15 × 500 is below 7900, so the width becomes 527. A height below 4000 units
        ' becomes 370.
        If 15 * Me.Width < 7900 Then Me.Width = CShort(527)
        Me.Height = CInt(15 / 225 * CSng(GetSetting(gconstRegName, "JSIZE", "MeH", CStr(15 * Me.Height))) / GSngSysFntHRatio)
        If 15 * Me.Height < 4000 Then Me.Height = CShort(370)
        grdJyu.Columns(1).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW01", CStr(980))) / GSngSysFntHRatio)
        grdJyu.Columns(2).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW02", CStr(1080))) / GSngSysFntHRatio)
        grdJyu.Columns(3).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW03", CStr(1080))) / GSngSysFntHRatio)
        grdJyu.Columns(4).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW04", CStr(900))) / GSngSysFntHRatio)
        grdJyu.Columns(5).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW05", CStr(900))) / GSngSysFntHRatio)
        grdJyu.Columns(6).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW06", CStr(560))) / GSngSysFntHRatio)
        Dim C As Integer
        For C = 7 To 38
            grdJyu.Columns(C).Width = CInt(15 / 225 * CDbl(GetSetting(gconstRegName, "JSIZE", "COLW" & Format(C, "00"), CStr(250))) / GSngSysFntHRatio)
            ' Slot columns are capped at 22 ÷ font ratio pixels, so a wider stored value is cut
            ' back.
            If grdJyu.Columns(C).Width > 22.0! / GSngSysFntHRatio Then grdJyu.Columns(C).Width = CInt(22.0! / GSngSysFntHRatio)
        Next C
    End Sub

#End Region
    Private Sub grdJyu_KeyUp(sender As Object, e As KeyEventArgs) Handles grdJyu.KeyUp
        Dim iC As Integer, iR As Integer
        If grdJyu.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        iC = grdJyu.SelectedCells(0).ColumnIndex
        iR = grdJyu.SelectedCells(0).RowIndex

        ' Enter, F2 and Space act like a double-click on the selected cell.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.F2
                grdJyu_DblClick()
            Case System.Windows.Forms.Keys.Space
                grdJyu_DblClick()
        End Select
    End Sub

    ''' <summary>
    ''' Tracks the current lesson and slot column, then repaints. Only lesson rows count; the hidden
    ''' header row and the trailing row are ignored.
    ''' </summary>
    Private Sub grdJyu_SelectionChanged(sender As Object, e As EventArgs) Handles grdJyu.SelectionChanged
        Static au As Integer
        If grdJyu.SelectedCells.Count > 0 Then

            If grdJyu.SelectedCells(0).RowIndex > 0 AndAlso grdJyu.SelectedCells(0).RowIndex <= gintJyugyo Then
                JNO = grdJyu.SelectedCells(0).RowIndex
                ' Only a filled slot cell (column 7 or above) moves JCNO; clicking an empty slot
                ' or a text column keeps the previous one.
                If grdJyu.SelectedCells(0).Value <> "" Then
                    If JCNO <> grdJyu.SelectedCells(0).ColumnIndex Then
                        If grdJyu.SelectedCells(0).ColumnIndex >= 7 Then
                            JCNO = grdJyu.SelectedCells(0).ColumnIndex
                        End If
                    End If
                End If
                ' The static au holds the previous row, so moving to another row resets JCNO to 7
                ' even after it was just set. For example, on row 3 a click on column 10 sets JCNO
                ' to 10, but a click on column 12 of row 5 leaves JCNO at 7.
                If au <> JNO Then JCNO = 7
                au = JNO
                frmJyugyo_Paint(Me)

            End If
        End If
    End Sub
End Class
