Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)
        ' Escape sets gintCHUDAN only while gintDAME is 1; otherwise it's ignored.
        If (KeyAscii = System.Windows.Forms.Keys.Escape) And (定義.gintDAME = 1) Then
            定義.gintCHUDAN = 1
        End If

    End Sub


End Class
