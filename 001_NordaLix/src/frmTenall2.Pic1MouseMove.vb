Imports System.Threading
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private mouseMoveRunning As Boolean
    ' True while a MouseMoveContext handles a move; HandleMouseMove clears it on every path.
    Friend IsMoving As Boolean

    ''' <summary>
    ''' Runs on MThread for one move over Pic1: the move is handled by a MouseMoveContext on the
    ''' form's own thread, which owns the grid, scroll bars and tooltip, and mouseMoveRunning is then cleared so
    ''' that the next move is taken.
    ''' </summary>
    Private Sub NnormalPix1(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ctx As New MouseMoveContext With {.Args = e, .Frm = Me}
        Try
            IsMoving = True
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then Me.Invoke(New MethodInvoker(AddressOf ctx.HandleMouseMove))
        Catch ex As Exception
            ' The form was closed while the move waited.
            IsMoving = False
        Finally
            mouseMoveRunning = False
        End Try
    End Sub

    Private Sub Pic1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
        ' Any earlier move that set mouseMoveRunning blocks every later move until it is cleared.
        If mouseMoveRunning = True Then Exit Sub
        If TimerP = True Then mouseMoveRunning = False : Exit Sub
        If Pic1.Image Is Nothing Then mouseMoveRunning = False : Exit Sub
        If MThread IsNot Nothing AndAlso MThread.ThreadState = ThreadState.Running Then mouseMoveRunning = False : Exit Sub
        Try
            mouseMoveRunning = True
            ' The lambda captures eventArgs, so the thread works with this movement.
            If Me.IsHandleCreated Then MThread = New Thread(Sub() NnormalPix1(eventArgs))
            If MThread IsNot Nothing Then
                MThread.Priority = ThreadPriority.AboveNormal
                MThread.Start()
            End If
        Catch ex As Exception
            ' Only a disposed form clears mouseMoveRunning here, so later moves can still start a thread.
            If TypeOf ex Is ObjectDisposedException Then
                mouseMoveRunning = False
                Exit Sub
            End If
        End Try
    End Sub

End Class
