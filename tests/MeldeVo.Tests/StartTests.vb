''' <summary>Behind the registration check, the main window opens with a timetable.</summary>
Public Class StartTests
    <Fact>
    Sub CommandLineIdeOpensMainWindowWithTheTimetable()
        StartBehindCheck(CopyData("small.ide"))
        Assert.True(Forms.mdi2010.Visible)
        Assert.EndsWith("small.ide", Forms.mdi2010.Text)
        ' The file's contents land in the 定義 globals: two classes and three lessons, with class
        ' names in a 1-based array and padded, hence Trim.
        Assert.Equal(2, 定義.gintClass)
        Assert.Equal(3, 定義.gintJyugyo)
        Assert.Equal("C2", Trim(定義.Class_Renamed(2).strName))
        Assert.Contains(Forms.mdi2010.MdiChildren, Function(f) f.Name = "frmAutoReport")
        Assert.True(Forms.mdi2010.menuSASIKAE.Enabled)
    End Sub
End Class
