Imports System.Drawing.Drawing2D

Public Class LineSControl : Inherits PictureBox

    Property LineColor As System.Drawing.Color = Color.Black
    Property LineWidth As Single = 1

    Public Sub New()
        BorderStyle = Windows.Forms.BorderStyle.None
        BackColor = Color.Transparent
        ' Drawn at the default size and colours, so a later LineColor or LineWidth change shows
        ' only after a resize.
        BackgroundImage = New Bitmap(Width, Height)
        With Graphics.FromImage(BackgroundImage)
            .DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
        End With
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)

        BackgroundImage = New Bitmap(Width, Height)
        With Graphics.FromImage(BackgroundImage)
            ' Inset by LineWidth: width 100 with LineWidth 1 draws at x 1, 98 wide. New Bitmap
            ' throws when Width or Height is 0.
            .DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
        End With

    End Sub

End Class
