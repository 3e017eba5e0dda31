' Sub Main's steps after fiRegCheck (subMainStart, through AppHarness); fiRegCheck itself is not
' called.
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' KeepSettings runs as each test instance is built, and the Action it returns is the last
    ''' thing Dispose calls.
    ''' </summary>
    Private ReadOnly putBack As Action = KeepSettings()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Open child forms are closed before the kept settings are put back, so anything written
        ' while they close is replaced by the restore that follows.
        CloseChildren()
        putBack()
    End Sub

    <Fact>
    Public Sub StartLoadsResourcesTablesAndStartForm()
        ' Every check in this test reads state that this call must already have loaded: the day
        ' names, the bitmaps in the resources and the main form's icon.
        AppHarness.StartBehindCheck()
        Assert.Equal("月曜日", gstrYOUBI(1))

        ' The format "0" adds no padding, so the names run New_Mark_0 to New_Mark_63, which is 64
        ' bitmaps. A missing name makes GetObject return Nothing, and IsType then fails.
        For i = 0 To 63
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("New_Mark_" & i.ToString("0")))
        Next
        ' This loop covers eight pairs of names, i2000m1 to i2000m8 and i2000n1 to i2000n8.
        For i = 1 To 8
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("i2000m" & i.ToString("0")))
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("i2000n" & i.ToString("0")))
        Next
        Dim drag As New Cursor(NordaLix.My.Resources._2003point2.Handle)
        ' A zero handle would mean no cursor could be built from the resource.
        Assert.NotEqual(IntPtr.Zero, drag.Handle)

        Assert.NotNull(NordaLix.My.Forms.mdi2019.Icon)
        ' Here the start form is shown directly, not through subMainStart, so only its visibility
        ' and its picture are checked.
        NordaLix.My.Forms.frmKidou.Show()
        Try
            Assert.True(NordaLix.My.Forms.frmKidou.Visible)
            Assert.NotNull(NordaLix.My.Forms.frmKidou.Picture1.Image)
        Finally
            ' Closing in Finally keeps the start form from staying open into the next test when an
            ' assert fails.
            NordaLix.My.Forms.frmKidou.Close()
        End Try
    End Sub

    ' With no file on the command line the start form opens with its picture at the designed
    ' 688 x 505 below the 66-pixel button bar, picture and buttons inside the window.
    <Fact>
    Public Sub StartFormOpensAtItsPictureSize()
        AppHarness.StartBehindCheck()
        ' Children are closed first, so the start form checked below is the one subMainStart
        ' opens.
        AppHarness.CloseChildren()
        ' An empty argument string stands for a command line that names no file.
        subMainStart("")
        Dim kidou As frmKidou = NordaLix.My.Forms.frmKidou
        Assert.True(kidou.Visible)
        ' The expected rectangle has left 4, top 66 (just under the button bar), width 688 and
        ' height 505.
        Assert.Equal(New Drawing.Rectangle(4, 66, 688, 505), kidou.Picture1.Bounds)
        Assert.True(kidou.ClientRectangle.Contains(kidou.Picture1.Bounds))
        For Each b In {kidou._Command1_0, kidou._Command1_1, kidou._Command1_2, kidou._Command1_3}
            Assert.True(b.Visible)
            ' Each button's client area is mapped to the screen and back into the form's client
            ' coordinates, so a button inside a container is still checked against the form. The
            ' button text names the one that fails.
            Assert.True(kidou.ClientRectangle.Contains(kidou.RectangleToClient(b.RectangleToScreen(b.ClientRectangle))), b.Text)
        Next
    End Sub

    ' A quoted .ide path on the command line is opened at the start, with no start form.
    <Fact>
    Public Sub CommandLineIdeLoadsTimetable()
        Dim ide As String = AppHarness.DataFile("start.ide")
        AppHarness.StartBehindCheck()
        AppHarness.CloseChildren()
        ' The job name is cleared so that the equality check below proves the file was read in
        ' this test.
        gstrJName = ""
        ' The path is wrapped in double quotes. Recent entry 1 is later compared with the unquoted
        ' path, so the quotes must be stripped before the path is saved.
        subMainStart("""" & ide & """")
        Assert.EndsWith("start.ide", NordaLix.My.Forms.mdi2019.Text)
        Assert.True(NordaLix.My.Forms.frmAutoReport.Visible)
        ' Hidden frmKidou instances are ignored; only a visible one fails this check.
        Assert.False(Application.OpenForms.OfType(Of frmKidou).Any(Function(f) f.Visible))

        Assert.Equal("起動テスト", gstrJName)
        Assert.Equal(2, gintDay)
        Assert.Equal("火", gstrDay(2))
        Assert.Equal("1年1組", Class_Renamed(1).strName)
        Assert.Equal("山田", Class_Renamed(1).strZoku3)
        Assert.Equal(1, JUGYO(1).JYU.intDnum(1))
        Assert.Equal(1, InTeach(1).DDHH(1, 1).intNum(1))
        ' The default "" makes a missing Recent key fail the comparison.
        Assert.Equal(ide, GetSetting(gconstRegName, "Recent", "1", ""))
        Assert.True(NordaLix.My.Forms.mdi2019.menuSave.Enabled)
    End Sub

    ' The start form offers the file opened last, which the registry keeps, and opens it.
    <Fact>
    Public Sub StartFormOpensTheFileOpenedLast()
        AppHarness.StartBehindCheck()
        AppHarness.CloseChildren()
        ' The path is recorded in the registry and the settings are then read back with
        ' subGetReg(0). This gives frmKidou a last-opened file to offer when it is shown.
        subPutRecentFiles(AppHarness.DataFile("start.ide"))
        subGetReg(0)
        gstrJName = ""
        Dim kidou As frmKidou = NordaLix.My.Forms.frmKidou
        AnswerBoxes(DialogResult.OK,
            Sub()
                Try
                    kidou.Show()
                    Assert.True(kidou._Command1_1.Enabled)
                    kidou._Command1_1.PerformClick()
                    Assert.Equal("起動テスト", gstrJName)
                    ' The destination path must be the full data path, not just the file name.
                    Assert.Equal(AppHarness.DataFile("start.ide"), gstrDESTPATH)
                Finally
                    AppHarness.CloseChildren()
                End Try
            End Sub)
    End Sub

End Class
