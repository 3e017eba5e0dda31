' The lesson, check, option and undo jobs of mdi2019, run behind the trial check on
' Data/lesson_base.ide: classes 1年1組 (１年) and 2年1組 (２年), rooms 普通教室 and 理科室, subjects
' 国語 and 数学, teachers 山田 and 佐藤, 2 days x 2 periods. Lesson 1 国語 (1年1組, 山田) has two
' periods, one on 月1 and one left to place; lesson 2 数学 (2年1組, 佐藤) sits on 月2; the elective
' 選択A joins both classes (山田 and 佐藤) on 火1.
Public Class LessonMenuTests
    Implements IDisposable

    Private ReadOnly Main As mdi2019
    ' What a test changes besides the timetable, put back after it: the settings, the history and
    ' guide modes, the option set and the display items of the elective tiles.
    Private ReadOnly putBack As Action = KeepSettings()
    Private ReadOnly modes As Integer() = {gintItteFLG, gintItteView, gintGuideMSG, gintGuideMSGB}
    Private ReadOnly optReg As String = gstrOptReg
    Private ReadOnly saView As Integer() = SAViewFLG.Clone()

    Public Sub New()
        OpenIde("lesson_base.ide")
        OpenAllPeriods()
        Main = NordaLix.My.Forms.mdi2019
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
        gintItteFLG = modes(0) : gintItteView = modes(1) : gintGuideMSG = modes(2) : gintGuideMSGB = modes(3)
        gstrOptReg = optReg
        SAViewFLG = saView
        subMenuSET()
        ' The lesson ID exchange table in memory follows the settings put back.
        sJIDLoad()
    End Sub

    ' Lessons and electives placed in class c's cell of day d, period h.
    Private Shared Function InC(ByVal c As Integer, ByVal d As Integer, ByVal h As Integer) As Integer
        Return InClass(c).DDHH(d, h).intNum(0)
    End Function

    ' Right-clicks tile of a check window as its user does, which opens the jump menu for it.
    Private Shared Sub RightClick(ByVal view As Form, ByVal tile As Control)
        view.GetType().GetMethod("Picture1_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(view, New Object() {tile, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
        NordaLix.My.Forms.mdi2019.popupClassJ.Close()
    End Sub

    Private Function Child(Of T As Form)(ByVal text As String) As T
        Return Main.MdiChildren.OfType(Of T).Single(Function(f) f.Text.Contains(text))
    End Function

    Private Shared Function Row(ByVal grid As DataGridView, ByVal r As Integer, ByVal n As Integer) As String()
        Return Enumerable.Range(0, n).Select(Function(c) CStr(grid(c, r).Value) & "").ToArray()
    End Function

    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

    ' Double-clicks cell (col, row) of the lesson list, picks item in the editor it opens and
    ' leaves that editor, as a user does.
    Private Shared Sub Edit(ByVal f As frmJyugyo, ByVal col As Integer, ByVal row As Integer, ByVal editor As ComboBox, ByVal item As Integer, ByVal leave As String)
        Invoke(f, "grdJyu_DblClick", col, row)
        Assert.True(editor.Visible)
        editor.SelectedIndex = item
        Invoke(f, leave, editor, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DeleteLeftPiecesKeepsPlacedPeriods()
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelNokori_Click(Nothing, EventArgs.Empty))
        Assert.Equal({2, 1, 1}, {gintJyugyo, JUGYO(1).JYU.numMAX, JUGYO(2).JYU.numMAX})
        Assert.Equal(0, gintNOKORI)
        Assert.Equal({1, 1, 1}, {InC(1, 1, 1), InC(2, 1, 2), InC(1, 2, 1)})
        Assert.Contains("削除するべき残り駒がありません", AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoDelNokori_Click(Nothing, EventArgs.Empty)))
    End Sub

    ' A blank elective group, added with no rows yet, stays when the left pieces are deleted, and so
    ' does the elective before it.
    <Fact>
    Public Sub DeleteLeftPiecesKeepsABlankElective()
        Main.menuSjyugyo_Click(Nothing, EventArgs.Empty)
        Dim f As frmSJyugyo = NordaLix.My.Forms.frmSJyugyo
        Application.DoEvents()
        Dim nm As frmSName = NordaLix.My.Forms.frmSName
        WhenLoaded(nm, Sub()
                           nm._TextName_0.Text = "選択B"
                           nm.ComboN.SelectedIndex = 2
                           nm.Check1.CheckState = CheckState.Checked
                           nm.ComboS.SelectedIndex = 0
                           AnswerBoxes(DialogResult.Yes, Sub() nm._Command1_1.PerformClick())
                       End Sub, Sub() f._Command3_1.PerformClick())
        Assert.Equal(2, gintSJyugyo)
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelNokori_Click(Nothing, EventArgs.Empty))
        Assert.Equal({2, 1}, {gintJyugyo, JUGYO(1).JYU.numMAX})
        Assert.Equal({"2", "選択B"}, {CStr(gintSJyugyo), Trim(Sentaku(2).strName)})
        Assert.Equal({1, 1}, {InC(1, 2, 1), InC(2, 2, 1)})
    End Sub

    <Fact>
    Public Sub DeleteAllLessonsEmptiesTheTimetable()
        AnswerBoxes(DialogResult.No, Sub() Main.menuJugyoDel_Click(Nothing, EventArgs.Empty))
        Assert.Equal({2, 1}, {gintJyugyo, gintSJyugyo})
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDel_Click(Nothing, EventArgs.Empty))
        Assert.Equal({0, 0, 0}, {gintJyugyo, gintSJyugyo, gintKOMA})
        Assert.Equal({0, 0}, {InC(1, 1, 1), InC(1, 2, 1)})
        Assert.Contains("登録されている授業や選択合同展開ＴＴ授業がありません", AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoDel_Click(Nothing, EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub DeleteLessonsKeepsTheElectives()
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelJ_Click(Nothing, EventArgs.Empty))
        Assert.Equal({0, 1}, {gintJyugyo, gintSJyugyo})
        Assert.Equal({0, 1, 1}, {InC(1, 1, 1), InC(1, 2, 1), InC(2, 2, 1)})
        Assert.Contains("登録されている授業がありません", AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoDelJ_Click(Nothing, EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub DeleteElectivesKeepsTheLessons()
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelS_Click(Nothing, EventArgs.Empty))
        Assert.Equal({2, 0}, {gintJyugyo, gintSJyugyo})
        Assert.Equal({1, 0, 1}, {InC(1, 1, 1), InC(1, 2, 1), InC(2, 1, 2)})
        Assert.Contains("登録されている選択合同展開ＴＴ授業がありません", AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoDelS_Click(Nothing, EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub DeleteByYearRemovesThatYearsLessonsAndRows()
        Dim sel As frmJSNenDSEL = NordaLix.My.Forms.frmJSNenDSEL
        Dim boxes As New List(Of String)
        WhenShown(sel, Sub()
                           ' Only the years the classes hold can be ticked; nothing ticked is refused.
                           Assert.Equal({True, True, False}, {sel.chkSenPrn1(1).Enabled, sel.chkSenPrn1(2).Enabled, sel.chkSenPrn1(3).Enabled})
                           boxes = AnswerBoxes(DialogResult.OK, Sub() sel._comSenPrn1_0.PerformClick())
                           sel.chkSenPrn1(2).CheckState = CheckState.Checked
                           sel._comSenPrn1_0.PerformClick()
                       End Sub, Sub() Main.menuJugyoDel2_Click(Nothing, EventArgs.Empty))
        Assert.Contains("何も選択されていません。削除対象の学年のチェックボックスをクリックして選択してください。", boxes)
        Assert.Equal({1, 1, 1}, {gintJyugyo, gintSJyugyo, Sentaku(1).intCRLTMAX})
        Assert.Equal({"国語", "1"}, {JUGYO(1).strName, CStr(Sentaku(1).CRLT(1).intC)})
        Assert.Equal({1, 0, 1, 0}, {InC(1, 1, 1), InC(2, 1, 2), InC(1, 2, 1), InC(2, 2, 1)})
        Assert.True(Main.Enabled)
    End Sub

    <Fact>
    Public Sub TeacherClearLeavesEveryLessonUnplacedAndUnstaffed()
        AnswerBoxes(DialogResult.Cancel, Sub() Main.menuJugyoTTDel_Click(Nothing, EventArgs.Empty))
        Assert.Equal(1, JUGYO(1).CRLT.intT)
        AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoTTDel_Click(Nothing, EventArgs.Empty))
        Assert.Equal({0, 0, 0, 0}, {JUGYO(1).CRLT.intT, JUGYO(2).CRLT.intT, Sentaku(1).CRLT(1).intT, Sentaku(1).CRLT(2).intT})
        Assert.Equal({0, 0, 0}, {CInt(JUGYO(1).JYU.intDnum(1)), CInt(JUGYO(2).JYU.intDnum(1)), CInt(Sentaku(1).JYU.intDnum(1))})
        Assert.Equal({0, 0, 0}, {InC(1, 1, 1), InC(2, 1, 2), InC(1, 2, 1)})
        Assert.Equal({2, 1}, {gintJyugyo, gintSJyugyo})
    End Sub

    <Fact>
    Public Sub ElectiveUnitCountChangesForTheTickedOnes()
        Dim sel As frmSTChoice = NordaLix.My.Forms.frmSTChoice
        Dim boxes As New List(Of String)
        WhenShown(sel, Sub()
                           ' OK with nothing ticked asks again and keeps the dialog open.
                           boxes = AnswerBoxes(DialogResult.OK, Sub() sel._comSenPrn3_0.PerformClick())
                           Assert.True(sel.Visible)
                           AnswerInput("2", Sub() sel.chkSenPrn3(1).CheckState = CheckState.Checked)
                           Assert.Equal("選択A(2)", sel.chkSenPrn3(1).Text)
                           boxes.AddRange(AnswerBoxes(DialogResult.OK, Sub() sel._comSenPrn3_0.PerformClick()))
                       End Sub, Sub() Main.menuJugyoJisuS_Click(Nothing, EventArgs.Empty))
        Assert.Contains("選択合同展開ＴＴ授業が選択されていません。指定し直すときはＯＫをクリックしてください。", boxes)
        Assert.Equal(2, Sentaku(1).JYU.numMAX)
        Assert.Equal("○○", New String(Sentaku(1).CRLT(2).jFlg).Substring(0, 2))
        ' The new periods are left to place, so the elective leaves 火1.
        Assert.Equal({0, 0}, {InC(1, 2, 1), InC(2, 2, 1)})
        Assert.Equal(3, gintNOKORI)
    End Sub

    <Fact>
    Public Sub UndoRedoAndHistoryModes()
        ' What the start reads for the history modes, put on the menus.
        gintItteFLG = 1
        gintItteView = 0
        subMenuSET()
        Main.menuIttecls_Click(Nothing, EventArgs.Empty)
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelS_Click(Nothing, EventArgs.Empty))
        Main.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal({1, 1}, {gintSJyugyo, InC(1, 2, 1)})
        Main.menuItteModosiUndo_Click(Nothing, EventArgs.Empty)
        Assert.Equal({0, 0}, {gintSJyugyo, InC(1, 2, 1)})
        Main.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(1, gintSJyugyo)

        ' The blue frames mark what the last step changed; the choice is kept for the next start.
        Main.menuItteView_Click(Nothing, EventArgs.Empty)
        Assert.Equal("1", GetSetting(gconstRegName, "OPTION", "ITTEVIEW", ""))
        AnswerBoxes(DialogResult.OK, Sub() Main.menuJugyoTTDel_Click(Nothing, EventArgs.Empty))
        Assert.Equal(1, sItteModosiTZN(1, 1, 1, 0, 0))
        Main.menuItteViewAll_Click(Nothing, EventArgs.Empty)
        Assert.Equal({"2", "True"}, {GetSetting(gconstRegName, "OPTION", "ITTEVIEW", ""), CStr(Main.menuItteViewAll.Checked)})
        Main.menuItteViewAll_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, sItteModosiTZN(1, 1, 1, 0, 0))

        ' Cleared history has nothing left to undo.
        Main.menuIttecls_Click(Nothing, EventArgs.Empty)
        Main.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, JUGYO(1).CRLT.intT)

        ' No history: a change is not recorded. The modes are kept for the next start.
        Main.menuItteNot_Click(Nothing, EventArgs.Empty)
        Assert.Equal("0", GetSetting(gconstRegName, "USER", "ITTE", ""))
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelS_Click(Nothing, EventArgs.Empty))
        Main.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, gintSJyugyo)
        Main.menuItteLittle_Click(Nothing, EventArgs.Empty)
        Assert.Equal({"2", "True", "False"}, {GetSetting(gconstRegName, "USER", "ITTE", ""), CStr(Main.menuItteLittle.Checked), CStr(Main.menuItteNot.Checked)})
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelJ_Click(Nothing, EventArgs.Empty))
        Main.menuItteModosi_Click(Nothing, EventArgs.Empty)
        Assert.Equal(2, gintJyugyo)
    End Sub

    <Fact>
    Public Sub UndoOfAnOptionStepPutsBackTheMaskSwitch()
        ' An option step keeps the options as they were, the mask table too: the mask switched on
        ' after the step is off again once the step is undone.
        gintItteFLG = 1
        subMenuSET()
        Main.menuIttecls.PerformClick()
        Dim kept As Object() = {gintOPTKamMAX, gintOPTKam.Clone(), gintMASK.iNM.Clone()}
        Try
            Main.menuOption1.PerformClick()
            Dim opt As frmOption = NordaLix.My.Forms.frmOption
            opt.CommandABC.PerformClick()
            ' Double-clicking the 無効 cell of the blank row adds a row: one option step.
            Dim row As Integer = gintOPTKamMAX + 1
            GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(opt.grdABC, New Object() {New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))})
            Assert.Equal(row, gintOPTKamMAX)
            opt.Command2.PerformClick()
            opt.CheckMASK.CheckState = CheckState.Checked
            Assert.Equal(1, gintMASK.iNM(0, 0))
            Main.menuItteModosi.PerformClick()
            Assert.Equal({row - 1, 0}, {gintOPTKamMAX, gintMASK.iNM(0, 0)})
        Finally
            gintOPTKamMAX = kept(0) : gintOPTKam = kept(1) : gintMASK.iNM = kept(2)
        End Try
    End Sub

    <Fact>
    Public Sub CheckViewsShowTheCountsAndLessonsOfTheTables()
        Main.menuCJyugyoA_Click(Nothing, EventArgs.Empty)
        Application.DoEvents()
        Dim all As frmClassJSA = NordaLix.My.Forms.frmClassJSA
        Assert.Equal({"1年1組", " 3", " 3 ( 2 +  選択A)", " 1 ( 選択A)"}, Row(all.grdJyu, 1, 4))
        Assert.Equal({"2年1組", " 2", " 1 ( 選択A)", " 2 ( 1 +  選択A)"}, Row(all.grdJyu, 2, 4))
        all.grdJyu.GetType().BaseType.GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(all.grdJyu, New Object() {New DataGridViewCellMouseEventArgs(2, 2, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))})
        Assert.Equal(" 2", Child(Of frmClassJS)("2年1組").lblClass.Text)
        ' Once the electives are gone the refreshed list shows the lessons alone.
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelS_Click(Nothing, EventArgs.Empty))
        all.Command2.PerformClick()
        Assert.Equal({"1年1組", " 2", " 2", ""}, Row(all.grdJyu, 1, 4))
    End Sub

    <Fact>
    Public Sub JumpMenusOfTheCheckTilesOpenTheChosenItem()
        Main.menuCJyugyo_Click(Nothing, EventArgs.Empty)
        Dim classes As frmClassJA = NordaLix.My.Forms.frmClassJA
        RightClick(classes, classes.Picture1(1))
        Main._menuClassJM_7.PerformClick()
        Dim cls = Child(Of frmClassJS)("1年1組")
        Assert.Equal({"選択", "選択A", "山田", "国語", "普通教室", " 1"}, Row(cls.grdJyu, 1, 6))
        Assert.Equal({"国語", "", "山田", "国語", "普通教室", " 2"}, Row(cls.grdJyu, 2, 6))
        Main._menuClassJM_1.PerformClick()
        Assert.True(Child(Of frmClassS)("1年1組").Visible)

        Main.menuTJyugyo_Click(Nothing, EventArgs.Empty)
        Dim teachers As frmTeachJA = NordaLix.My.Forms.frmTeachJA
        RightClick(teachers, teachers.Picture1(2))
        Assert.Equal({False, True}, {Main._menuClassJM_7.Available, Main._menuClassJM_10.Available})
        Main._menuClassJM_10.PerformClick()
        Dim tea = Child(Of frmTeachJS)("佐藤")
        Assert.Equal({"選択", "選択A", "数学", "2年1組", "理科室", " 1"}, Row(tea.grdJyu, 1, 6))
        Assert.Equal({"数学", "", "数学", "2年1組", "普通教室", " 1"}, Row(tea.grdJyu, 2, 6))
        Main._menuClassJM_4.PerformClick()
        Assert.True(Child(Of frmTeachS)("佐藤").Visible)

        Main.menuRJyugyo_Click(Nothing, EventArgs.Empty)
        RightClick(NordaLix.My.Forms.frmRoomJA, NordaLix.My.Forms.frmRoomJA.Picture1(2))
        Main._menuClassJM_8.PerformClick()
        Main._menuClassJM_2.PerformClick()
        Main.menuLJyugyo_Click(Nothing, EventArgs.Empty)
        RightClick(NordaLix.My.Forms.frmLessonJA, NordaLix.My.Forms.frmLessonJA.Picture1(2))
        Main._menuClassJM_9.PerformClick()
        Main._menuClassJM_3.PerformClick()
        Assert.All(New Form() {Child(Of frmRoomJS)("理科室"), Child(Of frmRoomS)("理科室"), Child(Of frmLessonJS)("数学"), Child(Of frmLessonS)("数学")}, Sub(f) Assert.True(f.Visible))
    End Sub

    <Fact>
    Public Sub EscInTheRoomEditorOfAnElectiveRowKeepsItsRoom()
        Main.menuCJyugyo_Click(Nothing, EventArgs.Empty)
        Dim classes As frmClassJA = NordaLix.My.Forms.frmClassJA
        RightClick(classes, classes.Picture1(2))
        Main._menuClassJM_7.PerformClick()
        Dim cls = Child(Of frmClassJS)("2年1組")
        ' Row 1 is 2年1組's member of 選択A, in 理科室; its own lesson 数学 is in 普通教室.
        Assert.Equal({"選択", "選択A", "佐藤", "数学", "理科室"}, Row(cls.grdJyu, 1, 5))
        Invoke(cls, "grdJyu_DblClick", 4, 1)
        Assert.True(cls.comboR.Visible)
        Invoke(cls, "comboR_KeyPress", cls.comboR, New KeyPressEventArgs(ChrW(27)))
        Assert.Equal({2, 1}, {Sentaku(1).CRLT(2).intR, JUGYO(2).CRLT.intR})
        Assert.False(cls.comboR.Visible)
    End Sub

    ' 先生の詳細 of 佐藤: row 1 is 選択A's entry 2 (数学, 2年1組, 理科室), row 2 lesson 2, moved here
    ' to 国語 and 1年1組. Esc in the lesson, class and room editors of row 1 keeps the entry and
    ' records no step. A double-click focuses the grid first.
    <Fact>
    Public Sub EscInTheEditorsOfATeachersElectiveRowKeepsTheEntry()
        Main.menuTJyugyo_Click(Nothing, EventArgs.Empty)
        RightClick(NordaLix.My.Forms.frmTeachJA, NordaLix.My.Forms.frmTeachJA.Picture1(2))
        Main._menuClassJM_10.PerformClick()
        Dim tea = Child(Of frmTeachJS)("佐藤")
        Dim editors = {(2, tea.comboL, "ComboL_KeyPress"), (3, tea.comboC, "comboC_KeyPress"), (4, tea.comboR, "comboR_KeyPress")}
        For Each e In editors.Take(2)
            tea.grdJyu.Focus() : Invoke(tea, "grdJyu_DblClick", e.Item1, 2)
            e.Item2.SelectedIndex = 1
            Invoke(tea, e.Item3, e.Item2, New KeyPressEventArgs(ChrW(13)))
        Next
        Assert.Equal({1, 1, 1}, {JUGYO(2).CRLT.intL, JUGYO(2).CRLT.intC, JUGYO(2).CRLT.intR})
        Dim steps As Integer = TesuCNT
        For Each e In editors
            tea.grdJyu.Focus() : Invoke(tea, "grdJyu_DblClick", e.Item1, 1)
            Invoke(tea, e.Item3, e.Item2, New KeyPressEventArgs(ChrW(27)))
        Next
        Assert.Equal({2, 2, 2}, {Sentaku(1).CRLT(2).intL, Sentaku(1).CRLT(2).intC, Sentaku(1).CRLT(2).intR})
        Assert.Equal(steps, TesuCNT)
    End Sub

    <Fact>
    Public Sub LessonListAddsChangesAndRemovesLessons()
        Main.menuJyugyo_Click(Nothing, EventArgs.Empty)
        Dim f As frmJyugyo = NordaLix.My.Forms.frmJyugyo
        Application.DoEvents()
        ' A double-click on the blank last row adds a lesson; its editors fill it in.
        Edit(f, 2, 3, f.comboT, 2, "comboT_Leave")
        Edit(f, 3, 3, f.comboL, 2, "ComboL_Leave")
        Edit(f, 4, 3, f.comboC, 1, "comboC_Leave")
        Edit(f, 6, 3, f.ComboN, 2, "ComboN_Leave")
        Assert.Equal(3, gintJyugyo)
        Assert.Equal({"数学", "1", "2", "2", "1", "2"}, {JUGYO(3).strName, CStr(JUGYO(3).CRLT.intC), CStr(JUGYO(3).CRLT.intL), CStr(JUGYO(3).CRLT.intT), CStr(JUGYO(3).CRLT.intR), CStr(JUGYO(3).JYU.numMAX)})
        Assert.Equal({"数学", "佐藤", "数学", "1年1組", "普通教室", "2"}, Row(f.grdJyu, 3, 7).Skip(1).ToArray())
        Assert.Equal(3, gintNOKORI)
        Assert.Equal(5, f.grdJyu.RowCount)
        ' Changing lesson 1's teacher moves its placed period to 佐藤.
        Edit(f, 2, 1, f.comboT, 2, "comboT_Leave")
        Assert.Equal({2, 1, 0}, {JUGYO(1).CRLT.intT, InTeach(2).DDHH(1, 1).intNum(0), InTeach(1).DDHH(1, 1).intNum(0)})
        ' A period past the lesson's count is refused.
        Assert.Contains("指定した単位数を超えています", AnswerBoxes(DialogResult.OK, Sub() Invoke(f, "grdJyu_DblClick", 9, 2)))

        ' 授業削除: teachers, then subjects, then classes name the lessons removed.
        Dim teach As frmJTeachDSEL = NordaLix.My.Forms.frmJTeachDSEL
        Dim subj As frmJLessonDSEL = NordaLix.My.Forms.frmJLessonDSEL
        Dim cls As frmJClassDSEL = NordaLix.My.Forms.frmJClassDSEL
        Dim boxes As New List(Of String)
        f.grdJyu.ClearSelection()
        f.grdJyu(1, 2).Selected = True
        WhenShown(teach, Sub()
                             teach.chkSenPrn1(2).CheckState = CheckState.Checked
                             WhenShown(subj, Sub()
                                                 subj.chkSenPrn1(2).CheckState = CheckState.Checked
                                                 WhenShown(cls, Sub()
                                                                    cls.chkSenPrn1(2).CheckState = CheckState.Checked
                                                                    boxes = AnswerBoxes(DialogResult.OK, Sub() cls._comSenPrn1_0.PerformClick())
                                                                End Sub, Sub() subj._comSenPrn1_0.PerformClick())
                                             End Sub, Sub() teach._comSenPrn1_0.PerformClick())
                         End Sub, Sub() f.Command8.PerformClick())
        Assert.Contains("指定された条件の授業を削除します", boxes)
        Assert.Equal(2, gintJyugyo)
        Assert.Equal({"国語", "数学"}, {JUGYO(1).strName, JUGYO(2).strName})
        Assert.Equal({1, 0}, {JUGYO(2).CRLT.intC, InC(2, 1, 2)})
        Assert.Equal(4, f.grdJyu.RowCount)
        Assert.True(Main.Enabled)
    End Sub

    <Fact>
    Public Sub LessonIdTableIsWrittenToAFileAndReadBack()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "lesson_ids.txt")
        IO.File.Delete(path)
        Main.menuJyugyo_Click(Nothing, EventArgs.Empty)
        Dim ids As frmJID = NordaLix.My.Forms.frmJID
        Dim boxes As New List(Of String)
        ' The dialog opens on its first numbering method, as on a first run.
        SaveSetting(gconstRegName, "JID", "Opt1", "0")
        WhenLoaded(ids, Sub()
                           ' The exchange table, emptied first.
                           ids._Option1_5.Checked = True
                           AnswerBoxes(DialogResult.Yes, Sub() ids.ComDel.PerformClick())
                           ids.Text1.Text = "国語" : ids.Text2.Text = "国"
                           ids.ComTuika.PerformClick()
                           AnswerBoxes(DialogResult.Yes, Sub() ChooseFile(Main.CmnDialogSave, path, Sub() ids.ComPut.PerformClick()))
                           AnswerBoxes(DialogResult.Yes, Sub() ids.ComDel.PerformClick())
                           Assert.Equal(0, gintAtoBMAX)
                           ' A file that is not there is reported and reads nothing.
                           boxes = AnswerBoxes(DialogResult.Yes, Sub() ChooseFile(Main.CmnDialogOpen, path & ".none", Sub() ids.ComGet.PerformClick()))
                           AnswerBoxes(DialogResult.Yes, Sub() ChooseFile(Main.CmnDialogOpen, path, Sub() ids.ComGet.PerformClick()))
                           Assert.Equal({"国語", "国"}, {ids.grdAtoB(1, 1).Value, ids.grdAtoB(2, 1).Value})
                           ids._comSenPrn3_1.PerformClick()
                       End Sub, Sub() NordaLix.My.Forms.frmJyugyo.Command11.PerformClick())
        Assert.Equal({"国語=国"}, IO.File.ReadAllLines(path))
        Assert.Contains(path & ".none" & "ファイルが開けません。", boxes)
        Assert.Equal({"1", "国語", "国"}, {CStr(gintAtoBMAX), gstrAtoB(1, 1), gstrAtoB(1, 2)})
        ' The table is kept for the next opening.
        gintAtoBMAX = 0
        sJIDLoad()
        Assert.Equal({"1", "国語", "国"}, {CStr(gintAtoBMAX), gstrAtoB(1, 1), gstrAtoB(1, 2)})
        Assert.Equal("国語", JUGYO(1).strName)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub LetterCountTooLargeForANumberIsRefused()
        Dim ids As frmJID = NordaLix.My.Forms.frmJID
        Dim boxes As New List(Of String)
        Main.menuJyugyo_Click(Nothing, EventArgs.Empty)
        WhenLoaded(ids, Sub()
                           boxes = AnswerBoxes(DialogResult.OK, Sub()
                                                                    ids._TextLetter_0.Text = "123456"
                                                                    ids._comSenPrn3_1.PerformClick()
                                                                End Sub)
                       End Sub, Sub() NordaLix.My.Forms.frmJyugyo.Command11.PerformClick())
        Assert.Contains("文字数は１～９の範囲で指定してください", boxes)
        Assert.False(ids.Visible)
    End Sub

    <Fact>
    Public Sub LessonIdsAreBuiltFromTheTickedParts()
        ' すべてに上書き, every part unticked, as on a first run.
        SaveSetting(gconstRegName, "JID", "Opt1", "0")
        For Each k In {"chkJ0", "chkJ2", "chkJ4", "chkS0", "chkS2", "chkS5"} : SaveSetting(gconstRegName, "JID", k, "0") : Next
        Dim ids As frmJID = NordaLix.My.Forms.frmJID
        ' 科目名, then クラス名, then the text (the order they are ticked in), then 設定, in the window
        ' that the button opens.
        Dim tick = Sub(parts As CheckBox(), text As TextBox, open As Button)
                       WhenLoaded(ids, Sub()
                                          For Each part In parts : part.CheckState = CheckState.Checked : Next
                                          text.Text = "Ａ"
                                          ids._comSenPrn3_0.PerformClick()
                                      End Sub, Sub() open.PerformClick())
                   End Sub
        Main.menuJyugyo_Click(Nothing, EventArgs.Empty)
        tick({ids._chkJ_2, ids._chkJ_0, ids._chkJ_4}, ids.TextJ, NordaLix.My.Forms.frmJyugyo.Command11)
        Assert.Equal({"国語1年1組Ａ", "数学2年1組Ａ"}, {JUGYO(1).strName, JUGYO(2).strName})
        ' The electives' window: its own boxes, handler and setting routine.
        Main.menuSjyugyo_Click(Nothing, EventArgs.Empty)
        tick({ids._chkS_2, ids._chkS_0, ids._chkS_5}, ids.TextS, NordaLix.My.Forms.frmSJyugyo.Command11)
        Assert.Equal({"国語1年1組Ａ", "数学2年1組Ａ"}, {Sentaku(1).JName(1), Sentaku(1).JName(2)})
    End Sub

    <Fact>
    Public Sub ElectiveListAddsJumpsAndDeletesGroups()
        Main.menuSjyugyo_Click(Nothing, EventArgs.Empty)
        Dim f As frmSJyugyo = NordaLix.My.Forms.frmSJyugyo
        Application.DoEvents()
        ' 追加登録 of a blank group of two periods.
        Dim nm As frmSName = NordaLix.My.Forms.frmSName
        Dim boxes As New List(Of String)
        WhenLoaded(nm, Sub()
                           nm._TextName_0.Text = "選択B"
                           nm.ComboN.SelectedIndex = 2
                           nm.Check1.CheckState = CheckState.Checked
                           nm.ComboS.SelectedIndex = 0
                           boxes = AnswerBoxes(DialogResult.Yes, Sub() nm._Command1_1.PerformClick())
                       End Sub, Sub() f._Command3_1.PerformClick())
        Assert.Contains("先生・科目・クラス・教室の設定を行わずに空白の授業を追加しますか？", boxes(0))
        Assert.Equal({"2", "選択B", "2"}, {CStr(gintSJyugyo), Sentaku(2).strName, CStr(Sentaku(2).JYU.numMAX)})
        Assert.Equal(2, f.ComboS.SelectedIndex)

        ' 選択授業Jump back to the first group shows its rows.
        Dim jump As frmSSelect = NordaLix.My.Forms.frmSSelect
        WhenLoaded(jump, Sub()
                             jump.chkSenPrn3(1).Checked = True
                             jump._comSenPrn3_0.PerformClick()
                         End Sub, Sub() f._Command3_5.PerformClick())
        Assert.Equal(1, f.ComboS.SelectedIndex)
        Assert.Equal({"山田", "佐藤"}, {CStr(f.grdSJyu(2, 1).Value), CStr(f.grdSJyu(2, 2).Value)})

        ' 選択授業削除 of the group found by name; a name no group holds is reported.
        Dim del As frmSDelete = NordaLix.My.Forms.frmSDelete
        WhenLoaded(del, Sub()
                            ' The group on view comes ticked; the user unticks it and finds the other.
                            Dim ticks = CType(GetType(frmSDelete).GetField("chkSenPrn3", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(del), CheckBox())
                            Assert.Equal({CheckState.Checked, CheckState.Unchecked}, {ticks(1).CheckState, ticks(2).CheckState})
                            ticks(1).CheckState = CheckState.Unchecked
                            boxes = AnswerBoxes(DialogResult.OK, Sub() AnswerInput("音楽", Sub() del.Command6.PerformClick()))
                            AnswerInput("選択B", Sub() del.Command6.PerformClick())
                            boxes.AddRange(AnswerBoxes(DialogResult.OK, Sub() del._comSenPrn3_0.PerformClick()))
                        End Sub, Sub() f._Command3_2.PerformClick())
        Assert.Equal({"[音楽]を含む選択合同展開TT授業が見つかりませんでした", "指定の選択合同展開TT授業を削除します"}, boxes)
        Assert.Equal({"1", "選択A"}, {CStr(gintSJyugyo), Sentaku(1).strName})
        Assert.Equal({1, 1}, {InC(1, 2, 1), InC(2, 2, 1)})
    End Sub

    ' Selects rows f to t of column col of a lesson or elective grid, right-clicks the last (the
    ' grid's own mouse handler opens its menu) and clicks item, as a user does.
    Private Shared Sub GridMenu(ByVal grid As DataGridView, ByVal col As Integer, ByVal f As Integer, ByVal t As Integer, ByVal item As ToolStripItem)
        grid.ClearSelection()
        For r = f To t : grid(col, r).Selected = True : Next
        GetType(DataGridView).GetMethod("OnCellMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellMouseEventArgs(col, t, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
        item.PerformClick()
        CType(item.Owner, ToolStripDropDown).Close()
    End Sub

    <Fact>
    Public Sub LessonGridMenuPastesCellsAndRows()
        Main.menuJyugyo_Click(Nothing, EventArgs.Empty)
        Dim f As frmJyugyo = NordaLix.My.Forms.frmJyugyo
        Application.DoEvents()
        ' Lesson 1's 担当 cell copied onto lesson 2's makes 山田 its teacher.
        GridMenu(f.grdJyu, 2, 1, 1, Main.POPJCelCOPY)
        GridMenu(f.grdJyu, 2, 2, 2, Main.POPJCelPASTE)
        Assert.Equal({1, 1}, {JUGYO(2).CRLT.intT, InTeach(1).DDHH(1, 2).intNum(0)})
        ' Both lessons copied and pasted on the blank row below them are lessons 3 and 4.
        GridMenu(f.grdJyu, 1, 1, 2, Main.popJCOPY)
        GridMenu(f.grdJyu, 1, 3, 3, Main.popJPASTE)
        Assert.Equal({"4", "国語", "数学"}, {CStr(gintJyugyo), Trim(JUGYO(3).strName), Trim(JUGYO(4).strName)})
        Assert.Equal({"国語", "数学"}, {Row(f.grdJyu, 3, 2)(1), Row(f.grdJyu, 4, 2)(1)})
        Assert.Equal(6, f.grdJyu.RowCount)
    End Sub

    <Fact>
    Public Sub ElectiveGridPasteOfNothingKeepsTheElectivePlaced()
        Main.menuSjyugyo_Click(Nothing, EventArgs.Empty)
        Dim f As frmSJyugyo = NordaLix.My.Forms.frmSJyugyo
        Application.DoEvents()
        ' Nothing copied yet, as after the program's start.
        popupDEF1.PopJUGYOS = Nothing
        Dim boxes = AnswerBoxes(DialogResult.OK, Sub() GridMenu(f.grdSJyu, 1, 1, 1, Main.popSJPASTE))
        Assert.Equal({"行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。"}, boxes)
        Assert.Equal({1, 1, 2}, {InC(1, 2, 1), InC(2, 2, 1), Sentaku(1).JYU.intDnum(1)})
    End Sub

    <Fact>
    Public Sub ChosenElectivesAreTakenOffTheTimetable()
        Dim sel As frmSChoicee = NordaLix.My.Forms.frmSChoicee
        Dim boxes As New List(Of String)
        WhenLoaded(sel, Sub()
                            ' OK with nothing ticked asks again and keeps the dialog open.
                            boxes = AnswerBoxes(DialogResult.OK, Sub() sel._comSenPrn3_0.PerformClick())
                            Assert.True(sel.Visible)
                            sel.chkSenPrn3(1).CheckState = CheckState.Checked
                            boxes.AddRange(AnswerBoxes(DialogResult.OK, Sub() sel._comSenPrn3_0.PerformClick()))
                        End Sub, Sub() Main.menuSHITEIs5_Click(Nothing, EventArgs.Empty))
        Assert.Equal("選択合同展開ＴＴ授業が選択されていません。指定し直すときはＯＫをクリックしてください。", boxes(0))
        Assert.Equal("指定の選択合同展開ＴＴ授業を処理します", boxes.Last())
        Assert.Equal({0, 0, 0}, {CInt(Sentaku(1).JYU.intDnum(1)), InC(1, 2, 1), InC(2, 2, 1)})
        Assert.Equal(2, gintNOKORI)
    End Sub

    <Fact>
    Public Sub ElectiveTilesStayHiddenInTheTrial()
        ' The trial hides the tile list and the SchoolPack options, and opening the menu keeps
        ' them hidden.
        Main.menuSettei_Click(Nothing, EventArgs.Empty)
        Assert.Equal({False, False, True}, {Main.menuSjyugyoA.Available, Main.menuOptionSP.Available, Main.menuSjyugyo.Enabled})
    End Sub

    <Fact>
    Public Sub PlacementOptionsAndTheirSetsAreKeptForTheNextStart()
        ' What the start reads: option set 0 with no set named yet, and no afternoon rule.
        SaveSetting(gconstRegName, "USER", "gstrOptReg", "0")
        Try
            DeleteSetting(gconstRegName, "OPTION1")
        Catch ex As ArgumentException
        End Try
        gintOPTGOZEN = 0
        gintSIKO = 4
        Main.menuOption1_Click(Nothing, EventArgs.Empty)
        Dim opt As frmOption = NordaLix.My.Forms.frmOption
        Assert.True(opt._Option1_6.Checked)
        opt.CheckGOZEN.CheckState = CheckState.Checked
        opt._Option1_10.Checked = True
        Assert.Equal({"1", "10"}, {GetSetting(gconstRegName, "OPTION", "OPTGOZEN", ""), GetSetting(gconstRegName, "OPTION", "SIKO", "")})
        ' A day limit past the periods of a day is refused.
        opt.TextDAY.Text = "9"
        Assert.Equal({"時限数は１～一日の時限数までの範囲で指定してください"}, AnswerBoxes(DialogResult.OK, Sub() Invoke(opt, "TextDAY_Leave", opt.TextDAY, EventArgs.Empty)))
        ' Choosing an unnamed set asks for its name.
        AnswerInput("午前重視", Sub() opt._Option2_1.Checked = True)
        Assert.Equal({"1", "午前重視"}, {GetSetting(gconstRegName, "USER", "gstrOptReg", ""), GetSetting(gconstRegName, "OPTION1", "SetteiName", "")})
        opt.Close()
        Main.menuOption1_Click(Nothing, EventArgs.Empty)
        opt = NordaLix.My.Forms.frmOption
        Assert.Equal({"True", "午前重視", "True"}, {CStr(opt._Option2_1.Checked), opt._Option2_1.Text, CStr(opt.CheckGOZEN.Checked)})
    End Sub

    <Fact>
    Public Sub DisplayOptionsAreKeptAndTheMenusFollowThem()
        gintItteView = 0
        gintGuideMSG = 0
        Main.menuOptionV_Click(Nothing, EventArgs.Empty)
        Dim v As frmOptionV = NordaLix.My.Forms.frmOptionV
        ' The SchoolPack options stay out of reach in the trial.
        Assert.False(v.Command3.Visible)
        v.CheckItteVA.CheckState = CheckState.Checked
        Assert.Equal({"2", "True", "False"}, {GetSetting(gconstRegName, "OPTION", "ITTEVIEW", ""), CStr(Main.menuItteViewAll.Checked), CStr(Main.menuItteView.Checked)})
        v.CheckItteV.CheckState = CheckState.Checked
        Assert.Equal({"1", "False", "True"}, {GetSetting(gconstRegName, "OPTION", "ITTEVIEW", ""), CStr(Main.menuItteViewAll.Checked), CStr(Main.menuItteView.Checked)})
        v.CheckGuide.CheckState = CheckState.Checked
        Assert.Equal({"1", "0"}, {GetSetting(gconstRegName, "OPTION", "GUIDEMSG", ""), GetSetting(gconstRegName, "OPTION", "GUIDEMSGB", "")})
        ' A backup folder that cannot be written is reported.
        Dim bad As String = "/nonexistent_lesson_dir/バックアップ.ide"
        Assert.Equal({"指定された保存先にはバックアップファイルを書き出せません。権限なども確認して保存できる先を設定して下さい。"}, AnswerBoxes(DialogResult.OK, Sub() v.TextSavePath.Text = bad))
        Dim good As String = IO.Path.Combine(IO.Path.GetTempPath(), "lesson_backup.ide")
        Assert.Empty(AnswerBoxes(DialogResult.OK, Sub() v.TextSavePath.Text = good))
        Assert.Equal(good, GetSetting(gconstRegName, "OPTION", "SAVEPATH", ""))
        v.Close()
        Main.menuOptionV_Click(Nothing, EventArgs.Empty)
        v = NordaLix.My.Forms.frmOptionV
        Assert.Equal({True, True, True}, {v.CheckItteVA.Checked, v.CheckItteV.Checked, v.CheckGuide.Checked})
    End Sub

    ' A subject name column kept while its display is off stays off when the window loads, and
    ' the list chosen for the live display is kept for the next start.
    <Fact>
    Public Sub HiddenNameColumnAndLiveListChoiceAreKept()
        Dim kept As Integer() = {gintSSName, gintSINTYOK}
        gintSSName = -2
        gintSINTYOK = 1
        Try
            Main.menuOptionV_Click(Nothing, EventArgs.Empty)
            Dim v As frmOptionV = NordaLix.My.Forms.frmOptionV
            Assert.Equal({"True", "False", "-2"}, {CStr(v._Option3_2.Checked), CStr(v.CheckSSName.Checked), CStr(gintSSName)})
            v._Option2_0.Checked = True
            Assert.Equal({"2", "2"}, {CStr(gintSINTYOK), GetSetting(gconstRegName, "OPTION", "SINTYOK", "")})
            v.Close()
        Finally
            gintSSName = kept(0) : gintSINTYOK = kept(1)
        End Try
    End Sub

    <Fact>
    Public Sub AutomaticColoursFollowTheClassYears()
        Main.menuColor_Click(Nothing, EventArgs.Empty)
        Dim c As frmColor = NordaLix.My.Forms.frmColor
        c._Command1_0.PerformClick()
        Assert.Equal({glngNENColor(1), glngNENColor(2)}, {Class_Renamed(1).lngColor, Class_Renamed(2).lngColor})
        Assert.Equal({1, 1}, {gintCColorFlg, CInt(c.Check1.CheckState)})
        Dim tiles As frmClassA = NordaLix.My.Forms.frmClassA
        Assert.Equal(Drawing.ColorTranslator.FromOle(glngNENColor(2)).ToArgb(), tiles.Picture1(2).ForeColor.ToArgb())
        c._Command1_1.PerformClick()
        Assert.Equal({0, 0, 0}, {Class_Renamed(1).lngColor, Class_Renamed(2).lngColor, gintCColorFlg})
    End Sub

    <Fact>
    Public Sub InformationWindowShowsTheCountsAndIsToggled()
        If Not Main.menuView.Checked Then Main.menuView_Click(Nothing, EventArgs.Empty)
        Dim info As frmAutoReport = NordaLix.My.Forms.frmAutoReport
        info.frmAutoReport_Paint(info)
        Assert.Equal({"　授業: 基本 2 +　選択 1", "授業駒数: 4　(残り駒 1)"}, {info.Label2(5).Text, info.Label3(0).Text})
        ' The window follows a change on its next timer tick.
        AnswerBoxes(DialogResult.Yes, Sub() Main.menuJugyoDelNokori_Click(Nothing, EventArgs.Empty))
        Dim until As Date = Now.AddSeconds(5)
        While info.Label3(0).Text <> "授業駒数: 3　(残り駒 0)" AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.Equal("授業駒数: 3　(残り駒 0)", info.Label3(0).Text)
        Main.menuView_Click(Nothing, EventArgs.Empty)
        Assert.Equal({False, False}, {Main.menuView.Checked, info.Visible})
        Main.menuView_Click(Nothing, EventArgs.Empty)
        Assert.True(Main.menuView.Checked)
        Assert.True(NordaLix.My.Forms.frmAutoReport.Visible)
    End Sub

    <Fact>
    Public Sub MarkHelpShowsTheMarksAndIsToggled()
        Main.menuMKHelp_Click(Nothing, EventArgs.Empty)
        Dim marks As frmMark = NordaLix.My.Forms.frmMark
        Assert.True(Main.menuMKHelp.Checked)
        ' Each box holds its mark drawn to the box's size.
        Assert.All(marks.Picture2.Where(Function(p) p IsNot Nothing), Sub(p) Assert.Equal(p.ClientSize, p.Image.Size))
        Main.menuMKHelp_Click(Nothing, EventArgs.Empty)
        Assert.Equal({False, False}, {Main.menuMKHelp.Checked, marks.Visible})
    End Sub
End Class
