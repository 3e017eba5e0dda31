' The scheduling log, 残り駒表示, the suggestions, the print preview and the room page of the
' print, each through the code that opens it, on Data/start.ide (1 class, room, subject and
' teacher; lesson 1 fixed on 月1), behind the trial check (AppHarness).
Public Class LogSuggestionAndPrintTests
    Implements IDisposable

    ''' <summary>
    ''' KeepSettings hands back an action that Dispose runs last, after the child windows close, so
    ''' each test starts from the same settings.
    ''' </summary>
    Private ReadOnly putBack As Action = KeepSettings()

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test gets its own fresh load of
        ' start.ide.
        OpenIde("start.ide")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
    End Sub

    ' Every period open and lesson 1 an ordinary lesson, so it can be moved or taken out.
    Private Shared Sub MovableLesson1()
        OpenAllPeriods()
        JUGYO(1).JYU.intHOPT(1) = 10
        ' The tests call sJSSETALL(False) after each change to lesson data, before anything reads
        ' it.
        sJSSETALL(False)
    End Sub

    <Fact>
    Public Sub SchedulingLogShowsMissingTeacher()
        ' A teacher number of 0 leaves lesson 1 with no teacher, which the log has to report.
        JUGYO(1).CRLT.intT = 0
        ' Clearing the box first means the Contains checks only see text from this run.
        NordaLix.My.Forms.fmLOG.Text1.Text = ""
        sJSoutALL()
        Assert.Same(NordaLix.My.Forms.mdi2019, NordaLix.My.Forms.fmLOG.MdiParent)
        Assert.Contains("先生が未設定(空白)の授業があります", NordaLix.My.Forms.fmLOG.Text1.Text)
        Assert.Contains("クラス=1年1組", NordaLix.My.Forms.fmLOG.Text1.Text)
    End Sub

    <Fact>
    Public Sub NokoriListsUnplacedPieceAndRefreshes()
        MovableLesson1()
        sJSoutALL()
        ' The list is opened through the menu handler, as a user would open it.
        NordaLix.My.Forms.mdi2019.menuNOKORIKOMA_Click(Nothing, EventArgs.Empty)
        Dim nokori = NordaLix.My.Forms.frmNOKORI
        Assert.Equal(1, nokori.grdNOKORI.RowCount)
        ' Columns 4, 6 and 7 hold the class, subject and teacher of the unplaced piece.
        Assert.Equal("1年1組", nokori.grdNOKORI.Rows(0).Cells(4).Value)
        Assert.Equal("国語", nokori.grdNOKORI.Rows(0).Cells(6).Value)
        Assert.Equal("山田", nokori.grdNOKORI.Rows(0).Cells(7).Value)
        ' Placed again, the piece leaves the list when the windows repaint.
        JUGYO(1).JYU.intDnum(1) = 2 : JUGYO(1).JYU.intHnum(1) = 2
        sJSSETALL(False)
        ' The list only refreshes on a repaint, so the row count is checked afterwards.
        sfrmPaintALL()
        Assert.Equal(0, nokori.grdNOKORI.RowCount)
    End Sub

    <Fact>
    Public Sub MoveProposalFromTimetableMovesLesson()
        MovableLesson1()
        With TeMigi
            ' Day 1, period 1 is the cell where lesson 1 is fixed, so the proposal starts from
            ' that lesson.
            .sDD = 1 : .sHH = 1 : .sCC = 1 : .sRR = 1 : .sLL = 1 : .sTT = 1 : .sJJ = 1
            .sjNUM = 1 : .sKnum = 1 : .sOPT = 10 : .sSJ = 1 : .sLEN = 1
        End With
        NordaLix.My.Forms.mdi2019.pop1ido_Click(Nothing, EventArgs.Empty)
        Dim teian = NordaLix.My.Forms.frmTEIAN
        Assert.Equal("移動提案", teian.Text)
        ' The main window stays disabled while the proposal is open and is enabled again once a
        ' choice is made.
        Assert.False(NordaLix.My.Forms.mdi2019.Enabled)
        Assert.True(teian.List1.Items.Count > 0)
        teian.List1.SelectedIndex = 0
        teian.Command1.PerformClick()
        Dim D As Integer = JUGYO(1).JYU.intDnum(1), H As Integer = JUGYO(1).JYU.intHnum(1)
        Assert.False(D = 1 And H = 1)
        ' The old slot must be empty and the new slot must count the lesson.
        Assert.Equal(0, InTeach(1).DDHH(1, 1).intNum(0))
        Assert.Equal(1, InTeach(1).DDHH(D, H).intNum(1))
        Assert.True(NordaLix.My.Forms.mdi2019.Enabled)
    End Sub

    <Fact>
    Public Sub PreviewDrawsRemainingPiecesPage()
        MovableLesson1()
        sJSoutALL()
        gintPrnBANGO = 6
        gintPrinter = False
        ' Drawing the page once moves the counter from 0 to 1.
        gintPrintPage = 0
        CDLinsatu()
        Dim preview = NordaLix.My.Forms.frmPreView
        Assert.True(preview.Visible)
        Assert.Same(NordaLix.My.Forms.mdi2019.pdPrinter, preview.PicPreview.Document)
        Using bmp As New Drawing.Bitmap(200, 200)
            ' DrawToBitmap forces the preview to render.
            preview.PicPreview.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, 200, 200))
        End Using
        Assert.Equal(1, gintPrintPage)
    End Sub

    <Fact>
    Public Sub RoomPageSetsPrintOrderAndPreviews()
        gintPrnBANGO = 10
        gstrPrnCapName = "教室時間割印刷　＆ プレビュー（対象を選択）"
        gstrComCapName = "Ｏ Ｋ"
        gintFileflg = 0
        gintPrinter = False
        ' Setting the order to 0 first proves the 1 checked later comes from this page.
        Room(1).intPRTJun = 0
        Dim page = NordaLix.My.Forms.fmdcPrnFrm5
        page.Show()
        Assert.Equal("普通教室", page.chkSenPrn5(1).Text)
        page.chkSenPrn5(1).CheckState = CheckState.Checked
        Assert.Equal("1", page.txtSenPrin(1).Text)
        page.comSenPrn5(0).PerformClick()
        Assert.Equal(1, Room(1).intPRTJun)
        Assert.Equal(1, WKintPrnOptRoom(0).iNum)
        Assert.Equal(1, WKintPrnOptRoom(1).iNum)
        Assert.True(NordaLix.My.Forms.frmPreView.Visible)
    End Sub

End Class
