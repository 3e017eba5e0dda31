Option Strict Off
Option Explicit On
''' <summary>
''' Opened by subRSel when a move would push a lesson out of a full room that holds two or more.
''' It lists TeTable(1..gintTeTableMAX), the lessons in that room at that period, with the one the
''' proposal picked selected. Ｏ Ｋ puts the chosen lesson into TeOSI(gintiOSI), so that lesson is
''' the one taken out of the room; キャンセル keeps the proposal's own choice.
''' </summary>
Friend Class frmRSel
	Inherits System.Windows.Forms.Form

	Private Sub frmRSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		Label1.Text = "教室（" & Trim(Room(TeOSI(gintiOSI).intRR).strName) & "）の " & frmTEIAN.fDHName(TeOSI(gintiOSI).intSDD, TeOSI(gintiOSI).intSHH) & " から押し出す授業を選んでください"
		List1.Items.Clear()
		For i = 1 To gintTeTableMAX
			List1.Items.Add(frmTEIAN.fKomaName(TeTable(i)))
			If TeTable(i).intSJ = TeOSI(gintiOSI).intSJ And TeTable(i).intNum = TeOSI(gintiOSI).intNum And TeTable(i).intJnum = TeOSI(gintiOSI).intJnum Then
				List1.SelectedIndex = i - 1
			End If
		Next
		If List1.SelectedIndex < 0 And List1.Items.Count > 0 Then List1.SelectedIndex = 0
	End Sub

	Private Sub comOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOK.Click
		If List1.SelectedIndex >= 0 Then
			TeOSI(gintiOSI) = TeTable(List1.SelectedIndex + 1).Clones()
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		comOK_Click(comOK, New System.EventArgs())
	End Sub
End Class
