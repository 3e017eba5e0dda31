' Lets the user pick a next step with radio buttons and opens it when the form closes. Command1
' sets endType to 1 and closes; FormClosing then opens the form for the checked option, while any
' other close, or no option among the first four checked, goes back to frmAutoReport.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmSetteiWZS
	Inherits System.Windows.Forms.Form
	Public Option1() As System.Windows.Forms.RadioButton
	''' <summary>
	''' Set to 0 on load and to 1 by Command1, so FormClosing can tell a confirmed choice from any
	''' other close.
	''' </summary>
	Dim endType As Integer
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		' Stopped first so Tick no longer pulls the form forward while it closes.
		Timer1.Enabled = False
		endType = 1
		Me.Close()
	End Sub
	
	Private Sub frmSetteiWZS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		endType = 0
		Me.Width = 327
		Me.Height = 213
        Me.Enabled = True
        ' Slots 4 to 8 stay Nothing so _Option1_9 keeps index 9; FormClosing reads only indexes 0
        ' to 3.
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2, _Option1_3, Nothing, Nothing, Nothing, Nothing, Nothing, _Option1_9}
End Sub

	Private Sub frmSetteiWZS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If endType = 0 Then
			gintDAME = 0
			frmAutoReport.Show()
			frmAutoReport.frmAutoReport_Paint(frmAutoReport)
		Else
			Me.Visible = False
			If Option1(0).Checked = True Then
				frmSetteiWZ.ShowDialog(mdi2019)
			ElseIf Option1(1).Checked = True Then 
				frmSetteiWZ1a.ShowDialog(mdi2019)
			ElseIf Option1(2).Checked = True Then 
				frmSetteiWZ1b.ShowDialog(mdi2019)
            ElseIf Option1(3).Checked = True Then
                frmTsuika.Sinki = True
                frmTsuika.Show()
                My.Application.DoEvents()
            Else
                gintDAME = 0
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
            End If
		End If
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Me.BringToFront()
		Me.Enabled = True
	End Sub
End Class
