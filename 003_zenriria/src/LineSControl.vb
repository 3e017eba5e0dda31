Imports System.Drawing.Drawing2D.GraphicsPath


''' <summary>
''' PictureBox showing a rectangle border drawn into BackgroundImage, inset by LineWidth on each
''' side.
''' </summary>
Public Class LineSControl
    Inherits PictureBox

    Public Property LineColor As Color
    Public Property LineWidth As Single

    Public Sub New()
        LineColor = Color.Black
        LineWidth = 1

        BorderStyle = BorderStyle.None
        BackColor = Color.Transparent
        BackgroundImage = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(Me.BackgroundImage)
        g.DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
    End Sub
    ''' <summary>
    ''' LineColor and LineWidth are read only here and in New, so changes show after the next
    ''' resize. A zero Width or Height keeps the previous image.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        If Width <= 0 OrElse Height <= 0 Then Return
        Dim oldImage As Image = BackgroundImage
        BackgroundImage = New Bitmap(Width, Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(Me.BackgroundImage), p As New Pen(LineColor, LineWidth)
            g.DrawRectangle(p, LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
        End Using
    End Sub

End Class
