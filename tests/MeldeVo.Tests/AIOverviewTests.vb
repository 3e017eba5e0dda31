''' <summary>The AI overview (frmTenall2) draws the grid and opens a row's timetable on a double-click.</summary>
Public Class AIOverviewTests
    <Fact>
    Sub DoubleClickOnATeachersRowOpensTheTeachersTimetable()
        StartBehindCheck(CopyData("small.ide"))
        Forms.mdi2010.menuITIRAN.PerformClick()
        Dim f As frmTenall2 = Forms.frmTenall2
        f._Option1_0.Checked = True
        Application.DoEvents()
        ' The name column of row 1 (teacher T1) holds drawn text.
        Dim bmp As Bitmap = CType(f.Pic1.Image, Bitmap)
        Dim dark As Boolean = False
        For x As Integer = 0 To CInt(f.Xdiff) - 1
            For y As Integer = CInt(f.Ydiff) To CInt(2 * f.Ydiff) - 1
                If bmp.GetPixel(x, y).GetBrightness() < 0.3 Then dark = True
            Next
        Next
        Assert.True(dark)
        Raise(f.Pic1, "OnMouseDoubleClick", Mouse(5, CInt(f.Ydiff * 1.5), 2))
        Dim t As Form = Forms.mdi2010.MdiChildren.Single(Function(c) c.Name = "frmTeachS")
        Assert.Equal(1, CInt(Val(CType(t, frmTeachS).LblTeach.Text)))
    End Sub
End Class
