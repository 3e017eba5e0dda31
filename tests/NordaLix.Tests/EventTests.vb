Imports System.Reflection

' Events of frmJyugyo (paste), frmTenall2 (its buttons) and frmTenav2 (double-click), raised on
' the open forms with Data/start.ide loaded (1 class, room, subject and teacher; lesson 1 fixed
' on 月1), behind the trial check (AppHarness); the forms made here put themselves in mdi2019 as
' they do in the program.
Public Class EventTests
    Implements IDisposable

    Private ReadOnly putBack As Action = KeepSettings()
    Private ReadOnly guide As Integer = gintGuideMSG

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
        gintGuideMSG = guide
    End Sub

    Private Shared Sub LoadStart()
        OpenIde("start.ide")
        ' Keeps the timetable view's guide box closed: nothing here answers it.
        gintGuideMSG = 1
        ' Every period of the two days is open to lessons (option code 1).
        OpenAllPeriods()
    End Sub

    Private Shared Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
        Application.DoEvents()
    End Sub

    Private Shared Function DarkPixels(ByVal bmp As Drawing.Bitmap, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Integer
        Dim n As Integer
        For x = CInt(x1) To CInt(x2)
            For y = CInt(y1) To CInt(y2)
                Dim p = bmp.GetPixel(x, y)
                If p.A > 0 And p.R < 80 And p.G < 80 And p.B < 80 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub JyugyoPasteGoesIntoLesson()
        LoadStart()
        Dim f = NordaLix.My.Forms.frmJyugyo
        f.Show()
        Application.DoEvents()
        Try
            f.grdJyu.ClearSelection()
            f.grdJyu(1, 1).Selected = True
            Clipboard.SetText("数学")
            f.grdJyu.PasteData(1)
            Assert.Equal("数学", JUGYO(1).strName)
            f.grdJyu.ClearSelection()
            f.grdJyu(6, 1).Selected = True
            Clipboard.SetText("2")
            f.grdJyu.PasteData(1)
            Assert.Equal(2, JUGYO(1).JYU.numMAX)
            ' A teacher the list does not hold leaves the lesson's teacher as it was.
            f.grdJyu.ClearSelection()
            f.grdJyu(2, 1).Selected = True
            Clipboard.SetText("鈴木")
            f.grdJyu.PasteData(1)
            Assert.Equal(1, JUGYO(1).CRLT.intT)
            Assert.Equal("山田", f.grdJyu(2, 1).Value)
        Finally
            f.Close()
        End Try
    End Sub

    ' A pasted name holding a comma stays one value: the lesson takes it whole and its teacher
    ' column is left alone.
    <Fact>
    Public Sub JyugyoPasteKeepsACommaInOneCell()
        LoadStart()
        Dim f = NordaLix.My.Forms.frmJyugyo
        f.Show()
        Application.DoEvents()
        Try
            f.grdJyu.ClearSelection()
            f.grdJyu(1, 1).Selected = True
            Clipboard.SetText("国語,数学")
            f.grdJyu.PasteData(1)
            Assert.Equal("国語,数学", JUGYO(1).strName)
            Assert.Equal(1, JUGYO(1).CRLT.intT)
        Finally
            f.Close()
        End Try
    End Sub

    ' Text with LF line ends, as other programs copy it, pastes one line a row.
    <Fact>
    Public Sub JyugyoPasteOfLfLinesFillsOneRowEach()
        LoadStart()
        Dim f = NordaLix.My.Forms.frmJyugyo
        f.Show()
        Application.DoEvents()
        Try
            f.grdJyu.ClearSelection()
            f.grdJyu(1, 1).Selected = True
            Clipboard.SetText("国語" & vbLf & "数学" & vbLf)
            f.grdJyu.PasteData(1)
            Assert.Equal("国語", f.grdJyu(1, 1).Value)
            Assert.Equal("数学", f.grdJyu(1, 2).Value)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TenallFullViewButtonShowsAllRowsAndColumns()
        LoadStart()
        Dim f = NordaLix.My.Forms.frmTenall2
        f.Show()
        Application.DoEvents()
        Try
            If f.Command7.Text = "部分表示" Then f.Command7.PerformClick()
            f.Command7.PerformClick()
            Assert.Equal("部分表示", f.Command7.Text)
            Assert.Equal(Narabi, f.XMAX)
            Assert.Equal(gintTeach, f.YMAX)
            ' Row 1 is the teacher: 月1 (column 1) is framed black and names the lesson's class and
            ' subject; 月2 (column 2) holds no lesson and stays unwritten.
            Dim bmp = CType(f.Pic1.Image, Drawing.Bitmap)
            Assert.Equal(Drawing.Color.Black.ToArgb(), bmp.GetPixel(CInt(f.Xdiff), CInt(f.Ydiff * 1.5)).ToArgb())
            Assert.True(DarkPixels(bmp, f.Xdiff + 4, f.Ydiff + 4, f.Xdiff * 2 - 4, f.Ydiff * 2 - 4) > 0)
            Assert.Equal(0, DarkPixels(bmp, f.Xdiff * 2 + 4, f.Ydiff + 4, f.Xdiff * 3 - 4, f.Ydiff * 2 - 4))
            ' The strip of pieces still to place is drawn too.
            Assert.NotNull(f.Pic3.Image)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TenavDoubleClickOpensTeachersWindow()
        LoadStart()
        Dim f = NordaLix.My.Forms.frmTenav2
        f.Show()
        Application.DoEvents()
        Try
            gintRENDO = 0
            gintTNO = 0
            Teach(1).iLock = 0
            ' The double-click on 月1 of row 1 comes after its MouseDown, which picks the lesson up.
            Dim x As Integer = CInt(f.Xdiff * 1.5), y As Integer = CInt(f.Ydiff * 1.5)
            Raise(f.Pic1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
            Raise(f.Pic1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, x, y, 0))
            Assert.Equal(1, gintTNO)
            Assert.Equal(1, Teach(1).iLock)
            Dim opened = NordaLix.My.Forms.mdi2019.MdiChildren.Where(Function(c) c.Name = "frmTeachS").ToList()
            Assert.Single(opened)
            Assert.Equal(1, CInt(Val(CType(opened(0), frmTeachS).LblTeach.Text)))
            ' The DoubleClick that comes with the same double-click opens nothing more.
            Raise(f.Pic1, "OnDoubleClick", EventArgs.Empty)
            Assert.Single(NordaLix.My.Forms.mdi2019.MdiChildren.Where(Function(c) c.Name = "frmTeachS"))
            opened(0).Close()
        Finally
            f.Close()
        End Try
    End Sub

End Class
