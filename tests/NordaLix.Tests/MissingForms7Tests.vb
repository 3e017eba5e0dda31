' The scheduling log, 残り駒表示, the suggestions, the print preview and the room page of the
' print, each through the code that opens it, on Data/start.ide (1 class, room, subject and
' teacher; lesson 1 fixed on 月1; no period open). fiRegCheck is not called. mdi2019 is built but
' never shown (showing it runs Main and the trial check), and an MDI child of a hidden parent is
' not loaded, so the MDI children used here are moved to a shown MDI window before their caller
' shows them.
Public Class MissingForms7Tests

    Private Shared HostMDI As Form

    Private Shared Sub Hosted(ByVal f As Form)
        If HostMDI Is Nothing Then
            HostMDI = New Form With {.IsMdiContainer = True}
            HostMDI.Show()
        End If
        f.MdiParent = HostMDI
    End Sub

    Private Shared Sub LoadStart()
        subInitTBL()
        subGetReg(0)
        Assert.Equal(0, funGetIdeFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "start.ide")))
        sJSSETALL(True)
    End Sub

    ' Every period open, as the base settings leave a new timetable, with lesson 1 movable.
    Private Shared Sub OpenPeriods()
        For D = 1 To gintDay
            For H = 1 To gintHour
                gintKihon.iNM(D, H) = 1 : Class_Renamed(1).iOPT.iNM(D, H) = 1 : Room(1).iOPT.iNM(D, H) = 1
            Next
        Next
        JUGYO(1).JYU.intHOPT(1) = 10
        sJSSETALL(False)
    End Sub

    ' Lesson 1 becomes an ordinary lesson, and 作成's first step takes it out of the timetable.
    Private Shared Sub UnplaceLesson1()
        JUGYO(1).JYU.intHOPT(1) = 10
        sJSoutALL()
        sJSSETALL(False)
    End Sub

    <Fact>
    Public Sub SchedulingLogShowsMissingTeacher()
        LoadStart()
        JUGYO(1).CRLT.intT = 0
        NordaLix.My.Forms.fmLOG.Text1.Text = ""
        sJSoutALL()
        Assert.Same(NordaLix.My.Forms.mdi2019, NordaLix.My.Forms.fmLOG.MdiParent)
        Assert.Contains("先生が未設定(空白)の授業があります", NordaLix.My.Forms.fmLOG.Text1.Text)
        Assert.Contains("クラス=1年1組", NordaLix.My.Forms.fmLOG.Text1.Text)
    End Sub

    <Fact>
    Public Sub NokoriListsUnplacedPieceAndRefreshes()
        LoadStart()
        UnplaceLesson1()
        Dim nokori = NordaLix.My.Forms.frmNOKORI
        Hosted(nokori)
        NordaLix.My.Forms.mdi2019.menuNOKORIKOMA_Click(Nothing, EventArgs.Empty)
        Try
            Assert.Equal(1, nokori.grdNOKORI.RowCount)
            Assert.Equal("1年1組", nokori.grdNOKORI.Rows(0).Cells(4).Value)
            Assert.Equal("国語", nokori.grdNOKORI.Rows(0).Cells(6).Value)
            Assert.Equal("山田", nokori.grdNOKORI.Rows(0).Cells(7).Value)
            ' Placed again, the piece leaves the list on the next repaint.
            JUGYO(1).JYU.intDnum(1) = 2 : JUGYO(1).JYU.intHnum(1) = 2
            sJSSETALL(False)
            FrmTHREAD(nokori)
            Assert.Equal(0, nokori.grdNOKORI.RowCount)
        Finally
            nokori.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MoveProposalFromTimetableMovesLesson()
        LoadStart()
        OpenPeriods()
        With TeMigi
            .sDD = 1 : .sHH = 1 : .sCC = 1 : .sRR = 1 : .sLL = 1 : .sTT = 1 : .sJJ = 1
            .sjNUM = 1 : .sKnum = 1 : .sOPT = 10 : .sSJ = 1 : .sLEN = 1
        End With
        NordaLix.My.Forms.mdi2019.pop1ido_Click(Nothing, EventArgs.Empty)
        Dim teian = NordaLix.My.Forms.frmTEIAN
        Try
            Assert.Equal("移動提案", teian.Text)
            Assert.False(NordaLix.My.Forms.mdi2019.Enabled)
            Assert.True(teian.List1.Items.Count > 0)
            teian.List1.SelectedIndex = 0
            teian.Command1.PerformClick()
        Finally
            If Not teian.IsDisposed Then teian.Close()
        End Try
        Dim D As Integer = JUGYO(1).JYU.intDnum(1), H As Integer = JUGYO(1).JYU.intHnum(1)
        Assert.False(D = 1 And H = 1)
        Assert.Equal(0, InTeach(1).DDHH(1, 1).intNum(0))
        Assert.Equal(1, InTeach(1).DDHH(D, H).intNum(1))
        Assert.True(NordaLix.My.Forms.mdi2019.Enabled)
    End Sub

    <Fact>
    Public Sub PreviewDrawsRemainingPiecesPage()
        LoadStart()
        UnplaceLesson1()
        Dim preview = NordaLix.My.Forms.frmPreView
        Hosted(preview)
        gintPrnBANGO = 6
        gintPrinter = False
        gintPrintPage = 0
        CDLinsatu()
        Try
            Assert.True(preview.Visible)
            Assert.Same(NordaLix.My.Forms.mdi2019.pdPrinter, preview.PicPreview.Document)
            Using bmp As New Drawing.Bitmap(200, 200)
                preview.PicPreview.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, 200, 200))
            End Using
            Assert.Equal(1, gintPrintPage)
        Finally
            preview.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RoomPageSetsPrintOrderAndPreviews()
        LoadStart()
        gintPrnBANGO = 10
        gstrPrnCapName = "教室時間割印刷　＆ プレビュー（対象を選択）"
        gstrComCapName = "Ｏ Ｋ"
        gintFileflg = 0
        gintPrinter = False
        MESfmdcPrnFrm5 = 1
        Room(1).intPRTJun = 0
        Dim page = NordaLix.My.Forms.fmdcPrnFrm5, preview = NordaLix.My.Forms.frmPreView
        Hosted(page)
        Hosted(preview)
        page.Show()
        Try
            Assert.Equal("普通教室", page.chkSenPrn5(1).Text)
            page.chkSenPrn5(1).CheckState = CheckState.Checked
            Assert.Equal("1", page.txtSenPrin(1).Text)
            page.comSenPrn5(0).PerformClick()
            Assert.Equal(1, Room(1).intPRTJun)
            Assert.Equal(1, WKintPrnOptRoom(0).iNum)
            Assert.Equal(1, WKintPrnOptRoom(1).iNum)
            Assert.True(preview.Visible)
        Finally
            If Not page.IsDisposed Then page.Close()
            preview.Close()
        End Try
    End Sub

End Class
