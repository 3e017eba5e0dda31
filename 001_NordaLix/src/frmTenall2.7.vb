Imports System.Threading
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private [of] As Boolean

    Private Sub Pic1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
        ' Any earlier move that set [of] blocks every later move until it is cleared.
        If [of] = True Then Exit Sub
        If TimerP = True Then [of] = False : Exit Sub
        If Pic1.Image Is Nothing Then [of] = False : Exit Sub
        If MThread IsNot Nothing AndAlso MThread.ThreadState = ThreadState.Running Then [of] = False : Exit Sub
        Try
            [of] = True
            ' The lambda captures eventArgs, so the thread works with this movement.
            If Me.IsHandleCreated Then MThread = New Thread(Sub() NnormalPix1(eventArgs))
            If MThread IsNot Nothing Then
                MThread.Priority = ThreadPriority.AboveNormal
                MThread.Start()
            End If
        Catch ex As Exception
            ' Only a disposed form clears [of] here, so later moves can still start a thread.
            If TypeOf ex Is ObjectDisposedException Then
                [of] = False
                Exit Sub
            End If
        End Try
    End Sub

End Class
