' Draws a rectangle outline on a transparent, borderless PictureBox as its background image, using
' LineColor and LineWidth and set in by LineWidth from each edge. New draws it at the default size
' and each resize draws it on a new bitmap; changing LineColor or LineWidth alone does not redraw
' it.
Imports System.Drawing.Drawing2D

Public Class LineSControl : Inherits PictureBox

    Property LineColor As System.Drawing.Color = Color.Black
    Property LineWidth As Single = 1

    Public Sub New()
        BorderStyle = Windows.Forms.BorderStyle.None
        BackColor = Color.Transparent
        BackgroundImage = New Bitmap(Width, Height)
        ' The Graphics from the With block is released by the explicit Dispose at its end rather
        ' than by a Using block.
        With Graphics.FromImage(BackgroundImage)
            Using p As New Pen(LineColor, LineWidth)
                .DrawRectangle(p, LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
            End Using
            .Dispose()
        End With
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)

        If Width <= 0 OrElse Height <= 0 Then Return
        Dim oldImage As Image = BackgroundImage
        BackgroundImage = New Bitmap(Width, Height)
        ' The old bitmap is disposed only after the new one is assigned, so the control never
        ' holds a disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()
        With Graphics.FromImage(BackgroundImage)
            ' Inset by LineWidth: width 100 with LineWidth 1 draws at x 1, 98 wide. Nothing is
            ' redrawn when Width or Height is 0.
            Using p As New Pen(LineColor, LineWidth)
                .DrawRectangle(p, LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
            End Using
            .Dispose()
        End With

    End Sub

End Class
