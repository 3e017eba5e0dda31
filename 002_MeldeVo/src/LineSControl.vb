''' <summary>
''' メインパネル内の背景が透過の色も太さも自由に設定できる四角を描画するコントロール
''' </summary>
''' <remarks>メインパネル内に置かないと正常に動作しない</remarks>
Public Class LineSControl
    Inherits PictureBox

    ''' <summary>
    ''' 枠の色をシートの外枠に合わせる
    ''' </summary>
    Public Property LineColor As Color = Color.Black

    ''' <summary>
    ''' 枠の太さをシートの外枠に合わせる
    ''' </summary>
    Public Property LineWidth As Single = 1.0!

    '描画されている枠はデザイナのプロパティで変更できない
    Public Sub New()
        MyBase.BorderStyle = BorderStyle.None
        Me.BackColor = Color.Transparent
        ' Property initializers have already run, so this first frame always uses black at width
        ' 1; designer values appear only after the next resize.
        Me.BackgroundImage = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(BackgroundImage)
        g.DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2.0F, Height - LineWidth * 2.0F)
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' A zero-sized Bitmap would throw, so redrawing waits for a real size, and the old image
        ' is released only after its replacement is assigned.
        If Width <= 0 OrElse Height <= 0 Then Return
        Dim oldImage As Image = Me.BackgroundImage
        Me.BackgroundImage = New Bitmap(Width, Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(BackgroundImage), p As New Pen(LineColor, LineWidth)
            ' Width 2 on 100x50 draws at (2,2), sized 96x46.
            g.DrawRectangle(p, LineWidth, LineWidth, Width - LineWidth * 2.0F, Height - LineWidth * 2.0F)
        End Using
    End Sub
End Class
