''' <summary>The information, list and detail windows, help, windows and exit.</summary>
Public Class ViewsTests
    <Fact>
    Sub TimetableInformationMenuClosesAndReopensTheReport()
        StartBehindCheck(CopyData("small.ide"))
        ' The report starts shown, so menuView starts checked; each click toggles the check mark
        ' together with whether frmAutoReport is an MDI child.
        Assert.True(Forms.mdi2010.menuView.Checked)
        Forms.mdi2010.menuView.PerformClick()
        Assert.False(Forms.mdi2010.menuView.Checked)
        Assert.DoesNotContain(Forms.mdi2010.MdiChildren, Function(c) c.Name = "frmAutoReport")
        Forms.mdi2010.menuView.PerformClick()
        Assert.True(Forms.mdi2010.menuView.Checked)
    End Sub

    <Fact>
    Sub ClassListPopupOpensTheClassTimetable()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuClass.PerformClick()
        ' A right button release on class tile 2 opens the popup for that class; _menuClassJM_1
        ' then opens its timetable, so lblClass reads 2.
        Raise(Forms.frmClassJA.Picture1(2), "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
        Forms.mdi2010._menuClassJM_1.PerformClick()
        Dim f As Form = Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmClassS")
        Assert.Equal(2, CInt(Val(CType(f, frmClassS).lblClass.Text)))
    End Sub

    <Fact>
    Sub TeacherTileDoubleClickOpensTheTeachersTimetable()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuTeach.PerformClick()
        ' The tile index is the teacher number, so double-clicking tile 2 opens teacher 2's
        ' timetable, as LblTeach shows.
        Raise(Forms.frmTeachA.Picture1(2), "OnDoubleClick", EventArgs.Empty)
        Dim f As Form = Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmTeachS")
        Assert.Equal(2, CInt(Val(CType(f, frmTeachS).LblTeach.Text)))
    End Sub

    <Fact>
    Sub SubjectTileDoubleClickOpensTheSubject()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuLesson.PerformClick()
        Raise(Forms.frmLessonA.Picture1(1), "OnDoubleClick", EventArgs.Empty)
        Dim f As Form = Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmLessonS")
        Assert.Equal(1, CInt(Val(CType(f, frmLessonS).lblLesson.Text)))
    End Sub

    <Fact>
    Sub TeachersLessonsListTheirLessons()
        StartBehindCheck(CopyData("small.ide"))
        定義.gintTNO = 2
        Forms.mdi2010.menuTJyugyo.PerformClick()
        Assert.Contains("T2", Forms.frmTeachJS.Text)
        ' The header row and teacher 2's two lessons.
        Assert.Equal(3, Forms.frmTeachJS.grdJyu.RowCount)
    End Sub

    <Fact>
    Sub LessonSettingCountsTheClassesLessons()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuJyugyo.PerformClick()
        ' subJCount(1) fills the labels for lesson 1, naming its class C1 and its teacher T1.
        Forms.frmJyugyo.subJCount(1)
        Assert.Equal("C1 の授業", Forms.frmJyugyo.lblC(0).Text)
        Assert.Equal("T1先生の授業", Forms.frmJyugyo.lblT(0).Text)
    End Sub

    <Fact>
    Sub MarkHelpMenuShowsAndClosesTheMarks()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuMKHelp.PerformClick()
        Assert.True(Forms.mdi2010.menuMKHelp.Checked)
        Forms.mdi2010.menuMKHelp.PerformClick()
        Assert.False(Forms.mdi2010.menuMKHelp.Checked)
    End Sub

    <Fact>
    Sub HelpWithoutTheGuideSaysSo()
        StartBehindCheck(CopyData("small.ide"))
        定義.gstrAplPath = Path.GetTempPath()
        Dim seen = Answering(AddressOf Forms.mdi2010.menuHelp.PerformClick, "OK")
        Assert.Contains(seen, Function(s) s.Contains("ヘルプ用のファイルが見つかりません"))
    End Sub

    <Fact>
    Sub WindowMenuCascadesAndExitClosesEverything()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuTeach.PerformClick()
        ' The report and the teacher list are both open, so cascading gives the two children
        ' different locations.
        Forms.mdi2010._windowitem_0.PerformClick()
        ' The children are read before exit so that their visibility can still be checked once the
        ' main window has closed.
        Dim kids = Forms.mdi2010.MdiChildren
        Assert.NotEqual(kids(0).Location, kids(1).Location)
        Forms.mdi2010.menuEnd.PerformClick()
        Assert.Empty(kids.Where(Function(c) c.Visible))
        Assert.False(Forms.mdi2010.Visible)
    End Sub
End Class
