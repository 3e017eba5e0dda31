' A startup dialog offering new file, reopen last, open file or close, plus a list of recent files
' read from the "Recent" registry section. Each choice closes it and hands the action to
' fmdiNenkan, while Timer1 keeps it in front until then.
Option Strict Off
Option Explicit On

Friend Class frmKidou
	Inherits System.Windows.Forms.Form
	
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		' Load disables the combo while selecting index 0, so that programmatic selection opens
		' nothing.
		If Not Combo1.Enabled Then Exit Sub
		' Index 0 is the prompt line, so combo index N matches registry slot N.
		If Combo1.SelectedIndex > 0 And Combo1.SelectedItem <> "" Then
			gstrLastFile = Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex))
			Timer1.Enabled = False
			Me.Close()
            fmdiNenkan.RECENTopen(Combo1.SelectedIndex)
			Timer2.Enabled = True
		End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click, _Command1_3.Click
		' Each button's Tag holds its number 0–3; case 3 just closes.
		Dim nIndex As Short = eventSender.Tag
		Timer1.Enabled = False
		Select Case nIndex
			Case 0
                fmdiNenkan.FileItemClick(constMenuFileNew)
			Case 1
                ' Slot 1 is the most recent file, the same one Load put into gstrLastFile.
                fmdiNenkan.RECENTopen(1)
			Case 2
                fmdiNenkan.FileItemClick(constMenuFileOpen)
			Case 3
				
		End Select
		Me.Close()
	End Sub
	
	''' <summary>
	''' Runs on Shown, not Load, so the form is already visible.
	''' </summary>
	Private Sub frmKidou_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		On Error Resume Next
		If GSngSysFntHRatio < 0.67! Then
			_Command1_0.Font = New System.Drawing.Font(_Command1_0.Font.FontFamily, 8.5!)
		End If
        ' Defaults to 0 when nothing is stored, which hides the combo.
        giRecentNumber = GetSetting("cyvibex", "Recent", "Num", 0)
        With Combo1
            Dim nIndex As Short
            Dim sItemName As String
            .Items.Clear()
            If giRecentNumber > 0 Then
                .Items.Add("以前の年間実績ファイルを指定")
                For nIndex = 1 To giRecentNumber
                    sItemName = GetSetting("cyvibex", "Recent", Trim(Str(nIndex)), "")
                    .Items.Add(sItemName)
                    If nIndex = 1 Then gstrLastFile = sItemName
                Next 
                .Enabled = False
                .SelectedIndex = 0
                .Enabled = True
            Else
                .Visible = False
            End If
            ' Only the 10 is divided, so at ratio 0.5 the margin is 20.
            Me.Height = Picture1.Height + 10 / GSngSysFntHRatio + Picture1.Top
            Me.Width = Picture1.Width + 10 / GSngSysFntHRatio
        End With
		CenterToParent()
		Me.BringToFront()
		
		Timer1.Enabled = True
		
		' With no recent file the reopen button stays disabled.
		If gstrLastFile = "" Then
			_Command1_1.Enabled = False
		Else
			ToolTip1.SetToolTip(_Command1_1, gstrLastFile & "を開きます")
			_Command1_1.Enabled = True
		End If
	End Sub
	
	Private Sub frmKidou_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		Call SetMousePtr(gintMOUSE_DEFAULT)
		Timer1.Enabled = False
		
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		On Error Resume Next
		Me.BringToFront()
	End Sub
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		Me.Close()
	End Sub
End Class
