' Adds wheel zoom, wheel scrolling and middle-button panning to PrintPreviewControl by reaching
' the base class's private "position" field and "SetPositionNoInvalidate" method through
' reflection. BindPosition caches these in FInf and MInf and runs from CreateHandle, so
' SetCurrentPosition, PosChange and the wheel handler need the handle to exist first; OnMouseMove
' checks for Nothing instead. Pos is the scroll position that these methods share, and it is
' reread from the field before most moves. Each move calls the private setter and then Refresh to
' repaint.
Imports System.Windows.Forms.PrintPreviewControl
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Design
Imports System.Security.Permissions
Imports System.Windows.Forms.VisualStyles

Public Class ScrollPrintPreviewControl
	Inherits PrintPreviewControl


    Private Pos As Point
    Private TYP As Type
    Private FInf As Reflection.FieldInfo
    Private MInf As Reflection.MethodInfo
    Public Sub New()
        ' Mono's PrintPreviewControl starts at size 0, which no Bitmap takes; .NET's starts at 100 x 100.
        Size = New Size(100, 100)
        DoubleBuffered = True
        BackgroundImage = New Bitmap(ClientRectangle.Width, ClientRectangle.Height)
    End Sub

	Public Sub BindPosition()
		TYP = GetType(PrintPreviewControl)
		' If the base class has no such private member, GetField and GetMethod return Nothing, and
		' later GetValue or Invoke calls throw.
		FInf = TYP.GetField("position", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.ExactBinding)
		MInf = TYP.GetMethod("SetPositionNoInvalidate", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.ExactBinding)
		Refresh()
	End Sub

	Protected Overrides Sub CreateHandle()
		MyBase.CreateHandle()
		BindPosition()
	End Sub

    Public Sub SetCurrentPosition(CP As Point)
        Pos = CP
        ' The private setter does not invalidate the control, so Refresh is needed to show the
        ' move.
        MInf.Invoke(Me, New Object() {Pos})
        Me.Refresh()
    End Sub
    Public Sub PINVP()
        Using g As Graphics = Me.CreateGraphics()
            ' This paints synchronously on a CreateGraphics surface instead of going through the
            ' message queue.
            Me.InvokePaint(Me, New PaintEventArgs(g, Me.ClientRectangle)) '再描画
        End Using
    End Sub
    ''' <summary>
    ''' The amounts are ByRef, so the adjusted values are written back to the caller.
    ''' </summary>
    Public Sub PosChange(ByRef AmountX As Integer, ByRef AmountY As Integer)
		' The Static flag is per instance and blocks re-entry while Refresh runs.
		Static Busy As Boolean = False
		If Busy Then Return
		Busy = True
        Pos = FInf.GetValue(Me)
        ' Each axis tries the amount scaled by Zoom, then the raw amount, then a tenth of it, then
        ' zero, and takes the first that keeps the coordinate positive; with Pos.X = 50, Zoom = 2
        ' and AmountX = -40, 50 - 80 fails and 50 - 40 = 10 passes, so -40 is kept.
        If (Pos.X + CInt(AmountX * Zoom)) > 0 Then
            AmountX = CInt(AmountX * Zoom)
        ElseIf (Pos.X + AmountX) > 0 Then
        ElseIf (Pos.X + CInt(AmountX / 10)) > 0 Then
            AmountX = CInt(AmountX / 10)
        Else
            AmountX = 0
        End If

        If (Pos.Y + CInt(AmountY * Zoom)) > 0 Then
            AmountY = CInt(AmountY * Zoom)
        ElseIf (Pos.Y + AmountY) > 0 Then
        ElseIf (Pos.Y + CInt(AmountY / 10)) > 0 Then
            AmountY = CInt(AmountY / 10)
        Else
            AmountY = 0
        End If


        Pos = New Point(Pos.X + AmountX, Pos.Y + AmountY)
		MInf.Invoke(Me, New Object() {Pos})
		Me.Refresh()
		Busy = False
	End Sub

    ''' <summary>
    ''' 正しいマウスホイールに反応して プレビュー
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        Dim kb As Devices.Keyboard = My.Computer.Keyboard
        Static Busy As Boolean

        If kb.CtrlKeyDown Then
            If kb.ShiftKeyDown Then
                ' Ctrl+Shift changes Zoom by Delta / 12000 (0.01 per 120 notch) and Ctrl alone by
                ' Delta / 1200 (0.1 per notch), only while the result stays positive.
                If Zoom > 0 And Zoom + e.Delta / 12000.0 > 0 Then
                    If Busy Then Return
                    Busy = True

                    Zoom = Zoom + e.Delta / 12000.0
                End If
            Else
                If Zoom > 0 And Zoom + e.Delta / 1200.0 > 0 Then
                    If Busy Then Return
                    Busy = True

                    Zoom = Zoom + e.Delta / 1200.0
                End If
            End If
        Else
            ' Without Ctrl, the view scrolls by Delta / 12 (10 pixels per 120 notch), falling back
            ' to a Delta / 120 step near the top.
            If Pos.Y - (e.Delta / 12) > 0 Then
                Pos = FInf.GetValue(Me)
                Pos = New Point(Pos.X, Pos.Y - (e.Delta / 12))

                If Busy Then Return
                Busy = True

                MInf.Invoke(Me, New Object() {Pos})
                Me.Refresh()
            Else
                If Pos.Y - (e.Delta / 120) > 0 Then
                    Pos = FInf.GetValue(Me)
                    Pos = New Point(Pos.X, Pos.Y - (e.Delta / 120))

                    If Busy Then Return
                    Busy = True

                    MInf.Invoke(Me, New Object() {Pos})
                    Me.Refresh()
                End If
            End If
        End If

        Busy = False
    End Sub

    ''' <summary>
    ''' mouse移動でのプレビュー
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        Static V As Point
        Me.Focus() ' throw the focus to the control to receive mouse-wheel messages
        ' Dragging moves from the anchor recorded at the last non-middle move; dragging 30 pixels
        ' right lowers X by 30.
        If e.Button = MouseButtons.Middle Then
            If MInf IsNot Nothing Then _
                MInf.Invoke(Me, New Object() {Pos + (V - e.Location)})
            Me.Refresh()
        Else
            ' Any move without the middle button records the anchor point and the current position
            ' for the next drag.
            V = e.Location
            If FInf IsNot Nothing Then _
                Pos = FInf.GetValue(Me)
        End If
    End Sub
End Class
