''' <summary>The room, class-lesson and elective windows that 002 opens.</summary>
Public Class RoomClassElectiveViewsTests
    ''' <summary>Whether a cell of the room grid (day d, period h) holds drawn text.</summary>
    Private Function CellHasText(ByVal f As frmRoomS, ByVal d As Integer, ByVal h As Integer) As Boolean
        Dim bmp As Bitmap = CType(f.Picture1.Image, Bitmap)
        Dim w As Integer = bmp.Width \ 定義.gintDay, ht As Integer = bmp.Height \ 定義.gintHour
        For x As Integer = (d - 1) * w + 2 To d * w - 3
            For y As Integer = (h - 1) * ht + 2 To h * ht - 3
                If bmp.GetPixel(x, y).A > 0 AndAlso bmp.GetPixel(x, y).GetBrightness() < 0.3 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Sub RoomTileOpensTheRoomsTimetableWithItsLessons()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuRoom.PerformClick()
        Raise(Forms.frmRoomA.Picture1(1), "OnDoubleClick", EventArgs.Empty)
        Dim f As frmRoomS = CType(Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmRoomS"), frmRoomS)
        Assert.Equal(1, CInt(Val(f.lblRoom.Text)))
        Assert.Equal("教室(施設)の詳細（C1)", f.Text)
        ' The lesson view: lesson 1 stands in room 1 on Monday and Tuesday, period 1, only.
        If 定義.Room(1).iLock Mod 10 = 0 Then f.Command2.PerformClick()
        Assert.True(CellHasText(f, 1, 1))
        Assert.True(CellHasText(f, 2, 1))
        Assert.False(CellHasText(f, 1, 2))
        ' Moved by the program, the lesson shows in its new cell on the next repaint.
        定義.JUGYO(1).JYU.intHnum(2) = 3
        sJSSETALL()
        sfrmPaintALL()
        Assert.False(CellHasText(f, 2, 1))
        Assert.True(CellHasText(f, 2, 3))
    End Sub

    <Fact>
    Sub ClassTileOpensTheClassesLessonsWithElectiveMembers()
        StartBehindCheck("")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, CopyData("electives.idd"), "OK")
        Forms.mdi2010.menuClass.PerformClick()
        Raise(Forms.frmClassJA.Picture1(1), "OnDoubleClick", EventArgs.Empty)
        Dim f As frmClassJS = CType(Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmClassJS"), frmClassJS)
        Assert.Equal("クラスの詳細（C1)", f.Text)
        ' Class 1: member 1 of S1 (T1, L1, two slots), member 1 of S2 (T2, L2, one slot), then its
        ' regular lesson (two periods).
        Dim rows = Enumerable.Range(1, f.grdJyu.RowCount - 1).Select(Function(r) String.Join("|", Enumerable.Range(1, 5).Select(Function(c) Trim(CStr(f.grdJyu(c, r).Value))))).ToList()
        Assert.Equal({"S1|T1|L1|C1|2", "S2|T2|L2|C1|1", "|T1|L1|C1|2"}, rows)
    End Sub

    <Fact>
    Sub ElectiveRowOpensTheElectiveWithItsMembersAndSlots()
        StartBehindCheck("")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, CopyData("electives.idd"), "OK")
        Forms.mdi2010.menuClass.PerformClick()
        Raise(Forms.frmClassJA.Picture1(1), "OnDoubleClick", EventArgs.Empty)
        Dim c As frmClassJS = CType(Forms.mdi2010.MdiChildren.Single(Function(x) x.Name = "frmClassJS"), frmClassJS)
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c.grdJyu, {New DataGridViewCellMouseEventArgs(1, 2, 1, 1, Mouse(1, 1, 2))})
        Dim f As frmSJyugyo = Forms.frmSJyugyo
        Assert.Equal("S2", f.ComboS.Text)
        Assert.Equal(2, f.grdSJyu.RowCount)
        Assert.Equal("T2", CStr(f.grdSJyu(1, 1).Value))
        ' Back to S1 through the program's repaint: two members, each in both slots.
        f.ComboS.SelectedIndex = 1
        sfrmPaintALL()
        Assert.Equal(3, f.grdSJyu.RowCount)
        Assert.Equal({"C1", "C2"}, {CStr(f.grdSJyu(3, 1).Value), CStr(f.grdSJyu(3, 2).Value)})
        Assert.Equal({"○", "○", " 2"}, {CStr(f.grdSJyu(6, 2).Value), CStr(f.grdSJyu(7, 2).Value), CStr(f.grdSJyu(5, 2).Value)})
    End Sub
End Class
