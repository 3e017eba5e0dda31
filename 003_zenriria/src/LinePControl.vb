Imports System.Drawing.Drawing2D.GraphicsPath

''' <summary>
''' Panel showing a rectangle border drawn into BackgroundImage, inset by LineWidth on each side.
''' </summary>
Public Class LinePControl
    Inherits Panel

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
    ''' resize. New Bitmap throws when Width or Height is 0.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        BackgroundImage = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(Me.BackgroundImage)
        g.DrawRectangle(New Pen(LineColor, LineWidth), LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
    End Sub
End Class
