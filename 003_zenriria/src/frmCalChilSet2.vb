' Edits one day of the yearly calendar in a grid. The grid has one column per period and two rows
' per class: the odd row holds the lesson, the even row holds the teacher, and row 0 holds each
' period's slot or band number. The user edits cells through overlay combo boxes, imports lessons
' from a timetable, stamps the day's event name, or clears cells. Every edit goes to the working
' record basFileN.WorkNnTBL(workNenIndex); only FormClosing copies it into basFileN.ActualRecords,
' and moving to another day reloads the working record from that store. Load must call combSET
' before ReDisp, because combSET can append the day's event name to the lesson-name table that
' subGridDISP reads.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic

Friend Class frmCalChilSet2
    Inherits System.Windows.Forms.Form
    '年間データの授業をカレンダー上に表示する
    'フォームの大きさ変更出来ない
    Dim endType As Short
    ''' <summary>
    ''' Set to 1 on load, on day navigation and by "clear all imported"; every other edit handler
    ''' sets it to 0. When it is still 1 at save time, FormClosing wipes the whole day record:
    ''' lessons, teachers, slot numbers, class count and timetable file name.
    ''' </summary>
    Private AllDELflg As Short
    ''' <summary>
    ''' Column and row of the cell Combo0 is editing, and the combo index it opened with.
    ''' Combo0_Leave compares the pick against c0K to skip unchanged picks, and Escape restores c0K.
    ''' </summary>
    Private c0C, c0R, c0K As Short
    ''' <summary>
    ''' Same triple for Combo1, which edits the teacher rows.
    ''' </summary>
    Private c1C, c1R, c1K As Short
    ''' <summary>
    ''' Column of the header cell Combo2 is editing, plus the slot number it opened with. The row is
    ''' always 0.
    ''' </summary>
    Private c2C, c2R, c2K As Short
    ''' <summary>
    ''' 1 once the user has changed something since load or the last day switch. It decides whether
    ''' closing or navigating asks to save and whether Cancel asks for confirmation.
    ''' </summary>
    Private UpdateFlg As Short
    ''' <summary>
    ''' Last answer to the save prompt in FormClosing; ComCal_Click reads it to stay on the current
    ''' day after Cancel.
    ''' </summary>
    Dim res As Short
    ''' <summary>
    ''' False while ReDisp fills the controls and True afterwards. Handlers test it before setting
    ''' UpdateFlg, so text and labels written during setup do not count as user edits.
    ''' </summary>
    Dim SFin As Boolean = False

    ''' <summary>
    ''' Cycles the lesson length stored in ntype: 0 or 10 → 9 → 6 → 5 → 3 → 0. The label shows 5 ×
    ''' ntype minutes, so 9 shows 45 minutes. A value outside the cycle, such as 4, is left
    ''' unchanged by a click, though ReDisp still labels it (20 minutes).
    ''' </summary>
    Private Sub cmd5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd5.Click
        If basFileN.workNenKan(basFileN.workNenIndex).ntype = 0 Or basFileN.workNenKan(basFileN.workNenIndex).ntype = 10 Then
            basFileN.workNenKan(basFileN.workNenIndex).ntype = 9
            Me.Label5.Text = "45分授業"
        ElseIf basFileN.workNenKan(basFileN.workNenIndex).ntype = 9 Then
            basFileN.workNenKan(basFileN.workNenIndex).ntype = 6
            Me.Label5.Text = "30分授業"
        ElseIf basFileN.workNenKan(basFileN.workNenIndex).ntype = 6 Then
            basFileN.workNenKan(basFileN.workNenIndex).ntype = 5
            Me.Label5.Text = "25分授業"
        ElseIf basFileN.workNenKan(basFileN.workNenIndex).ntype = 5 Then
            basFileN.workNenKan(basFileN.workNenIndex).ntype = 3
            Me.Label5.Text = "15分授業"
        ElseIf basFileN.workNenKan(basFileN.workNenIndex).ntype = 3 Then
            basFileN.workNenKan(basFileN.workNenIndex).ntype = 0
            Me.Label5.Text = "通常授業"
        End If
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub

    ''' <summary>
    ''' Hiding the combo after a pick takes focus away from it, so Combo0_Leave fires next and
    ''' commits the choice. The full edit flow is double-click → pick → Leave.
    ''' </summary>
    Private Sub Combo0_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo0.SelectedIndexChanged
        Combo0.Visible = False
    End Sub

    ''' <summary>
    ''' Escape puts back the index the combo opened with, so the Leave handler that follows sees no
    ''' change and writes nothing. Tab and Return take no action here.
    ''' </summary>
    Private Sub Combo0_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo0.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Tab

            Case System.Windows.Forms.Keys.Return

            Case System.Windows.Forms.Keys.Escape
                Combo0.SelectedIndex = c0K
                Grid1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Commits the Combo0 pick into cell (c0C, c0R) and into the lesson table. A grid row maps to a
    ''' class by Int((row + 1) / 2), so rows 5 and 6 both belong to class 3. The combo index is
    ''' stored directly as the lesson number, because combSET puts "closed" at index 0 and lesson i
    ''' at index i.
    ''' </summary>
    Private Sub Combo0_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo0.Leave
        Dim c0BR, c0BC As Short

        Combo0.Visible = False
        ' Remembers the cell the user had selected, so the selection can be put back after the
        ' edited cell has been selected for writing.
        If Grid1.SelectedCells IsNot Nothing Then
            c0BR = Grid1.SelectedCells(0).RowIndex
            c0BC = Grid1.SelectedCells(0).ColumnIndex
        Else
            c0BR = 1
            c0BC = 1
        End If

        ' Picking the same entry the combo opened with changes nothing and leaves the selection
        ' untouched.
        If Combo0.SelectedIndex = c0K Then
            Exit Sub
        End If

        Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)

        Grid1(c0C, c0R).Selected = True
        ' No selection (-1) is treated as index 0, which clears the lesson.
        If Combo0.SelectedIndex < 0 Then Combo0.SelectedIndex = 0
        Grid1(c0C, c0R).Value = basFileN.strLname(Combo0.SelectedIndex)
        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(Int((c0R + 1) / 2)).LessonNumbers(c0C) = Combo0.SelectedIndex
        ' An index beyond the lesson-name count goes through gyojiSET for this one cell, which can
        ' append the event name to strLname.
        If Combo0.SelectedIndex > basFileN.LessonNameCount Then
            gyojiSET(c0C, c0C, c0R, c0R)
        End If
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
        ' Restores the selection saved on entry.
        Grid1(c0BC, c0BR).Selected = True
        Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
        Application.DoEvents()
    End Sub
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Combo1.Visible = False
    End Sub

    Private Sub Combo1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Tab

            Case System.Windows.Forms.Keys.Return

            Case System.Windows.Forms.Keys.Escape
                Combo1.SelectedIndex = c1K
                Grid1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Teacher counterpart of Combo0_Leave: it writes the teacher name into the even row and the
    ''' index into TeacherNumbers. It restores the previous selection both before and after the
    ''' write.
    ''' </summary>
    Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
        Dim c1BR, c1BC As Short

        Combo1.Visible = False
        If Grid1.SelectedCells.Count > 0 Then
            c1BR = Grid1.SelectedCells(0).RowIndex
            c1BC = Grid1.SelectedCells(0).ColumnIndex
        Else
            c1BR = 1
            c1BC = 1
        End If
        ' The selection is restored before the unchanged-pick exit as well, so Escape also returns
        ' the user to the cell they had selected.
        Grid1(c1BC, c1BR).Selected = True

        If Combo1.SelectedIndex = c1K Then
            Exit Sub
        End If

        Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)

        Grid1(c1C, c1R).Selected = True
        If Combo1.SelectedIndex < 0 Then Combo1.SelectedIndex = 0
        Grid1(c1C, c1R).Value = basFileN.strTname(Combo1.SelectedIndex)
        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(Int((c1R + 1) / 2)).TeacherNumbers(c1C) = Combo1.SelectedIndex
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
        Grid1(c1BC, c1BR).Selected = True
        Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
        Application.DoEvents()
    End Sub
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Combo2.Visible = False
    End Sub

    Private Sub Combo2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Tab

            Case System.Windows.Forms.Keys.Return

            Case System.Windows.Forms.Keys.Escape
                Combo2.SelectedIndex = c2K
                Grid1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Commits the Combo2 pick as the period's slot or band number. The combo index equals the
    ''' stored number, and 0 means cleared in standard mode or closed in band mode. The header text
    ''' is taken from the combo item itself.
    ''' </summary>
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        Dim c2BR, c2BC As Short

        Combo2.Visible = False
        If Grid1.SelectedCells.Count > 0 Then
            c2BR = Grid1.SelectedCells(0).RowIndex
            c2BC = Grid1.SelectedCells(0).ColumnIndex
        Else
            c2BR = 1
            c2BC = 1
        End If
        Grid1(c2BC, c2BR).Selected = True

        If Combo2.SelectedIndex = c2K Then
            Exit Sub
        End If

        Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)

        If Combo2.SelectedIndex < 0 Then Combo2.SelectedIndex = 0
        Grid1(c2C, c2R).Value = FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)

        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(c2C) = Combo2.SelectedIndex
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
        Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Three buttons share this handler, told apart by Tag: 0 imports lessons from a timetable, 1
    ''' clears every lesson and teacher, 2 stamps the day's event into event periods.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click
        Dim Index As Short = CShort(eventSender.Tag)
        Dim i, j, flg As Short, c2C, c2R, c1R, c1C, jk(2), MsgFlg(2), c4(16) As Short
        Dim MCL, NCL, MJG, NJG As Short
        Dim lngUNDO As Integer
        Dim lngUNDO1 As Integer
        Dim lnum_Renamed, tnum_Renamed, CLno As Short
        Dim hitFlg As Short

        ' When nothing is selected, or only the corner cell is, the action covers the whole grid.
        If Grid1.SelectedCells.Count = 0 Or (Grid1(0, 0).Selected And Grid1.SelectedCells.Count = 1) Then
            Grid1.SelectAll()
        End If

        Select Case Index
            Case 0 '時間割の取込み
                AllDELflg = 0
                'ＩＤＥ時間割の場合
                hitFlg = 0

                ' c4 collects each period's slot number. In standard mode (strOBIflg empty), an
                ' unassigned period falls back to the day's default from gintobiNum, which holds 8
                ' entries per day. For example, day index 3 and period 2 read entry (3 − 1) × 8 +
                ' 2 = 18. A day index of 0 leaves the period at 0.
                For i = 1 To filedefine.gintHMAX
                    c4(i) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i)
                    If c4(i) = 0 And basFileN.strOBIflg = "" Then
                        If basFileN.workNenKan(basFileN.workNenIndex).intDayindex > 0 Then
                            c4(i) = basFileN.gintobiNum(((basFileN.workNenKan(basFileN.workNenIndex).intDayindex - 1) * 8) + i)
                        Else
                            c4(i) = 0
                        End If
                    End If
                Next
                Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
                For i = 1 To filedefine.gintHMAX
                    ' Each kind of question is asked at most once. jk stores the MsgBox answer,
                    ' where 6 is MsgBoxResult.Yes. Normal periods (type 1) are always accepted.
                    ' Types 2 and 3 share the one event question through jk(2). DefaultButton2
                    ' makes No the default answer.
                    Select Case basFileN.workIJigen(i)
                        Case 0   '休業の時限
                            If MsgFlg(0) = 0 Then
                                jk(0) = MsgBox("休業の時限に授業を取り込みますか？　はいで休業と授業の時限に取り込みます", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認")
                                MsgFlg(0) = 1
                            End If

                        Case 1
                            jk(1) = 6
                        Case Else '行事の時限
                            If MsgFlg(2) = 0 Then
                                jk(2) = MsgBox("行事の時限に授業を取り込みますか？　はいで行事と授業の時限に取り込みます", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認")
                                MsgFlg(2) = 1
                            End If
                    End Select
                Next i
                '選択範囲の行列を決める
                If Grid1.SelectedCells(0).RowIndex <> Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex Or
                    (Grid1.SelectedCells(0).RowIndex = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex And
                    Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex <> basFileN.ClassCountMax * 2) Or
                    Grid1.SelectedCells(0).ColumnIndex <> Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex Or
                    (Grid1.SelectedCells(0).ColumnIndex = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex And
                    Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex <> filedefine.gintHMAX) Or
                     Grid1.SelectedCells(0) Is Grid1(0, 0) Then
                    ' The whole-grid range in the Else branch is used only when the first and last
                    ' selected cells are both the bottom-right cell and not the corner. Otherwise
                    ' the bounds come from the first and last selected cells only: c2C and c2R
                    ' take the smaller column and row, c1C and c1R the larger.
                    If Grid1.SelectedCells(0).ColumnIndex > Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex Then
                        c2C = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex
                        c1C = Grid1.SelectedCells(0).ColumnIndex
                    Else
                        c2C = Grid1.SelectedCells(0).ColumnIndex
                        c1C = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex
                    End If
                    If Grid1.SelectedCells(0).RowIndex > Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex Then
                        c2R = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex
                        c1R = Grid1.SelectedCells(0).RowIndex
                    Else
                        c2R = Grid1.SelectedCells(0).RowIndex
                        c1R = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex
                    End If
                Else
                    c2C = 1
                    c1C = filedefine.gintHMAX
                    c2R = 1
                    c1R = Grid1.RowCount - 1

                End If

                ' The first pass empties every selected cell in an accepted period, with type 9
                ' always accepted: odd rows lose the lesson, even rows the teacher. Cells the
                ' import then finds no match for stay empty.
                For i = 0 To Grid1.SelectedCells.Count - 1
                    j = Grid1.SelectedCells(i).ColumnIndex
                    MCL = Grid1.SelectedCells(i).RowIndex
                    If basFileN.workIJigen(j) = 0 And jk(0) = 6 Or
                       basFileN.workIJigen(j) = 1 And jk(1) = 6 Or
                       basFileN.workIJigen(j) = 2 And jk(2) = 6 Or
                       basFileN.workIJigen(j) = 3 And jk(2) = 6 Or
                       basFileN.workIJigen(j) = 9 Then
                        NCL = j
                        NJG = Int((MCL + 1) / 2)
                        If MCL Mod 2 = 1 Then
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).LessonNumbers(NCL) = 0
                        Else
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).TeacherNumbers(NCL) = 0
                        End If
                    End If
                Next i
                For i = 0 To Grid1.SelectedCells.Count - 1
                    j = Grid1.SelectedCells(i).ColumnIndex
                    ' Timetable-file path: the KOMA entry is picked by the selected cell's row
                    ' index. It is imported only when its intHnum maps through gintobiNum to the
                    ' same slot number c4(j) that this column holds.
                    If filedefine.IDEFLG = 0 Then
                        'ＩＤＥ時間割の場合
                        MJG = Grid1.SelectedCells(i).RowIndex
                        lngUNDO = filedefine.KOMA(MJG).intHnum
                        If c4(j) = basFileN.gintobiNum(lngUNDO) Then
                            flg = 1
                            NCL = j

                            If basFileN.workIJigen(NCL) = 0 And jk(0) = 6 Or
                               basFileN.workIJigen(NCL) = 1 And jk(1) = 6 Or
                               basFileN.workIJigen(NCL) = 2 And jk(2) = 6 Or
                               basFileN.workIJigen(NCL) = 3 And jk(2) = 6 Or
                               basFileN.workIJigen(NCL) = 9 Then
                                If flg = 1 Then
                                    ' The KOMA class maps through strCNUM to the grid class NJG.
                                    ' lngUNDO1 is that class's lesson row, used below to test
                                    ' whether the class lies inside the selected range.
                                    NJG = basFileN.strCNUM(filedefine.KOMA(MJG).intCnum)
                                    tnum_Renamed = basFileN.strTNUM(filedefine.KOMA(MJG).intTnum)
                                    lnum_Renamed = basFileN.strLNUM(filedefine.KOMA(MJG).intLnum)
                                    lngUNDO1 = NJG * 2 - 1
                                    ' The range is widened to whole class pairs. The lower bound
                                    ' Int((c2R − 1) / 2) × 2 + 1 is the lesson row of the top
                                    ' class, and the upper bound Int((c1R − 1) / 2) × 2 + 2 is the
                                    ' teacher row of the bottom class. For example, c2R = 4 and
                                    ' c1R = 5 give rows 3..6, so classes 2 and 3. Both comparison
                                    ' orders are accepted.
                                    If (lngUNDO1 <= Int((c2R - 1) / 2) * 2 + 1 And lngUNDO1 >= Int((c1R - 1) / 2) * 2 + 2) Or
                                    (lngUNDO1 >= Int((c2R - 1) / 2) * 2 + 1 And lngUNDO1 <= Int((c1R - 1) / 2) * 2 + 2) Then
                                        ' KOMA types 2 and 3 take their lesson and teacher from
                                        ' strSLNUM and strSTNUM at Int(intNum / 100), so intNum
                                        ' 1203 reads entry 12. Other types use the KOMA's own
                                        ' mapped lesson and teacher numbers.
                                        If filedefine.KOMA(MJG).intType = 2 Or filedefine.KOMA(MJG).intType = 3 Then
                                            '半期・学期行事
                                            lngUNDO = Int(filedefine.KOMA(MJG).intNum / 100)
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).ClassNumber = NJG
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).LessonNumbers(NCL) = basFileN.strSLNUM(lngUNDO)
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).TeacherNumbers(NCL) = basFileN.strSTNUM(lngUNDO)
                                            hitFlg = 1
                                        Else
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).ClassNumber = NJG
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).LessonNumbers(NCL) = lnum_Renamed
                                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).TeacherNumbers(NCL) = tnum_Renamed
                                            hitFlg = 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        '標準時間割の場合
                        CLno = Int((Grid1.SelectedCells(i).RowIndex - 1) / 2) + 1
                        '行事のクラス番号を求める
                        c2R = Int((basFileN.gintNumobi(c4(j)) - 1) / 8) + 1
                        '標準時間割の中で何曜日かを求める
                        c2C = ((basFileN.gintNumobi(c4(j)) - 1) Mod 8) + 1
                        '標準時間割の中で時限を求める
                        flg = 1
                        ' Standard-timetable path. The slot number n = gintNumobi(c4(j)) becomes a
                        ' day row Int((n − 1) / 8) + 1 and a period ((n − 1) Mod 8) + 1, so n = 11
                        ' gives day 2, period 3. c2R and c2C are reused for these because the
                        ' range check exists only in the other path. NJG is kept from the previous
                        ' cell while it still names the same class; otherwise the search restarts
                        ' at 1.
                        If NJG < filedefine.gintCMAX AndAlso NJG > 0 AndAlso Trim(basFileN.strCname(CLno)) = Trim(定義.Class_Renamed(NJG).strName) Then
                            '一致したクラスが有った場合
                        Else
                            NJG = 1
                            '同じクラス名が在るか調べる
                        End If
                        ' The linear search by trimmed class name stops at gintCMAX, so the
                        ' comparison that follows decides whether a class was actually found.
                        Do While Trim(basFileN.strCname(CLno)) <> Trim(定義.Class_Renamed(NJG).strName) And NJG < filedefine.gintCMAX
                            '同じクラス名が在るか調べる
                            NJG = NJG + 1
                        Loop
                        If Trim(basFileN.strCname(CLno)) = Trim(定義.Class_Renamed(NJG).strName) Then
                            '同じクラス名が在った場合
                            NCL = j
                            If basFileN.workIJigen(NCL) = 0 And jk(0) = 6 Or
                                basFileN.workIJigen(NCL) = 1 And jk(1) = 6 Or
                                basFileN.workIJigen(NCL) = 2 And jk(2) = 6 Or
                                basFileN.workIJigen(NCL) = 3 And jk(2) = 6 Or
                                basFileN.workIJigen(NCL) = 9 Then
                                If flg = 1 Then
                                    ' Reads the lesson-table entry of class NJG at (day, period).
                                    ' When intHOPT(1) is above 29, lesson and teacher come from
                                    ' strSLNUM and strSTNUM. Otherwise the lecture's
                                    ' CellFlags.Left and .Top are mapped through strLNUM and
                                    ' strTNUM. The result is written to the grid's own class CLno,
                                    ' not to NJG.
                                    lngUNDO = 定義.InClass(NJG).Slots(c2R, c2C).intNum(1)
                                    If 定義.InClass2(NJG).Slots(c2R, c2C).intHOPT(1) > 29 Then
                                        '半期・学期行事
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).ClassNumber = CLno
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).LessonNumbers(NCL) = basFileN.strSLNUM(lngUNDO)
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).TeacherNumbers(NCL) = basFileN.strSTNUM(lngUNDO)
                                        hitFlg = 1
                                    Else
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).ClassNumber = CLno
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).LessonNumbers(NCL) = basFileN.strLNUM(定義.LectureTable(lngUNDO).CellFlags.Left)
                                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CLno).TeacherNumbers(NCL) = basFileN.strTNUM(定義.LectureTable(lngUNDO).CellFlags.Top)
                                        hitFlg = 1
                                    End If

                                End If
                            End If

                        End If
                    End If
                Next i
                ' The grid is redrawn from the table; hitFlg still 0 means no cell received an
                ' imported lesson.
                subGridDISP()
                If hitFlg = 0 Then
                    MsgBox("指定の時間割には、取り込む対象の授業がありませんでした", MsgBoxStyle.OkOnly, "対象授業無し")
                End If
                If SFin Then UpdateFlg = 1
                AllDELflg = 0
                Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
            ' Clears rows 1 through ClassCountMax × 2 in every period. With 10 classes, c1R = 20
            ' and Int(19 / 2) × 2 + 2 = 20. Setting AllDELflg to 1 means saving without a further
            ' edit wipes the day completely.
            Case 1   '取込み全削除
                Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
                AllDELflg = 1
                c2C = 1
                c1C = filedefine.gintHMAX
                c2R = 1
                c1R = Grid1.RowCount - 1
                For j = c2C To c1C
                    For i = Int((c2R - 1) / 2) * 2 + 1 To Int((c1R - 1) / 2) * 2 + 2
                        NCL = j
                        NJG = Int((i + 1) / 2)
                        If i Mod 2 = 1 Then
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).LessonNumbers(NCL) = 0
                        Else
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).TeacherNumbers(NCL) = 0
                        End If
                    Next i
                Next j

                subGridDISP()
                If SFin Then UpdateFlg = 1
                Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
            ' Uses the same range rules as the import. In event periods only (type 2 or 3), it
            ' first empties the lesson and teacher rows of the covered classes; gyojiSET then
            ' fills each now-empty lesson row with the event name. Teacher rows stay empty, and
            ' other periods are not touched.
            Case 2  '行事の設定

                Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
                If Grid1.SelectedCells(0).RowIndex <> Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex OrElse
                (Grid1.SelectedCells(0).RowIndex = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex AndAlso
                Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex <> basFileN.ClassCountMax * 2) OrElse
                Grid1.SelectedCells(0).ColumnIndex <> Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex OrElse
                (Grid1.SelectedCells(0).ColumnIndex = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex AndAlso
                Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex <> filedefine.gintHMAX) OrElse
                Grid1.SelectedCells(0) Is Grid1(0, 0) Then
                    If Grid1.SelectedCells(0).ColumnIndex > Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex Then
                        c2C = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex
                        c1C = Grid1.SelectedCells(0).ColumnIndex
                    Else
                        c2C = Grid1.SelectedCells(0).ColumnIndex
                        c1C = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).ColumnIndex
                    End If
                    If Grid1.SelectedCells(0).RowIndex > Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex Then
                        c2R = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex
                        c1R = Grid1.SelectedCells(0).RowIndex
                    Else
                        c2R = Grid1.SelectedCells(0).RowIndex
                        c1R = Grid1.SelectedCells(Grid1.SelectedCells.Count - 1).RowIndex
                    End If
                Else
                    c2C = 1
                    c1C = filedefine.gintHMAX
                    c2R = 1
                    c1R = Grid1.RowCount - 1

                End If
                For j = c2C To c1C
                    If basFileN.workIJigen(j) = 2 Or basFileN.workIJigen(j) = 3 Then
                        ' The row loop runs over whole class pairs; a selection of rows 4..5
                        ' covers rows 3..6.
                        For i = Int((c2R - 1) / 2) * 2 + 1 To Int((c1R - 1) / 2) * 2 + 2
                            NCL = j
                            NJG = Int((i + 1) / 2)
                            If i Mod 2 = 1 Then
                                basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).LessonNumbers(NCL) = 0
                            Else
                                basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(NJG).TeacherNumbers(NCL) = 0
                            End If
                        Next i

                    End If
                Next j
                ' gyojiSET sees the cells cleared above as 0, so every lesson row in the range
                ' receives the event.
                gyojiSET(c2C, c1C, c2R, c1R)
                subGridDISP()
                If SFin Then UpdateFlg = 1
                Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
        End Select
    End Sub
    ''' <summary>
    ''' Shifts band numbers up (Tag 0) or down (Tag 1); the buttons are visible only in band mode.
    ''' Each assigned period moves by one and wraps around: with obiMAX 5, up turns 5 into 1 and
    ''' down turns 1 into 5. Unassigned periods (0) stay unassigned.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click
        Dim Index As Short = CShort(eventSender.Tag)
        Dim i As Short
        Select Case Index
            Case 0
                For i = 1 To filedefine.gintHMAX
                    If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) <> 0 Then
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) + 1
                        If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) > basFileN.obiMAX Then basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) = 1
                        ' Slot 0 ends as the number of the last assigned period, the same value
                        ' FormClosing stores on save.
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(0) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i)
                        Grid1(i, 0).Value = "　帯 " & Trim(Val(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i))) & " 番"
                    End If
                Next i
            Case 1
                For i = 1 To filedefine.gintHMAX
                    If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) <> 0 Then
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) - 1
                        If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) < 1 Then basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) = basFileN.obiMAX
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(0) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i)
                        Grid1(i, 0).Value = "　帯 " & Trim(Val(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i))) & " 番"
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Tag 0 is OK, 1 is Cancel, 2 opens help. endType tells FormClosing what to do: 1 saves
    ''' without asking, 2 discards.
    ''' </summary>
    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
        Dim Index As Short = CShort(eventSender.Tag)

        Select Case Index
            Case 0
                endType = 1
                Close()
            Case 1
                ' Cancel asks for confirmation only when something has changed; answering No keeps
                ' the form open.
                If UpdateFlg = 1 Then
                    If MsgBox("行事や時間割の入力や変更を取りやめますか？", MsgBoxStyle.YesNo, "確認") = MsgBoxResult.Yes Then
                        endType = 2
                        Close()
                    End If
                Else
                    endType = 2
                    Close()
                End If
            Case 2
                Call fileout.subHELPOpen(Me, "html/20075mpc.htm")
        End Select
    End Sub
    ''' <summary>
    ''' Each time the form opens, it starts with no change recorded and with the wipe flag set until
    ''' the first edit.
    ''' </summary>
    Private Sub frmCalChilSet2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim FH As Short

        UpdateFlg = 0
        AllDELflg = 1
        endType = 0
        Me.Text = basFileN.workDaysetcap & "の授業を記録"


        ' Sizes are divided by GSngSysFntHRatio so the form scales with the system font. The width
        ' grows with the period count: FH = 1330 × gintHMAX, so up to 5 periods (6650 < 6855) get
        ' the fixed 457. With 8 periods, 10640 / 15 gives about 709.
        Me.Height = 2 / 3 * 680 / 定義.GSngSysFntHRatio
        FH = 1330 * filedefine.gintHMAX
        If FH < 6855 Then
            Me.Width = 457 / 定義.GSngSysFntHRatio
        Else
            Me.Width = (1 / 15 * FH) / 定義.GSngSysFntHRatio
        End If
        '曜時時間通りの数字。を作成
        picDaySet.Width = 12 + 20 * filedefine.gintHMAX / 定義.GSngSysFntHRatio
        ' The period strip gets 20 units of width per period plus 12, and a fixed height, both
        ' scaled by the same font ratio.
        picDaySet.Height = 23 / 定義.GSngSysFntHRatio
        Call Me.CenterToParent()
        ' combSET runs first because it may add the event name to strLname and raise
        ' LessonNameCount before the grid is filled.
        Call combSET()
        Call ReDisp()
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Refreshes every control from the current day's working record and calendar entry. SFin stays
    ''' False until the end, so the text writes here do not mark the day as changed.
    ''' </summary>
    Private Sub ReDisp()
        SFin = False
        Grid1.ClearSelection()
        Me.Text = basFileN.workDaysetcap & "の授業を記録"

        ' The band shift buttons appear only in band mode, when strOBIflg is non-empty.
        If basFileN.strOBIflg = "" Then
            _Command2_0.Visible = False
            _Command2_1.Visible = False
        Else
            _Command2_0.Visible = True
            _Command2_1.Visible = True
        End If
        ' Shows the timetable file the day was imported from next to the file currently loaded.
        _Label4_0.Text = basFileN.WorkNnTBL(basFileN.workNenIndex).JikanFile
        _Label4_1.Text = basFileN.gstrJikanFile
        Call subCalSDISP()
        Call subGridDISP()
        ' The set-event button is shown only when the day's intJigen(0) is 2 or 3, the same values
        ' combSET checks before adding the event entry.
        If basFileN.workNenKan(basFileN.workNenIndex).intJigen(0) = 2 Or basFileN.workNenKan(basFileN.workNenIndex).intJigen(0) = 3 Then
            _Command1_2.Visible = True
        Else
            _Command1_2.Visible = False
        End If

        txtGyoji.Text = Trim(basFileN.workNenKan(basFileN.workNenIndex).strMemo)
        txtGyoji1.Text = Trim(basFileN.workNenKan(basFileN.workNenIndex).strGyoji)

        ' 0 and 10 display as normal lessons; 1..9 display as 5 × ntype minutes, so 6 shows 30
        ' minutes.
        Select Case basFileN.workNenKan(basFileN.workNenIndex).ntype
            Case 0, 10
                Me.Label5.Text = "通常授業"
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                Me.Label5.Text = Trim(5 * basFileN.workNenKan(basFileN.workNenIndex).ntype) & "分授業"

        End Select

        SFin = True

    End Sub
    ''' <summary>
    ''' Runs on a real close and also when ComCal_Click calls it directly with endType 0. With
    ''' endType 0 and a pending change, it asks Yes/No/Cancel. Cancel sets eventArgs.Cancel and
    ''' leaves the answer in res for ComCal_Click.
    ''' </summary>
    Private Sub frmCalChilSet2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If endType = 0 And UpdateFlg = 1 Then
            res = MsgBox("設定内容を保存しますか？", MsgBoxStyle.YesNoCancel, "確認")
            Select Case res
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        ' endType 0 at this point means nothing changed; 2 means discard. Neither one saves.
        If endType = 2 Or endType = 0 Then
            Exit Sub
        End If
        Call basCommon.SetMousePtr(basCommon.gintMOUSE_HOURGLASS)
        If UpdateFlg = 1 Then
            filedefine.gintUpdateFlg = 1

            basFileN.WorkNnTBL(basFileN.workNenIndex).JikanFile = basFileN.gstrJikanFile

            Dim j, i As Short
            ' Wipe path: 8 periods per class and slot entries 0..8 are zeroed. CLMAX 0 makes
            ' subGridDISP renumber the classes by default the next time the day is shown.
            If AllDELflg = 1 Then
                For j = 1 To basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX
                    For i = 1 To 8
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).ClassNumber = 0
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).TeacherNumbers(i) = 0
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).LessonNumbers(i) = 0
                    Next i
                Next j
                For i = 0 To 8
                    basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) = 0
                Next i
                basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX = 0
                basFileN.WorkNnTBL(basFileN.workNenIndex).JikanFile = ""
            Else
                ' Stores the last assigned period's slot number in slot 0. ComCal_Click reads it
                ' on later days to continue band numbering.
                For i = 8 To 1 Step -1
                    If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i) > 0 Then
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(0) = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(i)
                        Exit For
                    End If
                Next i
            End If
            ' The save is a copy: the working record is cloned into ActualRecords, so later edits
            ' to the working copy stay unsaved until the next save.
            basFileN.ActualRecords(basFileN.workNenIndex) = basFileN.WorkNnTBL(basFileN.workNenIndex).Clone(basFileN.WorkNnTBL(basFileN.workNenIndex))
            basFileN.workNenKan(basFileN.workNenIndex).strMemo = Trim(txtGyoji.Text)
        End If
        Call basCommon.SetMousePtr(basCommon.gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid from the working record: header row 0, class names in column 0, then
    ''' lesson names on odd rows and teacher names on even rows. A lesson or teacher number of 0
    ''' shows as blank.
    ''' </summary>
    Private Sub subGridDISP()
        Dim i, j, k As Short
        Grid1.RowTemplate.Height = 15 / 定義.GSngSysFntHRatio
        Grid1.ColumnCount = filedefine.gintHMAX + 1

        For j = 0 To filedefine.gintHMAX
            Grid1.Columns(j).Width = 70 / 定義.GSngSysFntHRatio
        Next j

        ' k stays 0 when the record has no classes yet, and every class then gets default
        ' numbering. k = 1 means classes up to the saved CLMAX keep their stored ClassNumber for
        ' the name, and later classes get default numbering.
        k = 0
        If basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX = 0 Then
            ' An empty record has CLMAX raised to the full class count before the fill loop, so
            ' the loop covers every class.
            Grid1.RowCount = basFileN.ClassCountMax * 2 + 1
            basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX = basFileN.ClassCountMax
        ElseIf basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX < basFileN.ClassCountMax Then
            Grid1.RowCount = basFileN.ClassCountMax * 2 + 1
            k = 1
        Else
            Grid1.RowCount = basFileN.ClassCountMax * 2 + 1
            k = 1
        End If
        Grid1.Rows(0).Frozen = True
        Grid1.Columns(0).Frozen = True

        Grid1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet

        For j = 1 To filedefine.gintHMAX
            Grid1.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet

            ' Standard mode heads an assigned period with the first character of its weekday plus
            ' its period label, and an unassigned period with the column's own period label. Band
            ' mode shows the band number or nothing.
            If basFileN.strOBIflg = "" Then
                '標準時間割モードの場合
                If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j) > 0 Then
                    Grid1(j, 0).Value = VB.Left(fileout.FunstrYobi(basFileN.gintNumobi(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j))), 1) & fileout.FunstrJigen(basFileN.gintNumobi(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j)))
                Else
                    Grid1(j, 0).Value = " " & fileout.FunstrJigen((j))
                End If
            Else
                If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j) > 0 Then
                    Grid1(j, 0).Value = "　帯 " & Trim(Val(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j))) & " 番"
                Else
                    Grid1(j, 0).Value = ""
                End If
            End If
        Next j

        For i = 1 To basFileN.ClassCountMax
            If k = 1 Then
                If basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX < i Then
                    Grid1(0, i * 2 - 1).Value = basFileN.strCname(i)
                    basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(i).ClassNumber = i
                Else
                    Grid1(0, i * 2 - 1).Value = basFileN.strCname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(i).ClassNumber)
                End If
            Else
                Grid1(0, i * 2 - 1).Value = basFileN.strCname(i)
                basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(i).ClassNumber = i
            End If
        Next i
        '１クラス
        For j = 1 To basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX
            'それぞれの列
            For k = 1 To filedefine.gintHMAX
                'それぞれの時限
                If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).LessonNumbers(k) > 0 Then
                    Grid1(k, j * 2 - 1).Value = basFileN.strLname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).LessonNumbers(k))
                Else
                    Grid1(k, j * 2 - 1).Value = ""
                End If
            Next k
            For k = 1 To filedefine.gintHMAX
                'それぞれの時限
                If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).TeacherNumbers(k) > 0 Then
                    Grid1(k, j * 2).Value = basFileN.strTname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(j).TeacherNumbers(k))
                Else
                    Grid1(k, j * 2).Value = ""
                End If
            Next k
        Next j
        ' CLMAX always ends equal to ClassCountMax, whatever it held before.
        basFileN.WorkNnTBL(basFileN.workNenIndex).CLMAX = basFileN.ClassCountMax
    End Sub

    ''' <summary>
    ''' Moves to the previous (Tag 0) or next (Tag 1) day. The save prompt runs first, and a Cancel
    ''' answer keeps the current day.
    ''' </summary>
    Private Sub ComCal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCal_0.Click, _ComCal_1.Click
        Dim i As Short
        Dim Index As Short = CInt(eventSender.Tag)
        Me.endType = 0
        ' endType 0 makes FormClosing ask about unsaved changes instead of saving or discarding
        ' silently.
        Call frmCalChilSet2_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.None, False))

        If res = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Me.SuspendLayout()
        Select Case Index
            Case 0
                If basFileN.workNenIndex > 1 Then basFileN.workNenIndex = basFileN.workNenIndex - 1
            Case 1
                ' Day 366 is reachable only when workNenKan(366) holds a date, meaning intNiti is
                ' non-zero; the previous day stops at 1.
                If basFileN.workNenIndex < 365 Then
                    basFileN.workNenIndex = basFileN.workNenIndex + 1
                ElseIf basFileN.workNenIndex = 365 Then
                    If basFileN.workNenKan(366).intNiti <> 0 Then
                        basFileN.workNenIndex = basFileN.workNenIndex + 1
                    End If
                End If
        End Select
        Dim YBI As String
        ' WeekdayIndex 0 is Monday through 6 for Sunday; any other value gives blank padding.
        Select Case basFileN.workNenKan(basFileN.workNenIndex).WeekdayIndex
            Case 0
                YBI = "（月）"
            Case 1
                YBI = "（火）"
            Case 2
                YBI = "（水）"
            Case 3
                YBI = "（木）"
            Case 4
                YBI = "（金）"
            Case 5
                YBI = "（土）"
            Case 6
                YBI = "（日）"
            Case Else
                YBI = "   "
        End Select

        ' The new day's working record is reloaded from its saved record, so it starts free of
        ' unsaved edits.
        basFileN.WorkNnTBL(basFileN.workNenIndex) = basFileN.ActualRecords(basFileN.workNenIndex).Clone(basFileN.ActualRecords(basFileN.workNenIndex))
        Dim MaxI As Short
        Dim j As Short
        ' In band mode, a day without a saved band continues the numbering from the nearest
        ' earlier day that has one.
        If basFileN.strOBIflg <> "" And basFileN.ActualRecords(basFileN.workNenIndex).ClassSlotNumbers(0) = 0 Then
            '初期表示で帯指定が無く、この日の最後付近にさかのぼり、帯指定が有る場合、
            '帯を割り付ける
            MaxI = 0
            ' Scans back from the current day. Setting j to 0 ends the loop after Next, and MaxI
            ' stays 0 when no day has a band, so numbering then starts at 1.
            For j = basFileN.workNenIndex To 1 Step -1
                MaxI = basFileN.ActualRecords(j).ClassSlotNumbers(0)
                If MaxI > 0 Then
                    j = 0
                End If
            Next j

            ' Each period the day's timetable uses gets the next band number, wrapping after
            ' obiMAX. With last band 4, obiMAX 5 and three used periods, they get 5, 1 and 2, and
            ' slot 0 becomes 2.
            For j = 1 To filedefine.gintHMAX
                If basFileN.workNenKan(basFileN.workNenIndex).intDayindex > 0 Then
                    If basFileN.gintobiNum((basFileN.workNenKan(basFileN.workNenIndex).intDayindex - 1) * 8 + j) > 0 Then
                        MaxI = MaxI + 1
                        If MaxI > basFileN.obiMAX Then MaxI = 1
                        basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j) = MaxI
                    End If
                Else
                    basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(j) = 0
                End If
            Next j
            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(0) = MaxI
        End If

        ' Copies the new day's period types 0..8 into workIJigen, which every period check on this
        ' form reads.
        ReDim basFileN.workIJigen(8)

        For i = 0 To 8
            basFileN.workIJigen(i) = basFileN.workNenKan(basFileN.workNenIndex).intJigen(i)
        Next i

        ' Caption = year-month label, then the day from Format "\/#0 ", then the weekday. Day 5
        ' formats as "/5 ".
        basFileN.workDaysetcap = basFileN.gstrNENGETU(basFileN.workNenKan(basFileN.workNenIndex).intNenGetu) & VB.Format(basFileN.workNenKan(basFileN.workNenIndex).intNiti, "\/#0 ") & YBI

        UpdateFlg = 0
        AllDELflg = 1
        endType = 0
        Call ReDisp()
        Me.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Fills the three combos so that each index equals the number stored in the tables: 0 is
    ''' "closed" or "clear", and i is lesson i, teacher i or slot i. The combos stay disabled while
    ''' they are being filled.
    ''' </summary>
    Private Sub combSET()
        'コンボボックスを初期化
        Combo0.Enabled = False
        Combo1.Enabled = False
        Combo2.Enabled = False
        Combo0.Visible = False
        Combo1.Visible = False
        Combo2.Visible = False

        'Combo0の作成
        Combo0.Items.Clear()
        Combo0.Items.Insert(0, "休業")
        Dim intI, k As Short
        For intI = 1 To basFileN.LessonNameCount
            Combo0.Items.Insert(intI, basFileN.strLname(intI))
        Next
        Dim lngFLAG As Boolean
        ' An event entry is added when the day's intJigen(0) is 2. It is also added when the value
        ' is 3 and the event name is not already among the lesson names.
        If basFileN.workNenKan(basFileN.workNenIndex).intJigen(0) = 2 Then
            lngFLAG = True
        ElseIf basFileN.workNenKan(basFileN.workNenIndex).intJigen(0) = 3 Then
            If Array.FindIndex(basFileN.strLname, Function(StrL As String) StrL = Trim(basFileN.workNenKan(basFileN.workNenIndex).strGyoji)) < 0 Then
                lngFLAG = True
            Else
                lngFLAG = False
            End If
        Else
            lngFLAG = False
        End If
        If lngFLAG = True Then
            Combo0.Items.Insert(intI, Trim(basFileN.workNenKan(basFileN.workNenIndex).strGyoji))
            ' The event is appended to strLname and LessonNameCount is raised, so its lesson
            ' number matches its combo index.
            ReDim Preserve basFileN.strLname(basFileN.LessonNameCount + 2)
            basFileN.strLname(basFileN.LessonNameCount + 1) = Trim(basFileN.workNenKan(basFileN.workNenIndex).strGyoji)
            basFileN.LessonNameCount = basFileN.LessonNameCount + 1
        End If


        'Combo1の作成
        Combo1.Items.Clear()
        Combo1.Items.Insert(0, "休業")
        For intI = 1 To basFileN.TeacherCount
            Combo1.Items.Insert(intI, basFileN.strTname(intI))
        Next

        Combo2.Items.Clear()
        ' Standard mode lists weekday-plus-period labels built from gintNumobi. Band mode lists
        ' band numbers 1..obiMAX.
        If basFileN.strOBIflg = "" Then
            Combo2.Items.Insert(0, "指定解除")
            For intI = 1 To basFileN.obiMAX
                k = basFileN.gintNumobi(intI)
                Combo2.Items.Insert(intI, fileout.FunstrYobi(k) & fileout.FunstrJigen(k))
            Next intI
        Else
            Combo2.Items.Insert(0, "休業")
            For intI = 1 To basFileN.obiMAX
                Combo2.Items.Insert(intI, "　帯 " & Trim(Val(intI)) & " 番")
            Next intI
        End If

        Combo0.Enabled = True
        Combo1.Enabled = True
        Combo2.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the day's event into columns c1..c2 for the classes covered by rows r1..r2. Only
    ''' event periods (type 2 or 3) and only lesson rows are touched. A lesson row that is already
    ''' filled keeps its lesson and is only redrawn.
    ''' </summary>
    Private Sub gyojiSET(ByVal c1 As Short, ByVal c2 As Short, ByVal r1 As Short, ByVal r2 As Short)
        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim strGyojiBuf As String
        strGyojiBuf = Trim(basFileN.workNenKan(basFileN.workNenIndex).strGyoji)
        ' A blank event name falls back to the fixed event label, so a lesson number is always
        ' found or created.
        If strGyojiBuf = "" Then strGyojiBuf = "行事"
        Dim temp As Short


        For i = 1 To basFileN.LessonNameCount
            If basFileN.strLname(i) = strGyojiBuf Then
                temp = i
                Exit For
            End If
        Next i

        ' If the name is not yet a lesson, it is appended as lesson LessonNameCount + 1 and
        ' strLname is grown to hold it.
        If temp = 0 Then
            temp = basFileN.LessonNameCount + 1
            basFileN.LessonNameCount = basFileN.LessonNameCount + 1
            ReDim Preserve basFileN.strLname(temp)
            basFileN.strLname(temp) = strGyojiBuf
        End If

        For j = c1 To c2
            If basFileN.workIJigen(j) = 2 Or basFileN.workIJigen(j) = 3 Then
                For i = Int((r1 - 1) / 2) * 2 + 1 To Int((r2 - 1) / 2) * 2 + 2
                    k = Int((i + 1) / 2)
                    If i Mod 2 = 1 Then
                        If basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(k).LessonNumbers(j) = 0 Then
                            Grid1(j, i).Value = strGyojiBuf
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(k).LessonNumbers(j) = temp
                            basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(k).ClassNumber = k
                            If SFin Then UpdateFlg = 1
                            AllDELflg = 0
                        Else
                            Grid1(j, i).Value = basFileN.strLname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(k).LessonNumbers(j))
                        End If
                    End If
                Next i
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Redraws the period strip: one coloured box per period from QBColor 12 (closed), 11 (normal)
    ''' or 14 (others), with its number above it. Period i's box spans x = i × 21 − 15 to i × 21
    ''' (6..21 for period 1) and y = 10..18.
    ''' </summary>
    Private Sub subCalSDISP()
        Dim i As Short
        Dim oldImage As Image = picDaySet.Image
        ' The new bitmap is assigned before the old one is disposed, so the PictureBox never holds
        ' a disposed image.
        picDaySet.Image = New Bitmap(picDaySet.Width, picDaySet.Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(picDaySet.Image)
        For i = 1 To filedefine.gintHMAX
            Select Case basFileN.workIJigen(i)
                Case 0 '休業
                    Call FandS.PRFLMaker(g, i * 21 - 15, 10, i * 21, 18, QBColor(12))
                Case 1
                    Call FandS.PRFLMaker(g, i * 21 - 15, 10, i * 21, 18, QBColor(11))
                Case Else '行事
                    Call FandS.PRFLMaker(g, i * 21 - 15, 10, i * 21, 18, QBColor(14))
            End Select
            Call FandS.PSTRMaker(i * 21 - 15, 1, i.ToString, picDaySet.Font, picDaySet.ForeColor, g)
        Next i
        End Using

        picDaySet.Refresh()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Double-clicking the corner selects every cell except the header row and column, unless all
    ''' cells are already selected. Double-clicking a data cell opens the matching combo over that
    ''' cell.
    ''' </summary>
    Private Sub Grid1_CellMouseDoubleClick(sender As Object, eventArgs As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseDoubleClick
        Static ad As Short
        Dim CellRect As Rectangle
        Dim J, H, I, c4 As Short
        'Grid1上のカレントセル
        Dim lngUNDO As String
        '押されてたフラグ、コンボボックスの初期位置と初期選択値

        H = eventArgs.RowIndex
        J = eventArgs.ColumnIndex
        If H = 0 And J = 0 And Grid1.AreAllCellsSelected(False) = False Then
            Grid1.SelectAll()
            For c4 = 0 To Grid1.ColumnCount - 1
                Grid1(c4, 0).Selected = False
            Next
            For c4 = 0 To Grid1.RowCount - 1
                Grid1(0, c4).Selected = False
            Next
        ElseIf H = 0 And J = 0 Then
            Exit Sub
        Else
            CellRect = Grid1.GetCellDisplayRectangle(J, H, True)

            '年間行事表の年間行事番号を探す
            I = Int((H + 1) / 2)

            ' Clicks on the header row or the class-name column open no combo.
            If J = 0 Then Exit Sub
            If H = 0 Then Exit Sub
            If J > 0 And ad = 0 Then ad = 1

            ' Odd rows open the lesson combo (Combo0) and even rows open the teacher combo
            ' (Combo1).
            Select Case H Mod 2 '奇数行なら授業者のコンボ、偶数行なら受け持ちクラスのコンボを表示
                Case 1
                    c0R = H
                    c0C = J
                    lngUNDO = basFileN.strLname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(Int((c0R + 1) / 2)).LessonNumbers(c0C))
                    c4 = basFileN.LessonNameCount
                    ' Searches down from the last lesson index for the combo item whose text
                    ' matches the cell's current lesson name. With no match, the search ends at 0,
                    ' the "closed" entry.
                    Do While lngUNDO <> FandS.CMBGetItemString(Combo0, c4) And c4 > 0
                        c4 = c4 - 1
                    Loop
                    If c4 > 0 Then
                        Combo0.SelectedIndex = c4
                    ElseIf c4 = 0 Then
                        Combo0.SelectedIndex = 0
                        c4 = 0
                    End If

                    ' The cell rectangle is relative to the grid, so the grid's offset is added to
                    ' place the combo over the cell in form coordinates.
                    Combo0.Top = (CellRect.Top + Grid1.Top)
                    Combo0.Left = (CellRect.Left + Grid1.Left)
                    Combo0.Width = CellRect.Width
                    Combo0.Visible = True
                    Combo0.Focus()
                    Combo0.BringToFront()

                    ' The starting index is kept so that Leave can tell whether the user picked
                    ' something different.
                    c0K = c4

                Case 0
                    c1R = H
                    c1C = J
                    ' Same search for teachers, starting from the last teacher index.
                    c4 = basFileN.TeacherCount
                    lngUNDO = basFileN.strTname(basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(Int((c1R + 1) / 2)).TeacherNumbers(c1C))
                    Do While lngUNDO <> FandS.CMBGetItemString(Combo1, c4) And c4 > 0
                        c4 = c4 - 1
                    Loop
                    If c4 > 0 Then
                        Combo1.SelectedIndex = c4
                    ElseIf c4 = 0 Then
                        Combo1.SelectedIndex = 0
                        c4 = 0
                    End If

                    Combo1.Top = (CellRect.Top + Grid1.Top)
                    Combo1.Left = (CellRect.Left + Grid1.Left)
                    Combo1.Width = CellRect.Width
                    Combo1.Visible = True
                    Combo1.Focus()
                    Combo1.BringToFront()
                    c1K = c4
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Moving focus away from a visible combo triggers its Leave handler, so the pending pick is
    ''' committed before the cells move.
    ''' </summary>
    Private Sub Grid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Combo0.Visible = True Or Combo1.Visible = True Or Combo2.Visible = True Then
            _Command1_0.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Edits to the memo count as a change; FormClosing saves the text into strMemo.
    ''' </summary>
    Private Sub txtGyoji_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGyoji.TextChanged
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub
    ''' <summary>
    ''' Gives the grid focus so the mouse wheel scrolls it wherever the pointer is.
    ''' </summary>
    Private Sub frmCalChilSet2_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If Grid1.Focused = False Then Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the slot combo when exactly one header-row cell other than the corner is selected. A
    ''' middle click is handed to DataGrid_DeltaClick, which can consume it by returning True; right
    ''' clicks are ignored.
    ''' </summary>
    Private Sub Grid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseUp
        Dim CellRect As Rectangle
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            If FandS.DataGrid_DeltaClick(Grid1, e) = True Then Exit Sub
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        If Grid1.SelectedCells.Count <= 1 And Grid1.SelectedCells.Count <> 0 Then
            If Grid1.SelectedCells(0).RowIndex = 0 Then
                If Grid1(0, 0).Selected = False Then

                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        c2R = 0
        c2C = Grid1.SelectedCells(0).ColumnIndex

        CellRect = Grid1.GetCellDisplayRectangle(c2C, c2R, True)
        Combo2.Top = (Grid1.Top + CellRect.Top)
        Combo2.Left = (Grid1.Left + CellRect.Left)
        Combo2.Width = CellRect.Width
        Combo2.Height = CellRect.Height
        ' The combo index is the period's slot number, and it is also recorded as c2K so
        ' Combo2_Leave can detect an unchanged pick.
        Combo2.SelectedIndex = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(c2C)
        Combo2.Visible = True
        Combo2.Focus()
        Combo2.BringToFront()

        c2K = basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlotNumbers(c2C)
    End Sub

    ''' <summary>
    ''' Escape (character 27) clears the grid selection.
    ''' </summary>
    Private Sub Grid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = ChrW(27) Then
            Grid1.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Attached to almost every control on the form, so pressing Delete anywhere clears the
    ''' selected grid cells. The header row and column are deselected first so they drop out of the
    ''' range. SColRowRange returns the bounding box, and only cells still selected inside it are
    ''' cleared.
    ''' </summary>
    Private Sub Grid1_KeyUp(sender As Object, e As KeyEventArgs) Handles _Command1_2.KeyUp, _Label4_1.KeyUp, _Label4_0.KeyUp, _Label2_2.KeyUp, _Label2_1.KeyUp, Frame1.KeyUp, _Command1_1.KeyUp, Combo2.KeyUp, _Command2_1.KeyUp, _Command2_0.KeyUp, Combo1.KeyUp, Combo0.KeyUp, _Command1_0.KeyUp, _ComOkCancel_2.KeyUp, _picBOX_0.KeyUp, _picBOX_1.KeyUp, _picBOX_3.KeyUp, _ComOkCancel_1.KeyUp, _ComOkCancel_0.KeyUp, picDaySet.KeyUp, txtGyoji1.KeyUp, Label3.KeyUp, _Label2_0.KeyUp, _Label1_3.KeyUp, _Label1_0.KeyUp, _Label1_1.KeyUp, Grid1.KeyUp, Grid1.KeyUp, Panel1.KeyUp, Label5.KeyUp, cmd5.KeyUp, _ComCal_0.KeyUp, _ComCal_1.KeyUp
        Dim i, j, k As Integer
        Dim FirstRow, LastRow, FirstCol, LastCol As Integer
        Dim CNUM As Integer
        If e.KeyData = Keys.Delete Then
            If Grid1.SelectedCells.Count > 0 Then
                For i = 0 To Grid1.ColumnCount - 1
                    Grid1(i, 0).Selected = False
                Next
                For i = 0 To Grid1.RowCount - 1
                    Grid1(0, i).Selected = False
                Next
                FandS.SColRowRange(FirstRow, FirstCol, LastRow, LastCol, Grid1) '選択セルの行列位置を取得する
                For k = FirstRow To LastRow
                    For j = FirstCol To LastCol
                        If Grid1(j, k).Selected = True Then
                            ' A row maps to its class by Int((k + 1) / 2): odd rows clear the
                            ' lesson, even rows clear the teacher.
                            CNUM = Int((k + 1) / 2)
                            If k Mod 2 = 1 Then
                                basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CNUM).LessonNumbers(j) = 0

                            Else
                                basFileN.WorkNnTBL(basFileN.workNenIndex).ClassSlots(CNUM).TeacherNumbers(j) = 0

                            End If

                        End If
                    Next
                Next k

                ' The grid is rebuilt from the table so the cleared cells show blank.
                subGridDISP()
                If SFin Then UpdateFlg = 1
                AllDELflg = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards Delete from the form's preview stage to the grid's Delete handling.
    ''' </summary>
    Private Sub frmCalChilSet2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles MyBase.PreviewKeyDown
        If e.KeyData = Keys.Delete Then Grid1_KeyUp(Grid1, New System.Windows.Forms.KeyEventArgs(e.KeyData))
    End Sub
End Class
