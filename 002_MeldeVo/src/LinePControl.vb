''' <summary>
''' メインパネル内の背景が透過の色も太さも自由に設定できる四角を描画するコントロール
''' </summary>
''' <remarks>メインパネル内に置かないと正常に動作しない</remarks>
Public Class LinePControl
    Inherits Panel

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
        ' The defaults from the property initializers are already set here, so the first frame is
        ' black and 1 pixel wide. A zero size makes Bitmap throw.
        Me.BackgroundImage = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(BackgroundImage)
        g.DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2.0F, Height - LineWidth * 2.0F)
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' A new bitmap replaces the old one on every resize to a nonzero size. The inset matches LineWidth: 80x40
        ' with width 1 draws at (1,1) sized 78x38. Property changes show only after a resize.
        If Width <= 0 OrElse Height <= 0 Then Return
        Dim oldImage As Image = Me.BackgroundImage
        Me.BackgroundImage = New Bitmap(Width, Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(BackgroundImage), p As New Pen(LineColor, LineWidth)
            g.DrawRectangle(p, LineWidth, LineWidth, Width - LineWidth * 2.0F, Height - LineWidth * 2.0F)
        End Using
    End Sub
End Class
