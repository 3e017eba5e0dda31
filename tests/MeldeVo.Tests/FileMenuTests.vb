''' <summary>Open (menu, old .idd, recent files) and save as; an open replaces the timetable; 結合出力.</summary>
Public Class FileMenuTests
    <Fact>
    Sub OpenMenuLoadsTheTimetableAndListsItInRecentFiles()
        ' An empty command line starts with no file, so the data comes only through the open menu,
        ' whose file dialog gets ide.
        StartBehindCheck("")
        Dim ide As String = CopyData("small.ide")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, ide)
        Assert.Equal(3, CInt(定義.gintJyugyo))
        Assert.EndsWith("small.ide", Forms.mdi2010.Text)
        ' File menu item 8 is the first recent-file entry. Its path is also stored as Recent\1, a
        ' key that StartBehindCheck emptied beforehand.
        Assert.Equal(ide, Forms.mdi2010.menuFile.DropDownItems(8).Text)
        Assert.Equal(ide, GetSetting(TestRegName, "Recent", "1"))
    End Sub

    <Fact>
    Sub RecentFileReopensTheTimetable()
        StartBehindCheck("")
        Dim ide As String = CopyData("small.ide")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, ide)
        ' subInitTBL runs before the recent-file click, so gintClass of 2 can only come from the
        ' file being read again.
        subInitTBL()
        Forms.mdi2010.menuFile.DropDownItems(8).PerformClick()
        Assert.Equal(2, CInt(定義.gintClass))
        ' Entries from index 8 on are recent files. Count minus 9 equal to 1 means the reopened
        ' file is listed once, not added a second time.
        Assert.Equal(1, Forms.mdi2010.menuFile.DropDownItems.Count - 9)
    End Sub

    <Fact>
    Sub AnIddOpenedAfterAnIdeReplacesIt()
        StartBehindCheck("")
        Dim ide As String = CopyData("small.ide")
        Dim idd As String = CopyData("small.idd")
        ' The four table counts are joined into one string, so whole snapshots can be compared.
        Dim tables As Func(Of String) = Function() String.Join(",", 定義.gintClass, 定義.gintLesson, 定義.gintTeach, 定義.gintJyugyo)
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, idd, "OK")
        Dim iddOnly As String = tables()
        ' The first window of this open is answered "No", and the file dialog after it gets ide.
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, "No", ide)
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, idd, "OK")
        ' Equal snapshots show that the .idd read after the .ide leaves nothing of the .ide's
        ' tables behind.
        Assert.Equal(iddOnly, tables())
        ' The recent files are now the .idd and the .ide, each click moving its file to the top.
        Forms.mdi2010.menuFile.DropDownItems(9).PerformClick()
        ' The first click on item 9 reopens the .ide and moves it to the top. That puts the .idd
        ' at item 9, and its open needs the "OK" answer.
        Answering(AddressOf Forms.mdi2010.menuFile.DropDownItems(9).PerformClick, "OK")
        Assert.Equal(iddOnly, tables())
    End Sub

    <Fact>
    Sub OpenMenuReadsAnOldIddAsANewIde()
        StartBehindCheck("")
        Dim idd As String = CopyData("small.idd")
        ' seen holds each answered window's caption and message, which is how the notice text is
        ' checked.
        Dim seen = Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, idd, "OK")
        Assert.Contains(seen, Function(s) s.Contains("新しいファイル形式"))
        Assert.Equal("C2", Trim(定義.Class_Renamed(2).strName))
        Assert.Equal(2, CInt(定義.JUGYO(1).JYU.intDnum(2)))
        ' The name ends in .ide and the update flag is 1, so the read .idd stands as a new,
        ' unsaved .ide.
        Assert.Equal("small.ide", 定義.gstrDataFileName)
        Assert.Equal(1, CInt(定義.gintUpdateFlg))
    End Sub

    <Fact>
    Sub AFileThatIsNoTimetableGivesTheProgramsMessage()
        StartBehindCheck("")
        Dim bad As String = Path.Combine(Path.GetDirectoryName(CopyData("small.idd")), "bad.ide")
        File.WriteAllText(bad, "not a timetable" & vbCrLf)
        Dim seen = Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, bad, "OK")
        Assert.Contains(seen, Function(s) s.StartsWith("エラー:"))
        ' After the failed open, Save As is expected to stay disabled.
        Assert.False(Forms.mdi2010.menuSaveAs.Enabled)
        ' The .idd copy holds one comma-separated line and must give a message different from the
        ' .ide's.
        File.WriteAllText(Path.ChangeExtension(bad, ".idd"), "1,2,3,4,5,6,7,8,9,10,11,12,13,14" & vbCrLf)
        seen = Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, Path.ChangeExtension(bad, ".idd"), "OK")
        Assert.Contains(seen, Function(s) s.Contains("ファイルの形式が異なります"))
    End Sub

    <Fact>
    Sub SaveAsWritesAnIdeThatReadsBackUnchanged()
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        Dim saved As String = Path.Combine(Path.GetDirectoryName(ide), "saved.ide")
        Answering(AddressOf Forms.mdi2010.menuSaveAs.PerformClick, saved)
        Assert.EndsWith("saved.ide", Forms.mdi2010.Text)
        Dim again As String = Path.Combine(Path.GetDirectoryName(ide), "again.ide")
        Assert.Equal(0, funGetIdeFile(saved))
        Assert.Equal(0, funPutIdeFile(again))
        ' Only the first line, the time of saving, may differ.
        Assert.Equal(File.ReadAllLines(saved).Skip(1), File.ReadAllLines(again).Skip(1))
        Assert.Equal(File.ReadAllLines(ide).Skip(1), File.ReadAllLines(saved).Skip(1))
    End Sub

    <Fact>
    Sub CombineReadsASecondIdeOntoTheOpenOne()
        Dim ide As String = CopyData("a.ide")
        Dim second As String = CopyData("kanji.ide")
        StartBehindCheck(ide)
        Answering(AddressOf Forms.mdi2010.menuketuO.PerformClick, second)
        ' The second file's lessons, after a.ide's four, keep their own class, room, subject and
        ' teacher, and its first class's timetable holds its lesson on Monday, period 1.
        Dim combined As Func(Of String) = Function() String.Join(",", 定義.gintClass, 定義.gintJyugyo, 定義.InClass(4).DDHH(1, 1).intNum(1)) &
            String.Concat(From j In {5, 6, 7} Select "|" & String.Join(" ", Trim(定義.Class_Renamed(定義.JUGYO(j).CRLT.intC).strName),
                Trim(定義.Room(定義.JUGYO(j).CRLT.intR).strName), Trim(定義.Lesson(定義.JUGYO(j).CRLT.intL).strName), Trim(定義.Teach(定義.JUGYO(j).CRLT.intT).strName)))
        Dim expected As String = "5,7,5|１年１組 理科室 国語 山田|１年２組 音楽室 数学 佐藤|１年２組 音楽室 国語 佐藤"
        Assert.Equal(expected, combined())
        Assert.Equal("状況１： kanji.ideを結合しました", Forms.frmAutoReport.Label3(1).Text)
        Dim saved As String = Path.Combine(Path.GetDirectoryName(ide), "combined.ide")
        Answering(AddressOf Forms.mdi2010.menuSaveAs.PerformClick, saved)
        ' Saving and reopening must give the same string, so the combined tables survive a round
        ' trip through the file.
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, saved)
        Assert.Equal(expected, combined())
    End Sub

    <Fact>
    Sub CancelInTheCombineDialogChangesNothing()
        Dim ide As String = CopyData("a.ide")
        StartBehindCheck(ide)
        Dim seen = Answering(AddressOf Forms.mdi2010.menuketuO.PerformClick, "Cancel")
        ' Only the one prompt was seen. The class count of 3, lesson count of 4 and update flag of
        ' 0 are a.ide's values as loaded.
        Assert.Equal({"結合する時間割データファイル名を指定（入力）:"}, seen)
        Assert.Equal("3,4,0", String.Join(",", 定義.gintClass, 定義.gintJyugyo, 定義.gintUpdateFlg))
    End Sub
End Class
