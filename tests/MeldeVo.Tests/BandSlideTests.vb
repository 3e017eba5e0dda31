''' <summary>The band slide and its options.</summary>
Public Class BandSlideTests
    ''' <summary>
    ''' The OBI registry values are written before StartBehindCheck, so the 2-day, 3-period grid and
    ''' the fixed event are in place by the time the band slide window opens.
    ''' </summary>
    <Fact>
    Sub BandSlideMovesADayKeepsTheFixedEventAndSavesTheResult()
        ' A 2-day, 3-period band grid with a fixed event on Tuesday, period 3 (the options).
        For Each kv In {({"Day", "2"}), ({"Hour", "3"}), ({"FD1", "2"}), ({"FH1", "3"}), ({"FJ1", "EV"}), ({"Start", "1"})}
            SaveSetting(TestRegName, "OBI", kv(0), kv(1))
        Next
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        Forms.mdi2010.menuSASIKAE.PerformClick()
        Dim f As frmsasikae = Forms.frmsasikae
        Application.DoEvents()
        ' Drag Monday's column onto Tuesday's, then run and save.
        Dim w As Integer = f.PicY.Width \ 2
        ' PicY is treated as two equal day columns of width w. A press at w\2 lands in Monday's
        ' column and a release at w + w\2 lands in Tuesday's; for example, a width of 200 gives x
        ' = 50, then x = 150.
        Raise(f.PicY, "OnMouseDown", Mouse(w \ 2, 5))
        Raise(f.PicY, "OnMouseUp", Mouse(w + w \ 2, 5))
        Dim saved As String = Path.Combine(Path.GetDirectoryName(ide), "帯スライド処理後.ide")
        ' Answering hands the path to the save dialog that the Command1(0) click opens. Any window
        ' after it runs out of answers and is cancelled.
        Answering(AddressOf f._Command1_0.PerformClick, saved)

        ' Class 2's lesson moved from Monday to Tuesday, period 2; the event became a lesson.
        Assert.Equal(2, CInt(定義.JUGYO(2).JYU.intDnum(1)))
        Assert.Equal(2, CInt(定義.JUGYO(2).JYU.intHnum(1)))
        Assert.Contains(Forms.mdi2010.MdiChildren, Function(c) c.Name = "frmAutoReport")
        ' Five band cells took numbers 1 to 5, so the next run starts at 6.
        Assert.Equal("6", GetSetting(TestRegName, "OBI", "Start"))
        ' funGetIdeFile returns 0 when it reads the file. Finding the move and the event's period
        ' 3 again after that read shows the result reached the saved file, not only memory.
        Assert.Equal(0, funGetIdeFile(saved))
        Assert.Equal(2, CInt(定義.JUGYO(2).JYU.intDnum(1)))
        Dim ev = Enumerable.Range(1, 定義.gintJyugyo).Where(Function(j) Trim(定義.JUGYO(j).strName) = "EV").ToList()
        Assert.NotEmpty(ev)
        Assert.All(ev, Sub(j) Assert.Equal(3, CInt(定義.JUGYO(j).JYU.intHnum(1))))
    End Sub

    <Fact>
    Sub ACellGivenAnotherBandTakesItsLessons()
        For Each kv In {({"Day", "2"}), ({"Hour", "3"}), ({"FD1", "0"}), ({"Start", "1"})}
            SaveSetting(TestRegName, "OBI", kv(0), kv(1))
        Next
        Dim ide As String = CopyData("small.ide")
        StartBehindCheck(ide)
        Forms.mdi2010.menuSASIKAE.PerformClick()
        Dim f As frmsasikae = Forms.frmsasikae
        Application.DoEvents()
        ' Tuesday, period 3 (band 6, empty) takes band 2, Monday period 2, through frmDayHourSet.
        Dim p As Size = f.Picture1.ClientSize
        ' Three quarters across and five sixths down the client area is the middle of the second
        ' column's third row. For example, 200 x 120 gives (150, 100).
        Raise(f.Picture1, "OnMouseDown", Mouse(p.Width * 3 \ 4, p.Height * 5 \ 6))
        Raise(f.Picture1, "OnMouseUp", Mouse(p.Width * 3 \ 4, p.Height * 5 \ 6))
        Answering(Sub() Raise(f.Picture1, "OnDoubleClick", EventArgs.Empty), "2>変　更", "No")
        Answering(AddressOf f._Command1_0.PerformClick, Path.Combine(Path.GetDirectoryName(ide), "b.ide"))
        ' The lesson now has two periods, and its second one stands on Tuesday, period 3, beside
        ' the first.
        Assert.Equal(2, 定義.JUGYO(2).JYU.numMAX)
        Assert.Equal(2, CInt(定義.JUGYO(2).JYU.intDnum(2)))
        Assert.Equal(3, CInt(定義.JUGYO(2).JYU.intHnum(2)))
    End Sub

    <Fact>
    Sub OptionsAreSavedReadBackAndOpenTheBandSlide()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuOption.PerformClick()
        Dim f As frmMOption = Forms.frmMOption
        f._Text2_0.Text = "4"
        ' Each edit is followed by a raised Enter key press, and the registry is checked only
        ' after it.
        Raise(f._Text2_0, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        f._Text3_2.Text = "水"
        Raise(f._Text3_2, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal("4", GetSetting(TestRegName, "OBI", "Day"))
        ' The day text 水 typed into Text3(2) is stored under FD2 as "3", a number rather than the
        ' text.
        Assert.Equal("3", GetSetting(TestRegName, "OBI", "FD2"))
        ' subInitTBL is called before the check, so the Day value of 4 must come from the registry
        ' into gintObiDay.
        subInitTBL()
        Assert.Equal(4, CInt(定義.gintObiDay))
        f.com2.PerformClick()
        Assert.Contains(Forms.mdi2010.MdiChildren, Function(c) c.Name = "frmsasikae")
    End Sub
End Class
