Option Strict Off
Option Explicit On
Friend Class fmLOG
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The scheduling appends each step to Text1.Text, which puts the caret back at the start; the
	''' caret is moved to the end so the newest line stays in view while the run goes on.
	''' </summary>
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		Text1.SelectionStart = Len(Text1.Text)
		Text1.ScrollToCaret()
	End Sub
End Class
