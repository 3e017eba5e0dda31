' An MDI child form that shows a grid of picture boxes, each holding a mark drawn once when the
' form loads. Creating the form attaches it to mdi2019 and shows that parent. The load handler
' gathers the designer fields into the Label1 and Picture2 arrays, sizes the form and paints each
' picture box through Picture2_Paint. The menuMKHelp check mark is set on load and cleared on
' closing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmMark
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
        ' Creating the form makes it a child of mdi2019 and shows the parent, so the form opens
        ' inside the MDI window.
        Me.MdiParent = mdi2019
        mdi2019.Show()
	End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        On Error Resume Next
        Me.Close()

    End Sub

    Private Sub frmMark_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Label1 = New Windows.Forms.Label() {Me._Label1_0, Me._Label1_1, Me._Label1_2, Me._Label1_3, Me._Label1_4, Me._Label1_5, Me._Label1_6, Me._Label1_7, Me._Label1_8, Me._Label1_9, Me._Label1_10, Me._Label1_11, Me._Label1_12, Me._Label1_13, Me._Label1_14, Me._Label1_15, Me._Label1_16, Me._Label1_17, Me._Label1_18, Me._Label1_19, Me._Label1_20, Me._Label1_21, Me._Label1_22, Me._Label1_23, Me._Label1_24, Me._Label1_25, Me._Label1_26, Me._Label1_27, Me._Label1_28}
        ' Each slot's position matches the designer field's suffix, and slots with no picture box
        ' hold Nothing, so only filled indices may be painted.
        Picture2 = New Windows.Forms.PictureBox() {Me._Picture2_0, Me._Picture2_1, Me._Picture2_2, Me._Picture2_3, Me._Picture2_4, Me._Picture2_5, Me._Picture2_6, Nothing, Nothing, Me._Picture2_9, Me._Picture2_10, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Picture2_17, Me._Picture2_18, Nothing, Nothing, Nothing, Me._Picture2_22, Nothing, Me._Picture2_24, Me._Picture2_25, Me._Picture2_26, Me._Picture2_27, Me._Picture2_28, Nothing, Me._Picture2_30, Me._Picture2_31, Nothing, Me._Picture2_33, Me._Picture2_34, Me._Picture2_35, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Picture2_41, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Picture2_49, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Picture2_57, Me._Picture2_58, Me._Picture2_59, Me._Picture2_60, Nothing, Me._Picture2_62}

        ' Frame1 layout stays suspended while the form is resized and the boxes are drawn, and
        ' resumes after the last box is painted.
        Me.Frame1.SuspendLayout()

        'ボックスのサイズを大きい値にしてから行う
        Me.Width = CInt(520 / 定義.GSngSysFntHRatio)
        ' Both sizes are divided by the font ratio, so a ratio of 1.25 gives a width of 416 and a
        ' height of 208.
        Me.Height = CInt(260 / 定義.GSngSysFntHRatio)

        ' Each non-Nothing slot of Picture2 is painted once, in index order.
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
        Me.Frame1.ResumeLayout()
        ' The menu check mark shows that this form is open, and FormClosing clears it.
        mdi2019.menuMKHelp.Checked = True
    End Sub
    Private Sub frmMark_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mdi2019.menuMKHelp.Checked = False
    End Sub
    ''' <summary>
    ''' Finds the mark by the box's Tag, so each box's Tag must equal its own index in Picture2, and
    ''' the box must already hold an Image to draw into.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim G As System.Drawing.Graphics
        Dim Index As Integer

        Index = CInt(eventSender.Tag)

        'グラフィックにボタンを描画先
        FandS.ClsP(eventSender)
        ' Drawing goes into the box's Image rather than its screen surface, so the mark stays when
        ' the box repaints.
        G = System.Drawing.Graphics.FromImage(Picture2(Index).Image)

        ' Draws the mark from 定義.ClsO for this index over the whole client area, starting at the
        ' top-left corner.
        FandS.PRcaMaker(定義.ClsO(Index), G, 0.0!, 0.0!, Picture2(Index).ClientRectangle.Width, Picture2(Index).ClientRectangle.Height)
        G.Dispose()

    End Sub

End Class
