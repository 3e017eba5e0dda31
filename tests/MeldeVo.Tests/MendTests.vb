''' <summary>Faults mended in 002: electives in an old .idd, unplaced periods in the band slide, and a cancelled Save As.</summary>
Public Class MendTests
    <Fact>
    Sub OldIddWithElectivesReadsEachElectiveAndItsPlacement()
        StartBehindCheck("")
        ' "OK" answers the notice that the open shows for the old .idd format.
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, CopyData("electives.idd"), "OK")
        Assert.Equal(2, CInt(定義.gintSJyugyo))
        Assert.Equal("S1", Trim(定義.Sentaku(1).strName))
        ' Group 1 holds two CRLT entries, and the second one's teacher index is 2.
        Assert.Equal(2, 定義.Sentaku(1).intCRLTMAX)
        Assert.Equal(2, 定義.Sentaku(1).CRLT(2).intT)
        Assert.Equal("L2", Trim(定義.Sentaku(2).JName(1)))
        ' Group 1, slot 1 stands on Tuesday, period 3, in class 1's timetable.
        Assert.Equal(2, CInt(定義.Sentaku(1).JYU.intDnum(1)))
        Assert.Equal(3, CInt(定義.Sentaku(1).JYU.intHnum(1)))
        ' The placement is checked twice: in the group's own JYU (day 2, hour 3) and in class 1's
        ' DDHH(2, 3) cell, which holds group number 1.
        Assert.Equal(1, CInt(定義.InClass(1).DDHH(2, 3).intNum(1)))
    End Sub

    <Fact>
    Sub BandSlideKeepsALessonsUnplacedPeriods()
        For Each kv In {({"Day", "2"}), ({"Hour", "3"}), ({"FD1", "0"}), ({"Start", "1"})}
            SaveSetting(TestRegName, "OBI", kv(0), kv(1))
        Next
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        ' Lesson 1 stands on Monday and Tuesday, period 1, and gets two more periods not placed.
        With 定義.JUGYO(1).JYU
            ' Periods 3 and 4 get day and hour 0, the state the later assertions treat as not
            ' placed. intJnum and intKnum take the period's index.
            .numMAX = 4
            For i As Short = 3 To 4
                .intDnum(i) = 0 : .intHnum(i) = 0 : .intHOPT(i) = 10 : .intJnum(i) = i : .intKnum(i) = i
            Next
        End With
        ' JUGYO(1) is changed after the file loads and before the band slide opens, so the window
        ' starts from the changed lesson.
        Forms.mdi2010.menuSASIKAE.PerformClick()
        Application.DoEvents()
        ' Monday's column and Tuesday's change places.
        Dim f As frmsasikae = Forms.frmsasikae
        ' This is the same drag as in BandSlideTests: PicY is split into two halves and pressed in
        ' the first, released in the second.
        Dim w As Integer = f.PicY.Width \ 2
        Raise(f.PicY, "OnMouseDown", Mouse(w \ 2, 5))
        Raise(f.PicY, "OnMouseUp", Mouse(w + w \ 2, 5))
        ' Command1(0) runs the slide, and s.ide answers its save dialog.
        Answering(AddressOf f._Command1_0.PerformClick, Path.Combine(Path.GetDirectoryName(ide), "s.ide"))

        ' numMAX is still 4 after the slide, so the two added periods are kept.
        Assert.Equal(4, 定義.JUGYO(1).JYU.numMAX)
        ' Lesson 3's one period was not placed either, and stays.
        Assert.Equal(1, 定義.JUGYO(3).JYU.numMAX)
        ' Lesson 1's two unplaced periods are two single remaining pieces.
        Dim pieces = Enumerable.Range(1, AIgogo.NOKORI(0).intNum).Select(Function(n) AIgogo.NOKORI(n)).Where(Function(k) k.Ktype = 0 AndAlso k.intNum = 1).ToList()
        Assert.Equal(2, pieces.Count)
        Assert.All(pieces, Sub(k) Assert.Equal(1, k.intLEN))
    End Sub

    <Fact>
    Sub CancelInSaveAsLeavesTheOpenFileAsItWas()
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        ' The bytes are read first, and the flag is set to 1. A cancelled Save As must leave both
        ' the file and the flag as they were.
        Dim before As Byte() = File.ReadAllBytes(ide)
        定義.gintUpdateFlg = 1
        Answering(AddressOf Forms.mdi2010.menuSaveAs.PerformClick, "Cancel")
        Assert.Equal(before, File.ReadAllBytes(ide))
        Assert.Equal(1, CInt(定義.gintUpdateFlg))
    End Sub

    <Fact>
    Sub TeacherSearchFindsTheTeachersFirstLesson()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuJyugyo.PerformClick()
        Dim f As frmJyugyo = Forms.frmJyugyo
        f._Command4_0.PerformClick()
        ' T1, the first name in the picker, teaches lesson 1.
        Answering(Sub() Raise(f.Picture3, "OnMouseUp", Mouse(8, 2)))
        Assert.True(f.grdJyu.Item(2, 1).Selected)
    End Sub

    <Fact>
    Sub FullWidthOnAShortOverviewKeepsOneRow()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuITIRAN.PerformClick()
        Dim f As frmTenall2 = Forms.frmTenall2
        ' The window is set to normal state so its Height can be set. Leaving 40 pixels under
        ' TableLayoutPanel2 is expected to give YMAX of 1 after Command9.
        f.WindowState = FormWindowState.Normal
        f.Height = f.TableLayoutPanel2.Bottom + 40
        f.Command9.PerformClick()
        Assert.Equal(1, f.YMAX)
    End Sub

    <Fact>
    Sub BandSlideAsksAgainAfterCancelInTheClosingPrompt()
        For Each kv In {({"Day", "2"}), ({"Hour", "3"}), ({"FD1", "0"}), ({"Start", "1"})}
            SaveSetting(TestRegName, "OBI", kv(0), kv(1))
        Next
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        Forms.mdi2010.menuSASIKAE.PerformClick()
        Dim f As frmsasikae = Forms.frmsasikae
        Application.DoEvents()
        Dim w As Integer = f.PicY.Width \ 2
        Raise(f.PicY, "OnMouseDown", Mouse(w \ 2, 5))
        Raise(f.PicY, "OnMouseUp", Mouse(w + w \ 2, 5))
        Answering(AddressOf f.Close, "Cancel")
        Answering(AddressOf f.Close, "Yes", Path.Combine(Path.GetDirectoryName(ide), "c.ide"))
        ' Class 2's lesson moved from Monday to Tuesday.
        Assert.Equal(2, CInt(定義.JUGYO(2).JYU.intDnum(1)))
    End Sub

    <Fact>
    Sub TeachersLessonsHeaderRowDoubleClickOpensNothing()
        StartBehindCheck(CopyData("small.ide"))
        定義.gintTNO = 2
        Forms.mdi2010.menuTJyugyo.PerformClick()
        Dim g As DataGridView = Forms.frmTeachJS.grdJyu
        ' OnCellMouseDoubleClick is called through reflection with column 1, row 0, local point
        ' (1, 1) and a click count of 2.
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellMouseEventArgs(1, 0, 1, 1, Mouse(1, 1, 2))})
        Assert.DoesNotContain(Forms.mdi2010.MdiChildren, Function(c) c.Name = "frmJyugyo" OrElse c.Name = "frmSJyugyo")
    End Sub

    <Fact>
    Sub TeachersLessonsKeepTheSavedColumnWidths()
        StartBehindCheck(CopyData("small.ide"))
        ' The stored widths are 900 for column 0 and 1200 for columns 1 to 5, and the grid shows
        ' them as 60 and 80. That is each value divided by 15: 900 / 15 = 60 and 1200 / 15 = 80.
        SaveSetting(TestRegName, "TSIZE", "COLW00", "900")
        For c As Integer = 1 To 5
            SaveSetting(TestRegName, "TSIZE", "COLW0" & c, "1200")
        Next
        Forms.mdi2010.menuTJyugyo.PerformClick()
        Dim g As DataGridView = Forms.frmTeachJS.grdJyu
        Assert.Equal({60, 80, 80, 80, 80, 80}, Enumerable.Range(0, 6).Select(Function(c) g.Columns(c).Width).ToArray())
    End Sub

    <Fact>
    Sub SubjectTilesAnswerTheColourBoxAfterMinimising()
        StartBehindCheck(CopyData("small.ide"))
        定義.gintLColorFlg = 0
        Forms.mdi2010.menuLesson.PerformClick()
        Dim f As frmLessonA = Forms.frmLessonA
        ' Minimising and restoring happen before Check2 is ticked, and the box that follows still
        ' gets the "No" answer.
        f.WindowState = FormWindowState.Minimized
        f.WindowState = FormWindowState.Normal
        Answering(Sub() f.Check2.CheckState = CheckState.Checked, "No")
        Assert.Equal(1, CInt(定義.gintLColorFlg))
    End Sub

    <Fact>
    Sub ARecentTimetableThatIsGoneOpensNothing()
        StartBehindCheck("")
        Dim ide As String = CopyData("small.ide")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, ide)
        ' The file is deleted only after the open has put it in the recent list.
        File.Delete(ide)
        Dim seen = Answering(AddressOf Forms.mdi2010.menuFile.DropDownItems(8).PerformClick, "OK")
        Assert.Contains(seen, Function(s) s.Contains("ファイルが見つかりません"))
        Assert.EndsWith("(エラー)", Forms.mdi2010.Text)
        Assert.False(Forms.mdi2010.menuSaveAs.Enabled)
        ' With its folder gone too, a retry that fails again asks again.
        Directory.Delete(Path.GetDirectoryName(ide))
        ' With the folder gone, three windows appear in turn and are answered "Yes", "No" and
        ' "OK". The title still ends with the error marker.
        seen = Answering(AddressOf Forms.mdi2010.menuFile.DropDownItems(8).PerformClick, "Yes", "No", "OK")
        Assert.Equal(3, seen.Count)
        Assert.EndsWith("(エラー)", Forms.mdi2010.Text)
    End Sub

    <Fact>
    Sub ATimetableSavedInTheAfternoonShowsItsTime()
        StartBehindCheck("")
        Dim ide As String = CopyData("small.ide")
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        ' Reading and writing in the same single-byte encoding keeps every byte except the
        ' replaced quoted time.
        File.WriteAllText(ide, File.ReadAllText(ide, latin1).Replace("""11:47:13""", """15:30:00"""), latin1)
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, ide)
        Assert.EndsWith("15:30:00", Forms.frmAutoReport.Label1(2).Text)
        ' An old .idd takes the time its file was written.
        Dim idd As String = CopyData("small.idd")
        ' The .idd's last write time is set to 15:30:00, and the report's Label1(2) must end with
        ' that time.
        File.SetLastWriteTime(idd, New DateTime(2026, 12, 14, 15, 30, 0))
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, idd, "OK")
        Assert.EndsWith("15:30:00", Forms.frmAutoReport.Label1(2).Text)
    End Sub

    <Fact>
    Sub TechnicalCollegeLevelShowsInTheSubjectAndClassDetails()
        ' Every school field as NordaLix's base settings write it with 高専 ticked: 高 at position 4.
        Dim ide As String = CopyData("small.ide")
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("shift_jis")
        ' Replace changes every occurrence of the blank field. Writing back in Shift_JIS keeps the
        ' other full-width characters as they were read.
        File.WriteAllText(ide, File.ReadAllText(ide, sjis).Replace("""　　　　　　""", """　　　高　　"""), sjis)
        StartBehindCheck(ide)
        Forms.mdi2010.menuLesson.PerformClick()
        ' Double-clicking subject tile 1 must open exactly one frmLessonS, with OptGaku(3)
        ' checked.
        Raise(Forms.frmLessonA.Picture1(1), "OnDoubleClick", EventArgs.Empty)
        Assert.True(Forms.mdi2010.MdiChildren.OfType(Of frmLessonS).Single()._OptGaku_3.Checked)
        Forms.mdi2010.menuClass.PerformClick()
        ' A right-button mouse-up on class tile 1, followed by menu item ClassJM(1), opens the
        ' class details window.
        Raise(Forms.frmClassJA.Picture1(1), "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
        Forms.mdi2010._menuClassJM_1.PerformClick()
        Assert.True(Forms.mdi2010.MdiChildren.OfType(Of frmClassS).Single()._OptGaku_3.Checked)
    End Sub

    <Fact>
    Sub ACombineThatFailsLeavesNoFileOpen()
        Dim ide As String = CopyData("a.ide")
        StartBehindCheck(ide)
        ' A file of another format: its first line is no timetable header.
        Dim other As String = Path.Combine(Path.GetDirectoryName(ide), "other.ide")
        ' A fresh GUID marks the file, so its temporary copy can be told apart from other tmp
        ' files.
        Dim mark As String = Guid.NewGuid().ToString("N")
        File.WriteAllText(other, "1,0,0,""" & mark & """,""x"",0" & vbCrLf)
        Answering(AddressOf Forms.mdi2010.menuketuO.PerformClick, other, "OK")
        ' The copy of it that the combine read is closed again: it opens for writing.
        Dim copy As String = Directory.GetFiles(Path.GetTempPath(), "tmp*.tmp").Single(Function(f) File.Exists(f) AndAlso New FileInfo(f).Length < 100 AndAlso File.ReadAllText(f).Contains(mark))
        File.Open(copy, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Sub ClassesAddedAfterASpecialRoomNameTheirOwnRooms()
        StartBehindCheck(CopyData("small.ide"))
        ' The special room is added before any class.
        subAddRoom("理科室")
        ' Two classes of year 1, then the junior-high and high-school years with one class each.
        subMakeClassRoom(1, 2, "年", 1, 1)
        subMakeClassRoomTK(1, 1, "-", 1, 1)
        ' Classes 3 to 10 are the eight added ones. Each one's intRoom must point to a room with
        ' the same name as the class.
        Assert.Equal(10, CInt(定義.gintClass))
        Assert.All(Enumerable.Range(3, 8), Sub(c) Assert.Equal(Trim(定義.Class_Renamed(c).strName), Trim(定義.Room(定義.Class_Renamed(c).intRoom).strName)))
    End Sub

    <Fact>
    Sub ADamagedIdeOnTheCommandLineOpensNothing()
        Dim bad As String = Path.Combine(Path.GetDirectoryName(CopyData("small.ide")), "bad.ide")
        File.WriteAllText(bad, "not a timetable" & vbCrLf)
        ' The "OK" passed to StartBehindCheck answers the error box shown during subMainStart.
        StartBehindCheck(bad, "OK")
        Assert.DoesNotContain(Forms.mdi2010.MdiChildren, Function(f) f.Name = "frmAutoReport")
        ' gintModeFLG stays at the 0 that StartBehindCheck set. The title is expected to end in
        ' the full-width error marker, unlike the half-width one after a failed recent-file open.
        Assert.Equal(0, CInt(定義.gintModeFLG))
        Assert.EndsWith("（エラー）", Forms.mdi2010.Text)
    End Sub
End Class
