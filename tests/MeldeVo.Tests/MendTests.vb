''' <summary>Faults mended in 002: electives in an old .idd, unplaced periods in the band slide, and a cancelled Save As.</summary>
Public Class MendTests
    <Fact>
    Sub OldIddWithElectivesReadsEachElectiveAndItsPlacement()
        StartBehindCheck("")
        Answering(AddressOf Forms.mdi2010.menuOpen.PerformClick, CopyData("electives.idd"), "OK")
        Assert.Equal(2, CInt(定義.gintSJyugyo))
        Assert.Equal("S1", Trim(定義.Sentaku(1).strName))
        Assert.Equal(2, CInt(定義.Sentaku(1).intCRLTMAX))
        Assert.Equal(2, CInt(定義.Sentaku(1).CRLT(2).intT))
        Assert.Equal("L2", Trim(定義.Sentaku(2).JName(1)))
        ' Group 1, slot 1 stands on Tuesday, period 3, in class 1's timetable.
        Assert.Equal(2, CInt(定義.Sentaku(1).JYU.intDnum(1)))
        Assert.Equal(3, CInt(定義.Sentaku(1).JYU.intHnum(1)))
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
            .numMAX = 4
            For i As Short = 3 To 4
                .intDnum(i) = 0 : .intHnum(i) = 0 : .intHOPT(i) = 10 : .intJnum(i) = i : .intKnum(i) = i
            Next
        End With
        Forms.mdi2010.menuSASIKAE.PerformClick()
        Application.DoEvents()
        ' Monday's column and Tuesday's change places.
        Dim f As frmsasikae = Forms.frmsasikae
        Dim w As Integer = f.PicY.Width \ 2
        Raise(f.PicY, "OnMouseDown", Mouse(w \ 2, 5))
        Raise(f.PicY, "OnMouseUp", Mouse(w + w \ 2, 5))
        Answering(AddressOf f._Command1_0.PerformClick, Path.Combine(Path.GetDirectoryName(ide), "s.ide"))

        Assert.Equal(4, CInt(定義.JUGYO(1).JYU.numMAX))
        ' Lesson 3's one period was not placed either, and stays.
        Assert.Equal(1, CInt(定義.JUGYO(3).JYU.numMAX))
        ' Lesson 1's two unplaced periods are two single remaining pieces.
        Dim pieces = Enumerable.Range(1, AIgogo.NOKORI(0).intNum).Select(Function(n) AIgogo.NOKORI(n)).Where(Function(k) k.Ktype = 0 AndAlso k.intNum = 1).ToList()
        Assert.Equal(2, pieces.Count)
        Assert.All(pieces, Sub(k) Assert.Equal(1, CInt(k.intLEN)))
    End Sub

    <Fact>
    Sub CancelInSaveAsLeavesTheOpenFileAsItWas()
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        Dim before As Byte() = File.ReadAllBytes(ide)
        定義.gintUpdateFlg = 1
        Answering(AddressOf Forms.mdi2010.menuSaveAs.PerformClick, "Cancel")
        Assert.Equal(before, File.ReadAllBytes(ide))
        Assert.Equal(1, CInt(定義.gintUpdateFlg))
    End Sub
End Class
