' Sub Main's steps after fiRegCheck, called in Main's order; fiRegCheck itself is not called.
' mdi2019 is built but not shown: showing it runs its Load, which calls Main and the trial check.
Public Class StartTests

    <Fact>
    Public Sub StartLoadsResourcesTablesAndStartForm()
        Dim threadInit As New Threading.Thread(AddressOf subInitTBL)
        threadInit.Start()
        threadInit.Join()
        Assert.Equal("月曜日", gstrYOUBI(1))

        For i = 0 To 63
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("New_Mark_" & i.ToString("0")))
        Next
        For i = 1 To 8
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("i2000m" & i.ToString("0")))
            Assert.IsType(Of Drawing.Bitmap)(NordaLix.My.Resources.ResourceManager.GetObject("i2000n" & i.ToString("0")))
        Next
        Dim drag As New Cursor(NordaLix.My.Resources._2003point2.Handle)
        Assert.NotEqual(IntPtr.Zero, drag.Handle)

        subGetReg(0)
        Assert.NotNull(NordaLix.My.Forms.mdi2019.Icon)
        NordaLix.My.Forms.frmKidou.Show()
        Try
            Assert.True(NordaLix.My.Forms.frmKidou.Visible)
            Assert.NotNull(NordaLix.My.Forms.frmKidou.Picture1.Image)
        Finally
            NordaLix.My.Forms.frmKidou.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CommandLineIdeLoadsTimetable()
        Dim ide As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "start.ide")
        SeparatePathAndFile(ide, gstrDataPathName, gstrDataFileName)
        gstrDESTPATH = ide

        Assert.Equal(0, funGetIdeFile(gstrDESTPATH))
        subPutRecentFiles(gstrDataPathName & gstrDataFileName)
        gintModeFLG = 2
        subMenuSET()

        Assert.Equal("起動テスト", gstrJName)
        Assert.Equal(2, gintDay)
        Assert.Equal("火", gstrDay(2))
        Assert.Equal("1年1組", Class_Renamed(1).strName)
        Assert.Equal("山田", Class_Renamed(1).strZoku3)
        Assert.Equal(1, JUGYO(1).JYU.intDnum(1))
        Assert.Equal(1, InTeach(1).DDHH(1, 1).intNum(1))
        Assert.Equal(ide, GetSetting("nordaLixT", "Recent", "1", ""))
        Assert.True(NordaLix.My.Forms.mdi2019.menuSave.Enabled)
    End Sub

End Class
