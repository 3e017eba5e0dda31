''' <summary>
''' Shows a window inside mdi2010 that fills picture boxes with drawings from FandS.PRcaMaker, one
''' per entry of ClsO, chosen by each box's Tag. On load it gathers the designer labels and picture
''' boxes into indexed arrays and sizes the window by GSngSysFntHRatio. It then paints every listed
''' box while Frame1's layout is suspended. mdi2010.menuMKHelp stays checked while the form is open
''' and is cleared when it closes.
''' </summary>
Friend Class frmMark
	Inherits System.Windows.Forms.Form

    Public Label1() As System.Windows.Forms.Label
    Public Picture2() As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Setting MdiParent makes this form a child of mdi2010, and the parent is shown here so
        ' the child has a visible container.
        Me.MdiParent = My.Forms.mdi2010
        My.Forms.mdi2010.Show()
    End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Any error raised while closing is swallowed, and the handler returns normally.
        On Error Resume Next
		Me.Close()
	End Sub
	
    Private Sub frmMark_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' This gives 29 slots, 0 through 28, and each is bound to its designer label so code can
        ' reach labels by index.
        ReDim Label1(28)
        Label1(0) = _Label1_0
        Label1(1) = _Label1_1
        Label1(2) = _Label1_2
        Label1(3) = _Label1_3
        Label1(4) = _Label1_4
        Label1(5) = _Label1_5
        Label1(6) = _Label1_6
        Label1(7) = _Label1_7
        Label1(8) = _Label1_8
        Label1(9) = _Label1_9
        Label1(10) = _Label1_10
        Label1(11) = _Label1_11
        Label1(12) = _Label1_12
        Label1(13) = _Label1_13
        Label1(14) = _Label1_14
        Label1(15) = _Label1_15
        Label1(16) = _Label1_16
        Label1(17) = _Label1_17
        Label1(18) = _Label1_18
        Label1(19) = _Label1_19
        Label1(20) = _Label1_20
        Label1(21) = _Label1_21
        Label1(22) = _Label1_22
        Label1(23) = _Label1_23
        Label1(24) = _Label1_24
        Label1(25) = _Label1_25
        Label1(26) = _Label1_26
        Label1(27) = _Label1_27
        Label1(28) = _Label1_28
        ' This gives 63 slots, but only the 29 indices below are filled; the rest, such as
        ' Picture2(7), stay Nothing, so other code must not index them.
        ReDim Picture2(62)

        Picture2(0) = _Picture2_0
        Picture2(1) = _Picture2_1
        Picture2(2) = _Picture2_2
        Picture2(3) = _Picture2_3
        Picture2(4) = _Picture2_4
        Picture2(5) = _Picture2_5
        Picture2(6) = _Picture2_6
        Picture2(9) = _Picture2_9
        Picture2(10) = _Picture2_10
        Picture2(17) = _Picture2_17
        Picture2(18) = _Picture2_18
        Picture2(22) = _Picture2_22
        Picture2(24) = _Picture2_24
        Picture2(25) = _Picture2_25
        Picture2(26) = _Picture2_26
        Picture2(27) = _Picture2_27
        Picture2(28) = _Picture2_28
        Picture2(30) = _Picture2_30
        Picture2(31) = _Picture2_31
        Picture2(33) = _Picture2_33
        Picture2(34) = _Picture2_34
        Picture2(35) = _Picture2_35
        Picture2(41) = _Picture2_41
        Picture2(49) = _Picture2_49
        Picture2(57) = _Picture2_57
        Picture2(58) = _Picture2_58
        Picture2(59) = _Picture2_59
        Picture2(60) = _Picture2_60
        Picture2(62) = _Picture2_62
        Frame1.SuspendLayout()


        ' Both sizes are divided by the font ratio; with a ratio of 1.3, width becomes 520 / 1.3 =
        ' 400 and height 200.
        Me.Width = 520 / GSngSysFntHRatio
        Me.Height = 260 / GSngSysFntHRatio

        ' These calls repeat exactly the indices assigned above, so a new box must be added to
        ' both lists.
        Picture2_Paint(Picture2(0))
        Picture2_Paint(Picture2(1))
        Picture2_Paint(Picture2(2))
        Picture2_Paint(Picture2(3))
        Picture2_Paint(Picture2(4))
        Picture2_Paint(Picture2(5))
        Picture2_Paint(Picture2(6))
        Picture2_Paint(Picture2(9))
        Picture2_Paint(Picture2(10))
        Picture2_Paint(Picture2(17))
        Picture2_Paint(Picture2(18))
        Picture2_Paint(Picture2(22))
        Picture2_Paint(Picture2(24))
        Picture2_Paint(Picture2(25))
        Picture2_Paint(Picture2(26))
        Picture2_Paint(Picture2(27))
        Picture2_Paint(Picture2(28))
        Picture2_Paint(Picture2(30))
        Picture2_Paint(Picture2(31))
        Picture2_Paint(Picture2(33))
        Picture2_Paint(Picture2(34))
        Picture2_Paint(Picture2(35))
        Picture2_Paint(Picture2(41))
        Picture2_Paint(Picture2(49))
        Picture2_Paint(Picture2(57))
        Picture2_Paint(Picture2(58))
        Picture2_Paint(Picture2(59))
        Picture2_Paint(Picture2(60))
        Picture2_Paint(Picture2(62))
        Frame1.ResumeLayout()
        ' The check mark tracks whether this form is open; the FormClosing handler clears it
        ' again.
        mdi2010.menuMKHelp.Checked = True
	End Sub
	
    Private Sub frmMark_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mdi2010.menuMKHelp.Checked = False
    End Sub

    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        ' Tag must hold the box's own array index, since it selects both Picture2(Index) and
        ' ClsO(Index).
        Dim Index As Integer = eventSender.Tag
        Call FandS.ClsP(eventSender)
        ' Drawing goes into the box's Image rather than onto the screen, so an Image must already
        ' be assigned; the Graphics object is disposed after drawing.
        Dim clsGra As Graphics = Graphics.FromImage(Picture2(Index).Image)
        Call FandS.PRcaMaker(ClsO(Index), clsGra, 0, 0, Picture2(Index).ClientRectangle.Width, Picture2(Index).ClientRectangle.Height)
        clsGra.Dispose()
    End Sub
End Class
