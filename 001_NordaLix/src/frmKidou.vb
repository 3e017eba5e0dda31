''' <summary>
''' Startup dialog that starts a new timetable, reopens the last file, opens one from a recent-file
''' list kept in the registry, or shows the open-file dialog. Every file load goes through
''' subOpenLastFile, which reads the path in the shared gstrLastFile, picks a reader by extension,
''' sets the main window caption and, on success, sets mode 2 and shows the report form. The form
''' depends on globals set elsewhere, such as gstrLastFile and the guide-message flag. Timer1 brings
''' the dialog to the front on each tick until it closes. Timer2 is started after a recent file is
''' chosen and closes the dialog on its first tick.
''' </summary>
Friend Class frmKidou
    Inherits System.Windows.Forms.Form

    Private Sub subOpenLastFile()
        If basCommon.FileExists(gstrLastFile) Then
            gstrDataPathName = System.IO.Path.GetDirectoryName(gstrLastFile) & "\"
            gstrDataFileName = System.IO.Path.GetFileName(gstrLastFile)

            gstrDESTPATH = Trim(gstrLastFile)
            ' Names ending in "ide", in any case, go to funGetIdeFile; every other name goes to
            ' the subGetiddFILE reader.
            If LCase(Microsoft.VisualBasic.Right(Trim(gstrDataFileName), 3)) = "ide" Then
                ' A zero return means success. Any other value clears gstrDESTPATH and resets the
                ' mode to 0, so the check further down empties the file name.
                If fileinout.funGetIdeFile(gstrDESTPATH) = 0 Then
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                    subPutRecentFiles(gstrDataPathName & gstrDataFileName) '最近使ったファイル名をレジストリに書く
                Else
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName & "（エラー）"
                    gstrDESTPATH = ""
                    gintModeFLG = 0
                    subMenuSET()
                End If
            Else
                If fileinout.subGetiddFILE(gstrDESTPATH, "HCLTSJ") = 0 Then
                    ' Overwrites the last character of the name with "e", so "plan.idd" becomes
                    ' "plan.ide". A later save then uses the format the message mentions.
                    Mid$(gstrDataFileName, Len(gstrDataFileName), 1) = "e"
                    mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                    MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", vbOKOnly, "確認")
                End If

                ' Set on this branch whether the load returned zero or not.
                gintUpdateFlg = 1
            End If

            ' gstrDESTPATH is emptied here only after a failed "ide" load.
            If gstrDESTPATH = "" Then
                gstrDataFileName = ""
            Else
                mdi2019.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                gintModeFLG = 2
                subMenuSET()
                ' frmTenall2 opens only when the two lesson counts add up to more than zero and
                ' gintAIRENDO is nonzero.
                If (((gintJyugyo + gintSJyugyo) > 0) And (gintAIRENDO)) Then
                    frmTenall2.Show()
                    frmTenall2.WindowState = FormWindowState.Normal
                    frmTenall2.Enabled = True
                End If
            End If

        Else
            MsgBox("ファイルを指定して開いて下さい")
            ' If the remembered path no longer exists, the open-file dialog is shown instead.
            mdi2019.menuOpen_Click(Nothing, New System.EventArgs())
        End If
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' The load handler disables Combo1 while it fills the list and selects index 0, so that
        ' selection does not open a file.
        If Not Combo1.Enabled Then Exit Sub
        ' Index 0 is the prompt entry, and items 1 to N match registry values "1" to "N".
        If Combo1.SelectedIndex > 0 Then
            gstrLastFile = Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex))
            ' Stops the bring-to-front timer during the load. Timer2 then closes the dialog.
            Timer1.Enabled = False
            subOpenLastFile()
            Call RegSort(0) 'レジストリの並び換え
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_3.Click, _Command1_2.Click, _Command1_1.Click, _Command1_0.Click
        ' Each button's Tag holds its action: 0 new, 1 last file, 2 browse, 3 just close.
        Select Case CInt(eventSender.Tag)
            Case 0
                mdi2019.menuShinki_Click(Me, New System.EventArgs())
                Me.Close()
            Case 1
                '起動時に直前のファイルを開く？
                subOpenLastFile()
                Me.Close()
            Case 2
                '起動時に時間割を指定して開く？
                mdi2019.menuOpen_Click(Nothing, New System.EventArgs())
                Me.Close()
            Case 3
                Me.Close()
        End Select
    End Sub

    Private Sub frmKidou_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' An empty or missing count gives 0, which hides the list.
        giRecentNumber = GetSetting("nordaLixT", "Recent", "Num", CStr(0))
        Dim iCnt As Short
        If giRecentNumber > 0 Then
            Combo1.Items.Add("以前の時間割ファイルを指定")
            For iCnt = 1 To giRecentNumber
                Static RecentFiles As String
                RecentFiles = GetSetting("nordaLixT", "Recent", Trim(Str(iCnt)), "")
                Combo1.Items.Add(RecentFiles)
            Next iCnt
            Combo1.Enabled = False
            If Combo1.Items.Count > 0 Then
                Combo1.SelectedIndex = 0
            End If

            ' Pending window messages are handled while the combo is still disabled.
            System.Windows.Forms.Application.DoEvents()
            Combo1.Enabled = True
        Else
            Combo1.Visible = False
        End If

        Me.Height = Picture1.Top + Picture1.Height
        Me.Width = Picture1.Width

        Me.CenterToParent()
        Me.BringToFront()
        Timer1.Enabled = True
        ' The reopen button is enabled only when a last file is recorded, and its tooltip shows
        ' that path.
        If gstrLastFile = "" Then
            _Command1_1.Enabled = False
        Else
            ToolTip1.SetToolTip(_Command1_1, gstrLastFile & "を開きます")
            _Command1_1.Enabled = True
        End If
        If gintGuideMSGB = 1 Then
            gstrGuideMES(1) = "イデアのＡＩ時間割を起動します。初心者用ガイドメッセージ表示がオンになっています。"
            gintGuideFLG = 1
            gintGuideNum = 0
            subGuideMES()
        End If
    End Sub
    Private Sub frmKidou_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stops the timer so it does not bring a closing form back to the front.
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        '1000パルスに設定する

        '1秒毎にウィンドウを最前面にする
        On Error Resume Next
        Me.BringToFront()
    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        ' Closes the dialog one tick after a recent file has been opened.
        Me.Close()
    End Sub
End Class
