' Runs the in-place combo editors over the grid grdJyu for row JNO of 定義.JUGYO, and handles the
' form's command buttons. Each combo's Leave handler checks whether the choice differs from the
' stored value. If sFin is set it first counts the edit and calls sItteJ, then calls sJchange with
' a field code, writes the value into CRLT or JYU and the matching grid cell, and hides itself.
' When GrdFlg is 0 and JNO equals bakR, it then opens the combo for the next empty field in the
' chains comboT→comboL→comboC and comboR→ComboN. The buttons sort, search, check for incomplete
' rows, reset the layout, open dialogs and call sItteModosi or sItteModosiUndo, sharing JNO,
' GrdFlg, TesuCNT, ItteCount and 定義.gintUpdateFlg.
Option Strict Off
Option Explicit On

Partial Friend Class frmJyugyo
    Inherits System.Windows.Forms.Form
    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents ComboN As System.Windows.Forms.ComboBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' comboT writes grid column 2, comboL column 3, comboR column 5 and ComboN column 6 of row
    ''' JNO; comboC is placed over column 4.
    ''' </summary>
    Public WithEvents comboT As System.Windows.Forms.ComboBox
    Public WithEvents comboR As System.Windows.Forms.ComboBox
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents comboC As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Commits the lesson choice for row JNO. On Error Resume Next skips any failing step, so the
    ''' combo is still hidden and the repaint still runs.
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        On Error Resume Next
        If comboL.SelectedIndex >= 0 Then
            If comboL.SelectedIndex <> 定義.JUGYO(JNO).CRLT.intL Then
                ' sItteJ runs before any field of the row changes, so it sees the row's old
                ' values.
                If sFin = True Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    定義.gintUpdateFlg = 1
                    sItteJ(JNO)
                End If
                ' The old lesson name is captured before intL changes, so the test below can tell
                ' whether the row name still follows the lesson.
                Dim mOLDCLS As String = Trim(定義.Lesson(定義.JUGYO(JNO).CRLT.intL).strName)
                ' Field code 3 marks a lesson change; it gets the old and new index.
                sJchange(JNO, 3, 定義.JUGYO(JNO).CRLT.intL, (comboL.SelectedIndex))
                If comboL.SelectedIndex >= 0 Then
                    定義.JUGYO(JNO).CRLT.intL = comboL.SelectedIndex
                    ' A lesson with a positive intRoom also sets the row's room and column 5. A
                    ' lesson with intRoom 0 leaves the room as it was.
                    If 定義.Lesson(comboL.SelectedIndex).intRoom > 0 Then
                        定義.JUGYO(JNO).CRLT.intR = 定義.Lesson(comboL.SelectedIndex).intRoom
                        grdJyu.Item(5, JNO).Value = Trim(定義.Room(定義.JUGYO(JNO).CRLT.intR).strName)
                    End If
                    ' The row name is replaced only if column 1 still shows the old lesson's name.
                    ' A name the user typed by hand survives a lesson change. Index 0 never
                    ' overwrites the name.
                    If mOLDCLS = Trim(grdJyu.Item(1, JNO).Value) And comboL.SelectedIndex > 0 Then
                        grdJyu.Item(1, JNO).Value = Trim(定義.Lesson(comboL.SelectedIndex).strName)
                        定義.JUGYO(JNO).strName = Trim(定義.Lesson(comboL.SelectedIndex).strName)
                        定義.JUGYO(JNO).strName1 = Trim(定義.Lesson(comboL.SelectedIndex).strName1)
                        定義.JUGYO(JNO).strName2 = Trim(定義.Lesson(comboL.SelectedIndex).strName2)
                    End If
                End If
                grdJyu.Item(0, JNO).Value = ""
                grdJyu.Item(3, JNO).Value = Trim(定義.Lesson(定義.JUGYO(JNO).CRLT.intL).strName)
            End If
        End If
        comboL.Visible = False
        ' Moves straight on to the class combo over column 4 when the class is still 0 and a
        ' lesson is set. GrdFlg must be 0 and the row must still equal bakR.
        If 定義.JUGYO(JNO).CRLT.intC = 0 And 定義.JUGYO(JNO).CRLT.intL > 0 And GrdFlg = 0 And JNO = bakR Then
            comboC.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(4, JNO, False).Top
            comboC.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(4, JNO, False).Left
            comboC.Visible = True
            If 定義.JUGYO(JNO).CRLT.intC > 0 Then
                comboC.SelectedIndex = 定義.JUGYO(JNO).CRLT.intC
            End If
            comboC.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
                grdJyu.Focus()
            End If
        End If
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Enter commits through ComboN_Leave. Escape first restores the stored count, so the Leave
    ''' call finds nothing changed.
    ''' </summary>
    Private Sub ComboN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboN.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Sets how many slots row JNO has (0 to 32) and resizes the slot arrays in JYU to match.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboN.Leave
        On Error Resume Next
        Dim i As Integer
        Dim hpos_i As Integer
        Dim dpos_i As Integer
        Dim bakMax As Integer
        Dim iNewMAX As Integer
        ' A selection equal to the current numMAX changes nothing. bakMax and iNewMAX then stay 0,
        ' so the repaint below is skipped.
        If ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX Then
        Else
            If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                ' Typed text is narrowed to half-width before Val reads its leading number. For
                ' example, full-width "５" gives 5, "12abc" gives 12, and "abc" or "-3" end as 0.
                iNewMAX = Val(StrConv(ComboN.Text, VbStrConv.Narrow))
                If iNewMAX > 0 Then
                Else
                    iNewMAX = 0
                End If
                ' Typed values above 32 are capped, so "40" becomes 32.
                If iNewMAX > 32 Then iNewMAX = 32
            Else
                ' A list selection uses its index as the count, so index 0 means no slots.
                If ComboN.SelectedIndex > 0 Then
                    iNewMAX = ComboN.SelectedIndex
                Else
                    iNewMAX = 0
                End If
            End If
            If sFin = True Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                定義.gintUpdateFlg = 1
                sItteJ(JNO)
            End If
            '↓消すコマのiNM情報のクリア：20120827
            If 定義.JUGYO(JNO).JYU.numMAX > iNewMAX Then
                ' When shrinking, each dropped slot's iNM cell in iOPT is reset from gintKihon.
                ' This must run before the loop below zeroes intDnum and intHnum, which give that
                ' cell's position.
                For i = iNewMAX + 1 To 定義.JUGYO(JNO).JYU.numMAX
                    dpos_i = 定義.JUGYO(JNO).JYU.intDnum(i)
                    hpos_i = 定義.JUGYO(JNO).JYU.intHnum(i)
                    定義.JUGYO(JNO).iOPT.iNM(dpos_i, hpos_i) = 定義.gintKihon.iNM(dpos_i, hpos_i)
                Next i
            End If
            ' bakMax keeps the old count for the grow and shrink tests below.
            bakMax = 定義.JUGYO(JNO).JYU.numMAX
            定義.JUGYO(JNO).JYU.numMAX = iNewMAX
            ' A VB True is -1, so "-x * (i <= iNewMAX)" keeps x inside the new count and gives 0
            ' beyond it. For example, intHOPT 7 stays 7 at i = 2 and becomes 0 at i = 33 - 1 when
            ' iNewMAX is 3.
            For i = 1 To 32
                If i <= iNewMAX And 定義.JUGYO(JNO).JYU.intHOPT(i) = 0 Then
                    定義.JUGYO(JNO).JYU.intHOPT(i) = 10
                Else
                    ' On growth, each new slot starts with intHOPT 10 and position 0,0, unless its
                    ' intHOPT was already 0 and was set to 10 above. Growing from 3 to 5 resets
                    ' slots 4 and 5 this way.
                    If bakMax < iNewMAX And i > bakMax Then
                        定義.JUGYO(JNO).JYU.intHOPT(i) = (0 - 10) * (i <= iNewMAX)
                        定義.JUGYO(JNO).JYU.intDnum(i) = 0
                        定義.JUGYO(JNO).JYU.intHnum(i) = 0
                    Else
                        定義.JUGYO(JNO).JYU.intHOPT(i) = (-定義.JUGYO(JNO).JYU.intHOPT(i)) * (i <= iNewMAX)
                    End If
                End If
                ' The "○" mark goes on new slots when growing, and on every remaining slot when
                ' shrinking. Mid assignment replaces in place and never lengthens jFlg, so jFlg
                ' needs at least i characters.
                If i <= iNewMAX Then
                    If i > bakMax Or bakMax > iNewMAX Then
                        Mid(定義.JUGYO(JNO).CRLT.jFlg, i, 1) = "○"
                    End If
                Else
                    ' Slots past the new count get a full-width space in jFlg, and their intJnum
                    ' and intKnum are cleared.
                    Mid(定義.JUGYO(JNO).CRLT.jFlg, i, 1) = "　"
                    定義.JUGYO(JNO).JYU.intJnum(i) = 0
                    定義.JUGYO(JNO).JYU.intKnum(i) = 0
                End If
                定義.JUGYO(JNO).JYU.intDnum(i) = (-定義.JUGYO(JNO).JYU.intDnum(i)) * (i <= iNewMAX)
                定義.JUGYO(JNO).JYU.intHnum(i) = (-定義.JUGYO(JNO).JYU.intHnum(i)) * (i <= iNewMAX)
                ' Inside the count, an empty intJnum or intKnum defaults to the slot's own number,
                ' so slot 4 gets 4; past the count both stay 0.
                If 定義.JUGYO(JNO).JYU.intJnum(i) = 0 Then 定義.JUGYO(JNO).JYU.intJnum(i) = (0 - i) * (i <= iNewMAX)
                If 定義.JUGYO(JNO).JYU.intKnum(i) = 0 Then 定義.JUGYO(JNO).JYU.intKnum(i) = (0 - i) * (i <= iNewMAX)
            Next i

            grdJyu.Item(0, JNO).Value = ""
            ' Column 6 shows the combo's item text at the new count.
            grdJyu.Item(6, JNO).Value = Trim(CMBGetItemString(ComboN, iNewMAX))
        End If
        ' Only a shrink repaints Picture1.
        If bakMax > iNewMAX Then
            Picture1_Paint(Picture1)
        End If
        ComboN.Visible = False
        If JNO = 定義.gintJyugyo Then
            grdJyu.Enabled = True
        Else
            grdJyu.Enabled = True
        End If
        Err.Clear()
        ' This is the one handler here that calls sJSSETALL with True.
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Enter commits the room; Escape restores intR first so nothing changes.
    ''' </summary>
    Private Sub comboR_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboR.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboR.SelectedIndex = 定義.JUGYO(JNO).CRLT.intR
            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Commits the room choice for row JNO, using the same pattern as ComboL_Leave.
    ''' </summary>
    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        On Error Resume Next
        If comboR.SelectedIndex >= 0 Then
            If comboR.SelectedIndex <> 定義.JUGYO(JNO).CRLT.intR Then
                If sFin = True Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    定義.gintUpdateFlg = 1
                    sItteJ(JNO)
                End If
                ' Field code 2 marks a room change.
                sJchange(JNO, 2, 定義.JUGYO(JNO).CRLT.intR, (comboR.SelectedIndex))
                If comboR.SelectedIndex >= 0 Then
                    定義.JUGYO(JNO).CRLT.intR = comboR.SelectedIndex
                    grdJyu.Item(5, JNO).Value = Trim(定義.Room(定義.JUGYO(JNO).CRLT.intR).strName)
                End If
                grdJyu.Item(0, JNO).Value = ""
            End If
        End If
        comboR.Visible = False
        ' With a room set and no slots yet, opens ComboN over column 6 when GrdFlg is 0 and the
        ' row equals bakR.
        If 定義.JUGYO(JNO).JYU.numMAX = 0 And 定義.JUGYO(JNO).CRLT.intR > 0 And GrdFlg = 0 And JNO = bakR Then
            ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(6, JNO, False).Top
            ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(6, JNO, False).Left
            ComboN.Visible = True
            If 定義.JUGYO(JNO).JYU.numMAX > 0 Then
                ComboN.SelectedIndex = 定義.JUGYO(JNO).JYU.numMAX
            Else
                ' The count combo opens preset to 1.
                ComboN.SelectedIndex = 1
            End If
            ComboN.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
                grdJyu.Focus()
            End If
        End If
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Escape restores intT and raises GrdFlg around the Leave call. The chain to comboL and the
    ''' grid enabling are then skipped, and GrdFlg returns to 0 afterwards.
    ''' </summary>
    Private Sub comboT_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboT.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            comboT_Leave(comboT, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboT.SelectedIndex = 定義.JUGYO(JNO).CRLT.intT
            KeyCode = 0
            GrdFlg = 1
            comboT_Leave(comboT, New System.EventArgs())
            GrdFlg = 0
        End If
    End Sub
    ''' <summary>
    ''' Commits the teacher choice for row JNO, using the same pattern as the other combo Leave
    ''' handlers.
    ''' </summary>
    Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave
        On Error Resume Next
        If comboT.SelectedIndex >= 0 Then
            If comboT.SelectedIndex <> 定義.JUGYO(JNO).CRLT.intT Then
                If sFin = True Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    定義.gintUpdateFlg = 1
                    sItteJ(JNO)
                End If
                ' Field code 4 marks a teacher change.
                sJchange(JNO, 4, 定義.JUGYO(JNO).CRLT.intT, (comboT.SelectedIndex))
                If comboT.SelectedIndex >= 0 Then
                    定義.JUGYO(JNO).CRLT.intT = comboT.SelectedIndex
                    grdJyu.Item(2, JNO).Value = Trim(定義.Teach(定義.JUGYO(JNO).CRLT.intT).strName)
                End If
                grdJyu.Item(0, JNO).Value = ""
            End If
        End If
        comboT.Visible = False
        ' With a teacher set and no lesson yet, opens comboL over column 3 when GrdFlg is 0 and
        ' the row equals bakR.
        If 定義.JUGYO(JNO).CRLT.intL = 0 And 定義.JUGYO(JNO).CRLT.intT > 0 And GrdFlg = 0 And JNO = bakR Then
            comboL.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(3, JNO, False).Top
            comboL.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(3, JNO, False).Left
            comboL.Visible = True
            If 定義.JUGYO(JNO).CRLT.intL > 0 Then
                comboL.SelectedIndex = 定義.JUGYO(JNO).CRLT.intL
            End If
            comboL.Focus()
        Else
            ' Unlike the other handlers, this one re-enables the grid without focusing it.
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
            End If
        End If
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Close()
    End Sub
    ''' <summary>
    ''' Scrolls to the first row after the selected one that has no slots, or has a class, room,
    ''' lesson or teacher index outside 1 to its count. With no selection it starts from row 0.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Dim xx As Integer
        Dim iCount, iRow As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            iRow = grdJyu.SelectedCells(0).RowIndex
        Else
            iRow = 0
        End If
        ' Rows wrap past the end. With 5 rows and row 4 selected, rows 5, 1, 2 and 3 are checked
        ' in that order, then row 4 below.
        For xx = 2 To 定義.gintJyugyo
            iCount = iRow + xx - 1
            If iCount > 定義.gintJyugyo Then iCount = iCount - 定義.gintJyugyo
            If 定義.JUGYO(iCount).JYU.numMAX <= 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = iCount
                Exit Sub
            End If
            If 定義.JUGYO(iCount).CRLT.intC = 0 Or 定義.JUGYO(iCount).CRLT.intC > 定義.gintClass Then
                grdJyu.FirstDisplayedScrollingRowIndex = iCount
                Exit Sub
            End If
            If 定義.JUGYO(iCount).CRLT.intR = 0 Or 定義.JUGYO(iCount).CRLT.intR > 定義.gintRoom Then
                grdJyu.FirstDisplayedScrollingRowIndex = iCount
                Exit Sub
            End If
            If 定義.JUGYO(iCount).CRLT.intL = 0 Or 定義.JUGYO(iCount).CRLT.intL > 定義.gintLesson Then
                grdJyu.FirstDisplayedScrollingRowIndex = iCount
                Exit Sub
            End If
            If 定義.JUGYO(iCount).CRLT.intT = 0 Or 定義.JUGYO(iCount).CRLT.intT > 定義.gintTeach Then
                grdJyu.FirstDisplayedScrollingRowIndex = iCount
                Exit Sub
            End If
        Next xx
        ' The selected row is checked last, and without the slot test.
        iCount = iRow
        If 定義.JUGYO(iCount).CRLT.intC = 0 Or 定義.JUGYO(iCount).CRLT.intC > 定義.gintClass Then
            grdJyu.FirstDisplayedScrollingRowIndex = iCount
            Exit Sub
        End If
        If 定義.JUGYO(iCount).CRLT.intR = 0 Or 定義.JUGYO(iCount).CRLT.intR > 定義.gintRoom Then
            grdJyu.FirstDisplayedScrollingRowIndex = iCount
            Exit Sub
        End If
        If 定義.JUGYO(iCount).CRLT.intL = 0 Or 定義.JUGYO(iCount).CRLT.intL > 定義.gintLesson Then
            grdJyu.FirstDisplayedScrollingRowIndex = iCount
            Exit Sub
        End If
        If 定義.JUGYO(iCount).CRLT.intT = 0 Or 定義.JUGYO(iCount).CRLT.intT > 定義.gintTeach Then
            grdJyu.FirstDisplayedScrollingRowIndex = iCount
            Exit Sub
        End If
        ' The message is shown only when no checked row failed.
        MsgBox("未設定項目などのエラーは見つかりませんでした。授業時数の過少や超過など設定エラーはこのチェックでは発見できません。クラス別授業確認などで確認してください。", MsgBoxStyle.OkOnly, "未設定項目チェック")
    End Sub
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        定義.giJIDJS = 0
        定義.giJIDJJ = JNO
        frmJID.ShowDialog(mdi2019)
    End Sub
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        ' Restores the default size and column widths. The width is divided by GSngSysFntHRatio,
        ' so 603 with a ratio of 1.25 gives 482.
        Me.Width = 603 / 定義.GSngSysFntHRatio
        If 定義.JyugyoYSize > 0 Then
            ' The height is JyugyoYSize divided by 15, so 5550 gives 370, the same as the
            ' fallback.
            Me.Height = 定義.JyugyoYSize * 0.066666666666666666#
        Else
            Me.Height = 370
        End If
        grdJyu.Columns(0).Visible = False '"番"
        grdJyu.Columns(1).Width = 66
        grdJyu.Columns(2).Width = 72 '"先生略称"
        grdJyu.Columns(3).Width = 72 '"教科名"
        grdJyu.Columns(4).Width = 60
        grdJyu.Columns(5).Width = 60
        grdJyu.Columns(6).Width = 50   '"授業回数"
        ' Columns 7 to 38 are the 32 narrow columns.
        For i As Integer = 7 To 38
            grdJyu.Columns(i).Width = 20
        Next
        Call DGVColWidAdjust(grdJyu)
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Call subHELPOpen("html/05045m7k.htm")
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
    End Sub
    ''' <summary>
    ''' Sorts the rows by class, room, lesson or teacher according to the clicked button's Tag, then
    ''' renumbers and repaints.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_4.Click, _Command3_1.Click, _Command3_3.Click
        ' Option Strict Off lets the late-bound Tag convert to Integer here.
        Dim Index As Integer = eventSender.Tag
        ' The Static flag keeps its value between calls and drops a second click while a sort is
        ' running.
        Static InstantFg As Boolean
        If InstantFg = True Then

            Exit Sub
        End If
        InstantFg = True
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        ' sItteJ(0) is called before the rows move.
        sItteJ(0)
        定義.gintUpdateFlg = 1

        subUNLoadWithoutME(Me.Name)
        Select Case Index
            Case 1
                ' This is a bubble sort that swaps only on strictly greater keys, so rows with
                ' equal keys keep their order. For example, keys 3,1,2 become 1,3,2 and then
                ' 1,2,3. Each pass settles the largest remaining key at the end.
                For i As Integer = 1 To 定義.gintJyugyo - 1
                    For j As Integer = 1 To 定義.gintJyugyo - i
                        If 定義.JUGYO(j).CRLT.intC > 定義.JUGYO(j + 1).CRLT.intC Then
                            Dim X As 定義.tblJYUGYO = tJYUGYOClones(定義.JUGYO(j))
                            定義.JUGYO(j) = tJYUGYOClones(定義.JUGYO(j + 1))
                            定義.JUGYO(j + 1) = tJYUGYOClones(X)
                        End If
                    Next j
                Next i
            Case 2
                For i As Integer = 1 To 定義.gintJyugyo - 1
                    For j As Integer = 1 To 定義.gintJyugyo - i
                        If 定義.JUGYO(j).CRLT.intR > 定義.JUGYO(j + 1).CRLT.intR Then
                            Dim X As 定義.tblJYUGYO = tJYUGYOClones(定義.JUGYO(j))
                            定義.JUGYO(j) = tJYUGYOClones(定義.JUGYO(j + 1))
                            定義.JUGYO(j + 1) = tJYUGYOClones(X)
                        End If
                    Next j
                Next i
            Case 3
                For i As Integer = 1 To 定義.gintJyugyo - 1
                    For j As Integer = 1 To 定義.gintJyugyo - i
                        If 定義.JUGYO(j).CRLT.intL > 定義.JUGYO(j + 1).CRLT.intL Then
                            Dim X As 定義.tblJYUGYO = tJYUGYOClones(定義.JUGYO(j))
                            定義.JUGYO(j) = tJYUGYOClones(定義.JUGYO(j + 1))
                            定義.JUGYO(j + 1) = tJYUGYOClones(X)
                        End If
                    Next j
                Next i
            Case 4
                For i As Integer = 1 To 定義.gintJyugyo - 1
                    For j As Integer = 1 To 定義.gintJyugyo - i
                        If 定義.JUGYO(j).CRLT.intT > 定義.JUGYO(j + 1).CRLT.intT Then
                            Dim X As 定義.tblJYUGYO = tJYUGYOClones(定義.JUGYO(j))
                            定義.JUGYO(j) = tJYUGYOClones(定義.JUGYO(j + 1))
                            定義.JUGYO(j + 1) = tJYUGYOClones(X)
                        End If

                    Next j
                Next i
        End Select
        ' After the sort, ReNumJyugyo renumbers the rows and sJSSETALL runs; column 0 is cleared
        ' while the grid is disabled.
        ReNumJyugyo()
        sJSSETALL(False)
        grdJyu.Enabled = False
        For i As Integer = 1 To 定義.gintJyugyo
            grdJyu.Item(0, i).Value = ""
        Next
        grdJyu.Enabled = True
        frmJyugyo_Paint(Me, True)
        InstantFg = False
    End Sub
    ''' <summary>
    ''' Tag 0 opens the search panel Picture3, Tag 1 searches down and Tag 2 searches up for rows
    ''' whose teacher equals iSerch. JNO is the search position.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_2.Click, _Command4_1.Click, _Command4_0.Click
        Dim Index As Integer = eventSender.Tag
        On Error Resume Next
        If 定義.gintJyugyo = 0 Then
            MsgBox("授業が未登録です", MsgBoxStyle.Exclamation, "授業のサーチ")
            Exit Sub
        End If
        Select Case Index
            Case 0
                Picture3.Visible = True
                Picture3.Focus()
                ' Resets the search position to just before row 1.
                JNO = 0
            Case 1
                ' The search runs only when iSerch is a valid teacher index and rows remain below
                ' JNO.
                If iSerch > 0 And iSerch <= 定義.gintTeach And JNO < 定義.gintJyugyo Then
                    Dim i As Integer
                    For i = JNO + 1 To 定義.gintJyugyo
                        If iSerch = 定義.JUGYO(i).CRLT.intT Then
                            grdJyu.FirstDisplayedScrollingRowIndex = i
                            grdJyu.ClearSelection()
                            JNO = i
                            If grdJyu.Enabled = True Then grdJyu.Focus()
                            grdJyu.Item(2, i).Selected = True
                            Exit For
                        End If
                    Next i
                    ' A match exits with i equal to JNO. Otherwise i ends one past the last row,
                    ' so with JNO 3 and 10 rows, i is 11 and the end message shows.
                    If i <> JNO Then
                        MsgBox("最後までサーチしました", MsgBoxStyle.OkOnly, "授業のサーチ")
                    End If
                End If
            Case 2
                If iSerch > 0 And iSerch <= 定義.gintTeach And JNO > 1 Then
                    Dim i As Integer
                    ' The backward search scrolls and focuses but does not select a cell. If there
                    ' is no match, the loop leaves i at 0, which differs from JNO because JNO was
                    ' above 1.
                    For i = JNO - 1 To 1 Step -1
                        If iSerch = 定義.JUGYO(i).CRLT.intT Then
                            grdJyu.FirstDisplayedScrollingRowIndex = i
                            JNO = i
                            If grdJyu.Enabled = True Then grdJyu.Focus()
                            Exit For
                        End If
                    Next i
                    If i <> JNO Then
                        MsgBox("先頭までサーチしました", MsgBoxStyle.OkOnly, "授業のサーチ")
                    End If
                End If
        End Select
        frmJyugyo_Paint(Me, False)
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMark.Show()
    End Sub
    ''' <summary>
    ''' The Static flag and a positive gintDAME both block sItteModosi; Command9 runs
    ''' sItteModosiUndo under the same rules.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static InstantFgD As Boolean
        If InstantFgD = True Then Exit Sub
        If 定義.gintDAME > 0 Then Exit Sub
        InstantFgD = True
        sItteModosi()
        InstantFgD = False
    End Sub
    ''' <summary>
    ''' Opens frmJTeachSEL for the selected row, then scrolls so that row is in view.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Dim iRow As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            iRow = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        ' This Static flag is separate from the one in Command8 because Static locals belong to
        ' their own method.
        Static iOrderD As Boolean
        If iOrderD = True Then Exit Sub
        iOrderD = True
        ' A gintJTANI of 0 is replaced with 3, and gstrSJNAME is cleared first.
        If gintJTANI = 0 Then
            gstrSJNAME = ""
            gintJTANI = 3
        End If
        gintJNameJJ = 0
        gintJNameSFlg = 0
        frmJTeachSEL.ShowDialog(mdi2019)
        ' A row past iJYUCount - 3, other than the last grid row, is placed three from the bottom.
        ' For example, with iJYUCount 20 row 50 makes row 33 the first one shown. A lower row
        ' above half of iJYUCount that is out of view is centred, so row 15 makes row 6 first.
        If iRow <= grdJyu.RowCount - 2 And iRow > iJYUCount - 3 Then
            grdJyu.FirstDisplayedScrollingRowIndex = iRow - iJYUCount + 3
        ElseIf iRow > iJYUCount / 2 And (iRow < grdJyu.FirstDisplayedScrollingRowIndex Or iRow > grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1) Then
            grdJyu.FirstDisplayedScrollingRowIndex = iRow - iJYUCount / 2 + 1
        End If
        frmJyugyo_Paint(Me, False)
        iOrderD = False
    End Sub
    ''' <summary>
    ''' Works like Command7 but opens frmJTeachDSEL, then renumbers the rows and does a full
    ''' repaint.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        ' DoEvents lets pending messages run before the selection is read.
        System.Windows.Forms.Application.DoEvents()
        Dim iRow As Integer
        If grdJyu.SelectedCells.Count > 0 Then
            iRow = grdJyu.SelectedCells(0).RowIndex
        Else
            Exit Sub
        End If
        Static iOrderD As Boolean
        If iOrderD = True Then Exit Sub
        iOrderD = True

        If gintJTANI = 0 Then
            gstrSJNAME = ""
            gintJTANI = 3
        End If
        gintJNameJJ = 0
        gintJNameSFlg = 0
        frmJTeachDSEL.ShowDialog(mdi2019)
        If iRow <= grdJyu.RowCount - 2 And iRow > iJYUCount - 3 Then
            grdJyu.FirstDisplayedScrollingRowIndex = iRow - iJYUCount + 3
        ElseIf iRow > iJYUCount / 2 And (iRow < grdJyu.FirstDisplayedScrollingRowIndex Or iRow > grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1) Then
            grdJyu.FirstDisplayedScrollingRowIndex = iRow - iJYUCount / 2 + 1
        End If
        ReNumJyugyo()
        sJSSETALL(False)
        frmJyugyo_Paint(Me, True)
        iOrderD = False
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static InstantFgD As Boolean
        If InstantFgD = True Then Exit Sub
        If 定義.gintDAME > 0 Then Exit Sub
        InstantFgD = True
        sItteModosiUndo()
        InstantFgD = False
    End Sub
    ''' <summary>
    ''' Clears column 0 on every grid row from 1 on, calls subJCount and repaints the whole form.
    ''' </summary>
    Public Sub frmJyugyo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        On Error Resume Next
        For i As Integer = 1 To grdJyu.RowCount - 1
            grdJyu.Item(0, i).Value = ""
        Next
        Dim j As Integer
        ' j is never assigned and stays 0, so subJCount receives 0 whenever gintJyugyo is not
        ' negative.
        If j <= 定義.gintJyugyo Then
            subJCount(j)
        End If
        frmJyugyo_Paint(Me, True)
    End Sub
End Class
