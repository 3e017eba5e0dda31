Option Strict Off
Option Explicit On
Friend Class frmDayHourSet
	Inherits System.Windows.Forms.Form
    Dim modeFLG As Short
	Dim updateFLG As Short

	Private Sub ComboDD_Change()
		updateFLG = 1
	End Sub
	
	Private Sub ComboHH_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboHH.TextChanged
		updateFLG = 1
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_2.Click, _Command1_1.Click
        ' A Tag of 1 commits the choice on close; any other nonzero Tag closes without the save
        ' prompt.
        Dim Index As Short = CShort(eventSender.Tag)
        modeFLG = Index
		Me.Close()
	End Sub
	
	Private Sub frmDayHourSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim i As Short

        modeFLG = 0
		updateFLG = 0
		ComboHH.Enabled = False
		ComboHH.Items.Clear()
		ComboHH.Items.Insert(0, "授業なし")
		For i = 1 To prin.gintObiMax
			ComboHH.Items.Insert(i, Trim(Str(i)))
		Next i
		' An out-of-range gintSelHH leaves nothing preselected.
		If gintSelHH < ComboHH.Items.Count Then
            ComboHH.SelectedIndex = gintSelHH
		End If
        ComboHH.Visible = False
        ComboHH.Enabled = True
        ComboHH.Visible = True
		' Filling and selecting raise TextChanged, so the flag is cleared again here.
		updateFLG = 0
		Me.CenterToParent()
    End Sub
	
	Private Sub frmDayHourSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If modeFLG = 0 And updateFLG = 1 Then
            modeFLG = MsgBox("曜日と時限の指定を変更しますか", MsgBoxStyle.YesNoCancel, "終了")
            If modeFLG = MsgBoxResult.Cancel Then
                eventArgs.Cancel = True
                modeFLG = 0
                Exit Sub

            ElseIf modeFLG = MsgBoxResult.Yes Then            ' Ｙｅｓボタン!
                modeFLG = 1
            End If
        End If

        If modeFLG = 1 Then
            ' SelectedIndex is -1 when nothing is chosen, which keeps the previous gintSelHH.
            If ComboHH.SelectedIndex >= 0 Then
                gintSelHH = ComboHH.SelectedIndex
            End If
        End If
    End Sub

End Class
