' Startup launcher form with four buttons (new, reopen last file, open dialog, close) and a combo
' of recent files read from the registry at load. Reopening the last file and picking a recent
' entry both go through subOpenLastFile. That routine sets the shared data path and name globals,
' loads the file by its extension, retitles the main window and, on success, shows the report form
' and switches the menu mode. Timer1 keeps this form in front while it is open, and Timer2 closes
' it after an open made from the combo.
Option Strict Off
Option Explicit On
Friend Class frmKidouSP
	Inherits System.Windows.Forms.Form
	
	Public Command1() As System.Windows.Forms.Button
	
	''' <summary>
	''' A name ending in "ide" loads through funGetIdeFile. Any other name goes through
	''' subGetiddFILE and marks the data as updated. After the load, an empty gstrDESTPATH is what
	''' the block below reads as failure.
	''' </summary>
	Private Sub subOpenLastFile()
		'パスがファイル名の時
		If FileExists(gstrLastFile) = True Then
			gstrDataPathName = System.IO.Path.GetDirectoryName(gstrLastFile) & "\"
			gstrDataFileName = System.IO.Path.GetFileName(gstrLastFile)
			gstrDESTPATH = Trim(gstrLastFile)
			If LCase(Strings.Right(Trim(gstrDataFileName), 3)) = "ide" Then 
				' A zero return means success. On failure the path is cleared, the mode drops to 0
				' and the menus are refreshed before leaving early.
				If funGetIdeFile( gstrDESTPATH) = 0 Then 
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & ChrW(&H3000) & gstrDataFileName
					subPutRecentFiles(gstrDataPathName & gstrDataFileName) 
				Else 
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & ChrW(&H3000) & gstrDataFileName & "（エラー）"
					gstrDESTPATH = "" 
					gintModeFLG = 0
					Call subMenuSET() 
					Exit Sub 
				End If 
			Else 
				If subGetiddFILE( gstrDESTPATH, "HCLTSJ")=0 Then 
					' Replaces the last character of the name with "e", so "data.idd" is titled
					' "data.ide" and a later save uses the new format.
					Mid(gstrDataFileName, Len(gstrDataFileName), 1) = "e"
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & ChrW(&H3000) & gstrDataFileName
					Call MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", MsgBoxStyle.OkOnly, "確認")
				End If 
				gintUpdateFlg = 1
			End If 
			If gstrDESTPATH = "" Then 
				gstrDataFileName = ""
			Else
                mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & ChrW(&H3000) & gstrDataFileName
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                gintModeFLG = 2
                Call subMenuSET()
                ' The timetable window opens only when lessons exist (gintJyugyo + gintSJyugyo
                ' above zero) and gintAIRENDO is nonzero.
                If (gintJyugyo + gintSJyugyo > 0) And gintAIRENDO Then
                    frmTenall2.Show()
                    frmTenall2.WindowState = Windows.Forms.FormWindowState.Normal
                    frmTenall2.Enabled = True
                End If
            End If
        Else 
            ' When no file is found, the user is prompted and the main window's open-file menu
            ' handler runs instead.
            MsgBox("ファイルを指定して開いて下さい")
            mdi2019.menuOpen_Click(mdi2019, New System.EventArgs())
        End If 
    End Sub

    Private SFin As Boolean = False
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' SFin stays False until the load handler finishes, so selection changes raised while the
        ' combo is being filled are ignored.
        If SFin = False Then Exit Sub
        If Combo1.Enabled = False Then Exit Sub
        ' Index 0 is the prompt row added at load, so only real file entries open anything. Timer1
        ' is stopped so the form stops pulling itself forward, and Timer2 closes it on its next
        ' tick.
        If Combo1.SelectedIndex > 0 Then
            gstrLastFile = Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex))
            Timer1.Enabled = False
            subOpenLastFile()
            RegSort(0)
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click, _Command1_3.Click
        ' Each button's Tag picks the action: 0 new file, 1 reopen the last file, 2 open dialog, 3
        ' just close. DoEvents lets pending window messages run before the main window acts.
        Select Case CInt(eventSender.Tag)
            Case 0
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                mdi2019.menuShinki_Click(Nothing, New System.EventArgs())
                Me.Close()
            Case 1
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                subOpenLastFile()
                Me.Close()
            Case 2
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                mdi2019.menuOpen_Click(Nothing, New System.EventArgs())
                Me.Close()
            Case 3
                System.Windows.Forms.Application.DoEvents()
                Me.Close()
        End Select
    End Sub

	Private Sub frmKidouSP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.HandleCreated
        ' The array must be built before Command1(1) is used below.
        Command1 = New System.Windows.Forms.Button() {_Command1_0, _Command1_1, _Command1_2, _Command1_3}
        On Error Resume Next
        ' Num holds the count, and each path is stored under the key "1" through that count. With
        ' Num = 3 the combo gets the prompt plus three paths at indices 1 to 3.
        giRecentNumber = CShort(GetSetting("nordaLixT", "Recent", "Num", CStr(0)))
		If giRecentNumber > 0 Then
			Combo1.Items.Add("以前の時間割ファイルを指定")
			For i As Integer = 1 To giRecentNumber
				Dim strTemp As String = GetSetting("nordaLixT", "Recent", Trim(Str(i)),"")
				Combo1.Items.Add(strTemp)
			Next 
		Else
			Combo1.Visible = False
		End If
		Me.Height = Picture1.Top + Picture1.Height
		Me.Width = Picture1.Width
		Call CenterToScreen()
		Call Me.BringToFront()
		' The reopen button stays disabled when there is no last file to open.
		If gstrLastFile = "" Then
			Command1(1).Enabled = False
		Else
			Call ToolTip1.SetToolTip(Command1(1), gstrLastFile & "を開きます")
			Command1(1).Enabled = True
		End If
		If gintGuideMSGB = 1 Then
            gstrGuideMES(1) = "イデアのＡＩ時間割スクールパックを起動します。初心者用ガイドメッセージ表示がオンになっています。"
			gintGuideFLG = 1
			gintGuideNum = 0
			Call subGuideMES()
		End If
		SFin = True
	End Sub
	
	''' <summary>
	''' Stopping Timer1 prevents further BringToFront calls on a form that is closing.
	''' </summary>
	Private Sub frmKidouSP_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Timer1.Enabled = False
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Me.BringToFront()
	End Sub
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		Me.Close()
	End Sub

    Private Sub frmKidouSP_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Selecting the prompt row at index 0 shows it by default, and the change handler skips
        ' index 0.
        If Combo1.Items.Count > 0 Then Combo1.SelectedIndex = 0
        Timer1.Enabled = True
    End Sub
End Class
