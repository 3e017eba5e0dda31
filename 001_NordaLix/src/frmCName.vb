Option Strict Off
Option Explicit On
''' <summary>
''' Asked before a scheduling run (fSakusei with a flag other than 1, and fTuduki). 作成開始 stores
''' the time in gintSEIGEN and starts the countdown value gintLIMIT from it; キャンセル, Esc or the
''' close box leave gintLIMIT at 0, which the callers read as "do not run".
''' </summary>
Friend Class frmCName
	Inherits System.Windows.Forms.Form

	Private Sub frmCName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' gstrGoTitle names the target of a partial run, for example "指定された授業の"; it is
		' empty for a whole run.
		Me.Text = gstrGoTitle & "時間割の作成"
		Label1.Text = gstrGoTitle & "時間割の作成にかける時間を指定してください"
		' 300 seconds is the limit a whole run takes when no time has been set.
		If gintSEIGEN <= 0 Then gintSEIGEN = 300
		txtLIMIT.Value = Math.Min(Math.Max(gintSEIGEN, txtLIMIT.Minimum), txtLIMIT.Maximum)
	End Sub

	Private Sub comOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOK.Click
		gintSEIGEN = CInt(txtLIMIT.Value)
		gintLIMIT = gintSEIGEN
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub frmCName_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then gintLIMIT = 0
	End Sub
End Class
