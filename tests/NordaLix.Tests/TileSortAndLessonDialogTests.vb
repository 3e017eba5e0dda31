Imports System.Reflection

' The jobs that open the tile, sort, check-view and lesson dialogs, run on start.ide loaded as a
' command-line file is, behind the trial check (AppHarness). Modal dialogs are answered from inside
' their modal loop.
Public Class TileSortAndLessonDialogTests
    Implements IDisposable

    ''' <summary>
    ''' KeepSettings runs as each test instance is built, and its Action is called last in Dispose,
    ''' after the children close.
    ''' </summary>
    Private ReadOnly putBack As Action = KeepSettings()

    Public Sub New()
        ' xUnit builds a new instance for every test, so each test starts with start.ide opened
        ' again, whatever the previous test changed.
        OpenIde("start.ide")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
    End Sub

    ''' <summary>
    ''' Appends one selective lesson. It has class, room, subject and teacher all set to 1, the mark
    ''' "○" in jFlg(0), and one unit on day d, period h, with intHOPT 40. For example, with
    ''' gintSJyugyo at 0, AddSentaku("選択A", 2, 2) fills Sentaku(1) for day 2, period 2, and leaves a
    ''' blank Sentaku(2).
    ''' </summary>
    Private Shared Sub AddSentaku(name As String, d As Integer, h As Integer)
        gintSJyugyo += 1
        ' ReDim Preserve keeps the earlier entries. Sizing to gintSJyugyo + 1 leaves one spare
        ' slot after the last lesson, and the next line fills that slot with a fresh record.
        ReDim Preserve Sentaku(gintSJyugyo + 1)
        Sentaku(gintSJyugyo + 1) = New tblGOUDO(True)
        Sentaku(gintSJyugyo) = New tblGOUDO(True)
        With Sentaku(gintSJyugyo)
            .intNum = gintSJyugyo
            ' The lesson gets a clone of gintKihon.iNM rather than the same object as the default.
            .iOPT.iNM = gintKihon.iNM.Clone
            .strName = name
            .intCRLTMAX = 1
            .CRLT(1).intC = 1 : .CRLT(1).intR = 1 : .CRLT(1).intL = 1 : .CRLT(1).intT = 1
            .CRLT(1).jFlg(0) = "○"c
            .JYU.numMAX = 1
            .JYU.intJnum(1) = 1 : .JYU.intKnum(1) = 1 : .JYU.intHOPT(1) = 40
            .JYU.intDnum(1) = d : .JYU.intHnum(1) = h
        End With
    End Sub

    <Fact>
    Public Sub ClassTilesAddOpenColourAndSort()
        RyakFLGC = 0
        Dim main As mdi2019 = NordaLix.My.Forms.mdi2019
        main.menuTAIRUC_Click(Nothing, EventArgs.Empty)
        Application.DoEvents()
        Dim tiles As frmClassA = NordaLix.My.Forms.frmClassA
        Assert.True(tiles.Picture1(1).Visible)

        ' Command2 adds a class, so gintClass goes from 1 to 2 and a second tile is shown.
        tiles.Command2_Click(tiles.Command2, EventArgs.Empty)
        Assert.Equal(2, gintClass)
        Assert.True(tiles.Picture1(2).Visible)

        tiles.P1DblClick(1)
        ' The detail window is found among the MDI children by form name, and then by the class
        ' number in lblClass, which is read late-bound through CObj.
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmClassS" AndAlso Val(CObj(f).lblClass.Text) = 1)

        ' As an OLE colour, 255 is pure red, because OLE colours store the red byte lowest.
        ' Ticking Check2 sets gintCColorFlg to 1 and paints the tile's text in the class colour,
        ' which is compared as ARGB.
        Class_Renamed(1).lngColor = 255
        tiles.Check2.CheckState = CheckState.Checked
        Assert.Equal(1, gintCColorFlg)
        Assert.Equal(Drawing.ColorTranslator.FromOle(255).ToArgb(), tiles.Picture1(1).ForeColor.ToArgb())

        Dim sort As frmCSort = NordaLix.My.Forms.frmCSort
        ' The last delegate opens the sort dialog modally, and the middle one runs while it is
        ' shown. It ticks box 2 and presses _comSenPrn3_0, which ends the modal loop.
        WhenShown(sort, Sub()
                            sort.chkSenPrn3(2).CheckState = CheckState.Checked
                            sort._comSenPrn3_0.PerformClick()
                        End Sub, Sub() CallHandler(tiles, "Command4_Click"))
        ' The new class, named 新規, moves to first place and 1年1組 from start.ide moves to second.
        ' JUGYO(1) pointed at class 1, and its intC now reads 2, so lessons follow the
        ' renumbering.
        Assert.Equal({"新規", "1年1組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intC)
    End Sub

    <Fact>
    Public Sub ExamClassDetailShowsExamsOfEachPeriod()
        Class_Renamed(1).strName = "1年試験時間割"
        AddSentaku("国語試験", 2, 1)
        Dim pic As New PictureBox With {.Tag = 1}
        ' Picture1_DoubleClick is not public on frmTestV, so it is called through reflection. A
        ' PictureBox whose Tag is 1 stands in as the sender and picks class 1.
        GetType(frmTestV).GetMethod("Picture1_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(NordaLix.My.Forms.frmTestV, New Object() {pic, EventArgs.Empty})

        ' Single fails when no detail window is open or when more than one is.
        Dim detail As frmClassT = NordaLix.My.Forms.mdi2019.MdiChildren.OfType(Of frmClassT).Single()
        Assert.Equal(1, Val(detail.lblClass.Text))
        ' Cell (1,1) holds the subject from start.ide and cell (2,1) holds the exam added on day
        ' 2, period 1. Cell (2,2) stays empty.
        Assert.Equal({"国語", "国語試験", ""}, {detail.grdTest.Item(1, 1).Value, detail.grdTest.Item(2, 1).Value, detail.grdTest.Item(2, 2).Value})
        ' The tooltip shows the teacher's name, and AddSentaku always uses teacher 1.
        Assert.Equal("山田", detail.grdTest.Item(2, 1).ToolTipText)
    End Sub

    <Fact>
    Public Sub RoomCheckViewListsTheRoomsLessons()
        AddSentaku("選択A", 2, 2)
        ' The sender's Tag of 1 picks room 1, and that room's check view opens as an MDI child.
        NordaLix.My.Forms.frmRoomJA.Picture1_DoubleClick(New PictureBox With {.Tag = 1}, EventArgs.Empty)
        Dim view As frmRoomJS = NordaLix.My.Forms.mdi2019.MdiChildren.OfType(Of frmRoomJS).Single()
        ' The expected three rows put the added selective lesson in row 1 and the start.ide lesson
        ' in row 2. The last column's text is formatted with a leading space.
        Assert.Equal(3, view.grdJyu.RowCount)
        Assert.Equal("選択A", view.grdJyu.Item(1, 1).Value)
        Assert.Equal({"国語", "国語", "1年1組", "山田", " 1"}, {view.grdJyu.Item(0, 2).Value, view.grdJyu.Item(2, 2).Value, view.grdJyu.Item(3, 2).Value, view.grdJyu.Item(4, 2).Value, view.grdJyu.Item(5, 2).Value})
    End Sub

    <Fact>
    Public Sub SubjectCheckViewListsTheSubjectsLessons()
        NordaLix.My.Forms.frmLessonJA.Picture1_DoubleClick(New PictureBox With {.Tag = 1}, EventArgs.Empty)
        Dim view As frmLessonJS = NordaLix.My.Forms.mdi2019.MdiChildren.OfType(Of frmLessonJS).Single()
        ' No selective lesson is added here, so the grid has one row fewer than the room view.
        Assert.Equal(2, view.grdJyu.RowCount)
        Assert.Equal({"1年1組", "普通教室", "山田"}, {view.grdJyu.Item(2, 1).Value, view.grdJyu.Item(3, 1).Value, view.grdJyu.Item(4, 1).Value})
    End Sub

    <Fact>
    Public Sub SelectiveLessonSortMovesTheChosenOneFirst()
        ' 選択A sits on day 1 and 選択B on day 2. Sorting with box 2 ticked puts B first, and intNum
        ' is renumbered to match the new positions.
        AddSentaku("選択A", 1, 2)
        AddSentaku("選択B", 2, 2)
        Dim sort As frmSSort = NordaLix.My.Forms.frmSSort
        WhenShown(sort, Sub()
                            sort.chkSenPrn3(2).CheckState = CheckState.Checked
                            sort._comSenPrn3_0.PerformClick()
                        End Sub, Sub() CallHandler(NordaLix.My.Forms.frmSentakuA, "Command4_Click"))
        Assert.Equal({"選択B", "選択A"}, {Sentaku(1).strName, Sentaku(2).strName})
        Assert.Equal({1, 2}, {Sentaku(1).intNum, Sentaku(2).intNum})
    End Sub

    <Fact>
    Public Sub TeacherSortRenumbersTheLessons()
        Dim tiles As frmTeachA = NordaLix.My.Forms.frmTeachA
        ' Command2 adds teacher 2, who is named 佐藤 on the next line. After the sort, 佐藤 comes
        ' first, so the start.ide lesson taught by 山田 now points at teacher 2.
        tiles.Command2_Click(tiles.Command2, EventArgs.Empty)
        Teach(2).strName = "佐藤"
        Dim sort As frmTSort = NordaLix.My.Forms.frmTSort
        WhenShown(sort, Sub()
                            sort.chkSenPrn3(2).CheckState = CheckState.Checked
                            sort._comSenPrn3_0.PerformClick()
                        End Sub, Sub() CallHandler(tiles, "Command4_Click"))
        Assert.Equal({"佐藤", "山田"}, {Teach(1).strName, Teach(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intT)
    End Sub

    <Fact>
    Public Sub TeacherOptionIsSetForTheTickedTeachers()
        ' optRENZOK is cleared first, so the 1 checked at the end proves the option dialog set it.
        Teach(1).optRENZOK = 0
        CallHandler(NordaLix.My.Forms.frmTeachA, "Command7_Click")
        Dim sel As frmTeachOPTSel = NordaLix.My.Forms.frmTeachOPTSel
        sel._selOpt_1.Checked = True
        Dim opt As frmTeachOPTSet = NordaLix.My.Forms.frmTeachOPTSet
        ' Choosing option 1 and pressing _comKekaNokori_0 opens frmTeachOPTSet modally. Inside it,
        ' teacher 1 is ticked and _comSenPrn1_0 is pressed.
        WhenShown(opt, Sub()
                           opt.chkSenPrn1(1).CheckState = CheckState.Checked
                           opt._comSenPrn1_0.PerformClick()
                       End Sub, Sub() sel._comKekaNokori_0.PerformClick())
        Assert.Equal(1, Teach(1).optRENZOK)
    End Sub

    <Fact>
    Public Sub UnitCountOfTheChosenSubjectsLessonsChanges()
        Dim subj As frmJTLessonSEL = NordaLix.My.Forms.frmJTLessonSEL
        Dim cls As frmJTClassSEL = NordaLix.My.Forms.frmJTClassSEL
        ' The menu opens subject selection, whose answer enters 4 units, ticks subject 1 and
        ' presses OK. The class selection that follows is answered by the outer call, which ticks
        ' class 1. The new count lands in gintKTANI(1) and as four units of JUGYO(1).
        WhenShown(cls, Sub()
                           cls.chkSenPrn1(1).CheckState = CheckState.Checked
                           cls._comSenPrn1_0.PerformClick()
                       End Sub,
                  Sub() WhenShown(subj, Sub()
                                            subj.TextTani.Text = "4"
                                            subj.chkSenPrn1(1).CheckState = CheckState.Checked
                                            subj._comSenPrn1_0.PerformClick()
                                        End Sub, Sub() NordaLix.My.Forms.mdi2019.menuJugyoJisuJ_Click(Nothing, EventArgs.Empty)))
        Assert.Equal(4, gintKTANI(1))
        Assert.Equal(4, JUGYO(1).JYU.numMAX)
    End Sub

    <Fact>
    Public Sub LessonsOfTheMarkedPeriodAreDeleted()
        ' JUGYO gets two copies of lesson 1. Lesson 2 is moved to day 2, period 2, and JUGYO(3)
        ' lies past gintJyugyo = 2 as a spare slot.
        ReDim Preserve JUGYO(3)
        JUGYO(2) = JUGYO(1).Clones
        JUGYO(2).JYU.intDnum(1) = 2 : JUGYO(2).JYU.intHnum(1) = 2
        JUGYO(3) = JUGYO(1).Clones
        gintJyugyo = 2
        Dim del As frmJDHDel = NordaLix.My.Forms.frmJDHDel
        WhenShown(del, Sub()
                           ' A left button release at (1,1) marks a period. Pressing Command4 then
                           ' deletes the lessons there: lesson 1 goes, and lesson 2, on day 2,
                           ' period 2, moves down into slot 1.
                           del.Picture1_MouseUp(del.Picture1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                           del.Command4.PerformClick()
                       End Sub, Sub() NordaLix.My.Forms.mdi2019.menuJugyoDel3_Click(Nothing, EventArgs.Empty))
        Assert.Equal(1, gintJyugyo)
        Assert.Equal({2, 2}, {CInt(JUGYO(1).JYU.intDnum(1)), CInt(JUGYO(1).JYU.intHnum(1))})
        ' The main window must be enabled again once the dialog has closed.
        Assert.True(NordaLix.My.Forms.mdi2019.Enabled)
    End Sub

    <Fact>
    Public Sub LessonWizardMakesTheLessonsOfItsRows()
        ' Both lesson counts are cleared, so the lesson the wizard makes is the first and
        ' gintJyugyo ends at 1.
        gintJyugyo = 0
        gintSJyugyo = 0
        Class_Renamed(1).strZoku1 = gstrNEN(1)
        ReDim prin.WKintPrnOptTeach(2) : prin.WKintPrnOptTeach(0).iNum = 1 : prin.WKintPrnOptTeach(1).iNum = 1
        ReDim prin.WKintPrnOptLesson(2) : prin.WKintPrnOptLesson(0).iNum = 1 : prin.WKintPrnOptLesson(1).iNum = 1
        ' gintKTANI(1) = 2 is what gives the new lesson two units (numMAX 2).
        ReDim gintKTANI(2) : gintKTANI(1) = 2
        Dim wiz As frmSetteiWZ2 = NordaLix.My.Forms.frmSetteiWZ2
        Dim cls As frmKClassSEL = NordaLix.My.Forms.frmKClassSEL
        Dim row As Object = Nothing
        ' The wizard opens only over the main window alone.
        NordaLix.My.Forms.mdi2019.Show()
        ' The class step of [追加], after the teacher and subject steps, appends the wizard's row.
        WhenShown(wiz, Sub()
                           WhenShown(cls, Sub()
                                              cls.chkSenPrn1(1).CheckState = CheckState.Checked
                                              cls._comSenPrn1_0.PerformClick()
                                          End Sub, Sub() cls.ShowDialog(NordaLix.My.Forms.mdi2019))
                           row = wiz.grdJyu.Item(0, 1).Value
                           wiz.Command1.PerformClick()
                       End Sub, Sub() NordaLix.My.Forms.mdi2019.menuKantanJ_Click(Nothing, EventArgs.Empty))
        Assert.Equal("国語", row)
        Assert.Equal(1, gintJyugyo)
        Assert.Equal({1, 1, 1, 2}, {JUGYO(1).CRLT.intC, JUGYO(1).CRLT.intL, JUGYO(1).CRLT.intT, JUGYO(1).JYU.numMAX})
    End Sub
End Class
