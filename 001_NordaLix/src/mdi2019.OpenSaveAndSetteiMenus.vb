' These event handlers on the main MDI form run the file commands (open, save, save as, auto
' backup, new), set the items of the make and settings drop-downs, and show child forms. Enabling
' rules depend on shared counts such as gintClass, gintTeach, gintRoom, gintLesson, gintJyugyo and
' gintSJyugyo, and on gintDAME. The current file lives in gstrDataFileName and gstrDataPathName,
' and after fstrGetPathName returns a non-empty result the chosen name and folder are read from
' gstrGetFile and gstrGetPath. gintUpdateFlg marks unsaved edits. Open and the test-timetable
' command may call Save As from inside their own handler, which the re-entry flags below account
' for.
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports VB = Microsoft.VisualBasic

Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' openRunning, saveRunning and saveAsRunning block re-entry into Open, Save and Save As. Each is set on entry and cleared
	''' on every exit path after it is set.
	''' </summary>
	Dim openRunning As Boolean
	Dim saveRunning As Boolean
	Dim saveAsRunning As Boolean

#Region "イベントプロシージャ"

    ''' <summary>
    ''' Builds a test timetable from the current data. It needs at least one class and one teacher,
    ''' asks for confirmation unless gintGuideMSG is nonzero, unloads child forms, and offers to
    ''' save pending edits. It then opens frmsinki in mode 2.
    ''' </summary>
    Public Sub menuKantanT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanT.Click
        On Error Resume Next
        ' On Error Resume Next above means a failing message box or form call does not stop the
        ' steps that follow.
        If gintClass = 0 Then
            VB.MsgBox("クラスを登録してから使用してください", MsgBoxStyle.Information, "クラス未登録")
            Exit Sub
        End If
        ' gintShikenCC is set to the class count plus one, so 5 classes give 6. The assignment
        ' comes before the teacher check, so it changes even when the handler then exits for lack
        ' of teachers.
        gintShikenCC = gintClass + 1
        If gintTeach = 0 Then
            VB.MsgBox("先生を登録してから使用してください", MsgBoxStyle.Information, "先生未登録")
            Exit Sub
        End If
        '現在の時間割データをもとに試験時間割を作成しますか？
        If gintGuideMSG = 0 Then
            Dim intansW As Integer = VB.MsgBox("現在の時間割データをもとに試験時間割を作成しますか", MsgBoxStyle.OkCancel, "確認")
            If intansW = MsgBoxResult.Cancel Then Exit Sub
        End If
        Call subUNLoadAll()
        '編集内容の保存指示
        If gintUpdateFlg Then
            If VB.MsgBox("現在の編集内容をファイルに保存しますか", MsgBoxStyle.YesNo, "保存の確認") _
               = MsgBoxResult.Yes Then
                Dim wOLD, wOLDPATH, wNEW As String
                wOLD = gstrDataFileName : wOLDPATH = gstrDataPathName
                ' An empty result means the dialog was cancelled, and nothing is written.
                wNEW = fstrGetPathName(-2, gstrDataFileName) '-2:SAVE DIALOG
                If wNEW = "" Then
                    '取り止め
                Else
                    ' The globals switch to the chosen name before the write. On a nonzero result
                    ' they go back to wOLD and wOLDPATH, so the title and recent list keep naming
                    ' the earlier file.
                    gstrDataFileName = gstrGetFile : gstrDataPathName = gstrGetPath
                    Dim intRETUN As Object
                    intRETUN = funPutIdeFile(wNEW)
                    ' Zero from funPutIdeFile means the write succeeded. Only then are the unsaved
                    ' flag, the title and the recent-file entry for the new name updated.
                    If intRETUN = 0 Then
                        gintUpdateFlg = False
                        Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                        subPutRecentFiles(wNEW)
                    Else
                        gstrDataFileName = wOLD : gstrDataPathName = wOLDPATH
                    End If
                    subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                End If
            End If
        End If
        ' Whatever was answered above, the data is marked as edited before the test-timetable form
        ' opens.
        gintUpdateFlg = 1
        ' frmsinki is shown only when exactly one form remains open after subUNLoadAll.
        If System.Windows.Forms.Application.OpenForms.Count = 1 Then
            sinkiMODE = 2
            frmsinki.Show()
            frmsinki.BringToFront()
            frmsinki.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
    End Sub

    Public Sub menuLesson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLesson.Click

        ' sAllFlgSET runs before error trapping is switched on, so an error there is not
        ' suppressed.
        sAllFlgSET(20, "L")

        On Error Resume Next

        frmLessonA.Show()
        frmLessonA.BringToFront()
        frmLessonA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuLJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLJyugyo.Click
        On Error Resume Next
        frmLessonJA.Show()
        frmLessonJA.BringToFront()
        frmLessonJA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuLock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLock.Click
        ' Both lock items do the same two steps: sAllFlgSET2(10), then sfrmPaintALL so every form
        ' is repainted at once.
        sAllFlgSET2(10)
        sfrmPaintALL()
    End Sub

    Public Sub menuLock2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLock2.Click
        sAllFlgSET2(10)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Runs when the make drop-down opens, not on a click, so item states are recomputed each time
    ''' the menu is shown.
    ''' </summary>
    Public Sub menuMake_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuMake.DropDownOpening
        ' While gintDAME is nonzero, a piece placement is under way. The drop-down is closed again
        ' before any item changes.
        If gintDAME Then VB.MsgBox("駒入れの作業中は他の操作を行わないでください", MsgBoxStyle.Information, Nothing) : menuMake.HideDropDown() : Exit Sub
        ' Each selection array is resized to an upper bound of its count plus one, keeping
        ' existing entries. With gintRoom = 8, gintSELRoom gets indexes 0 to 9.
        ReDim Preserve gintSELClass(gintClass + 1), gintSELRoom(gintRoom + 1), gintSELLesson(gintLesson + 1), gintSELTeach(gintTeach + 1)
        gintShiteFLG = 0
        ' The building, list, tile and designation items need at least one lesson of either kind.
        ' Otherwise they are all disabled.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            menuSMake.Enabled = False
            menuDMake.Enabled = False
            menuDMake2.Enabled = False
            menuSMake2(1).Enabled = False
            menuSMake2(2).Enabled = False
            menuSMake2(3).Enabled = False
            menuSMake3.Enabled = False
            menuITIRAN.Enabled = False
            menuNOKORIKOMA.Enabled = False
            menuTAIRUC.Enabled = False
            menuTAIRUR.Enabled = False
            menuTAIRUL.Enabled = False
            menuTAIRUT.Enabled = False
            menuZen1.Enabled = False
            menuZen2.Enabled = False
            menuSHITEI3.Enabled = False
            menuSHITEI4.Enabled = False
            menuSHITEI5.Enabled = False
            menuSHITEI6.Enabled = False
            menuSHITEIA.Enabled = False
            menuSHITEIB.Enabled = False
            menuSHITEIC.Enabled = False
        Else
            menuSMake.Enabled = True
            menuDMake.Enabled = True
            menuDMake2.Enabled = True
            menuSMake2(1).Enabled = True
            menuSMake2(2).Enabled = True
            menuSMake2(3).Enabled = True
            menuSMake3.Enabled = True
            menuITIRAN.Enabled = True
            menuNOKORIKOMA.Enabled = True
            menuTAIRUC.Enabled = True
            menuTAIRUR.Enabled = True
            menuTAIRUL.Enabled = True
            menuTAIRUT.Enabled = True
            menuZen1.Enabled = True
            menuZen2.Enabled = True
            menuSHITEI3.Enabled = True
            menuSHITEI4.Enabled = True
            menuSHITEI5.Enabled = True
            menuSHITEI6.Enabled = True
            menuSHITEIA.Enabled = True
            menuSHITEIB.Enabled = True
            menuSHITEIC.Enabled = True
        End If

        If gintDAME > 0 Then
            menuSMake.Enabled = False
            menuDMake.Enabled = False
            menuDMake2.Enabled = False
            menuSMake2(1).Enabled = False
            menuSMake2(2).Enabled = False
            menuSMake2(3).Enabled = False
            menuSMake3.Enabled = False
            menuSHITEI3.Enabled = False
            menuSHITEI4.Enabled = False
            menuSHITEI5.Enabled = False
            menuSHITEI6.Enabled = False
            menuSHITEIA.Enabled = False
            menuSHITEIB.Enabled = False
            menuSHITEIC.Enabled = False
        End If
        ' All four tile checks are cleared first, then set for each open MDI child whose Name
        ' matches one of the four grid forms, so the marks reflect the windows actually open.
        menuTAIRUT.Checked = False : menuTAIRUC.Checked = False : menuTAIRUL.Checked = False : menuTAIRUR.Checked = False
        Dim wForm As Object
        For Each wForm In Me.MdiChildren
            If wForm.Name = "frmClassA" Then
                menuTAIRUC.Checked = True
            ElseIf wForm.Name = "frmTeachA" Then
                menuTAIRUT.Checked = True
            ElseIf wForm.Name = "frmRoomA" Then
                menuTAIRUR.Checked = True
            ElseIf wForm.Name = "frmLessonA" Then
                menuTAIRUL.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The item's check state decides the action: a checked item closes frmMark, and an unchecked
    ''' one shows it. The check then flips.
    ''' </summary>
    Public Sub menuMKHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuMKHelp.Click
        On Error Resume Next
        If menuMKHelp.Checked = True Then
            menuMKHelp.Checked = False
            frmMark.Close()
        Else
            menuMKHelp.Checked = True
            frmMark.Show()
        End If
    End Sub

    Public Sub menuNOKORIKOMA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuNOKORIKOMA.Click

        On Error Resume Next

        frmNOKORI.Show()
        frmNOKORI.BringToFront()
        frmNOKORI.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOpen.Click
        ' Re-entry guard for Open. Every path that leaves after this point must clear openRunning, or later
        ' Open clicks do nothing.
        If openRunning Then Exit Sub
        openRunning = True
        Dim wCHR As String
        Dim wRET As Integer

        '2016/08/21 ADD START
        Dim wFlg As Integer
        ' gintItteFLG is zeroed only while sItteCLEAR runs, then restored, so the clear always
        ' sees 0 while the user's setting survives.
        wFlg = gintItteFLG
        gintItteFLG = 0
        sItteCLEAR()
        gintItteFLG = wFlg
        '2016/08/21 ADD END

        If gintUpdateFlg Then
            ' A "Yes" saves through Save As. A "No" drops the edits when the new file loads.
            If VB.MsgBox("現在の編集内容をファイルに保存しますか", MsgBoxStyle.YesNo, "保存の確認") _
                 = MsgBoxResult.Yes Then
                ' Runs the Save As handler directly. If saveAsRunning is already set, this call returns
                ' without saving.
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If
        End If
        ' Child forms are unloaded before the open dialog appears. The return value is not checked
        ' here.
        wRET = subUNLoadAll()
        ' Mode 3 shows the open dialog. An empty result means cancel, and then only the guard is
        ' cleared.
        wCHR = fstrGetPathName(3, "")
        If wCHR = "" Then
            openRunning = False
        Else
            ' The tables are reset by subInitTBL before loading, and the title shows the new-data
            ' label until a load succeeds.
            gstrDataFileName = gstrGetFile : gstrDataPathName = gstrGetPath
            subInitTBL()
            Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　(新規)"
            ' The loader is chosen from the last three characters of the name, ignoring case.
            ' "plan.IDE" goes to funGetIdeFile, and "plan.idd" or any other ending goes to
            ' subGetiddFILE.
            If InStr(1, VB.Right(gstrDataFileName, 3), "ide", CompareMethod.Text) > 0 Then
                '.ide
                wRET = funGetIdeFile(wCHR)
                If wRET = 0 Then
                    subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                    Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                Else
                    Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　(エラー)"
                    ' On a failed load, mode 0 is set and the menus are refreshed before leaving.
                    ' The file name globals still hold the chosen file.
                    openRunning = False : gintModeFLG = 0 : subMenuSET() : Exit Sub
                End If
            Else
                'iddに対する処理
                If subGetiddFILE(wCHR, "HCLTSJ") = 0 Then
                    subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                    ' The loaded name is given the ide form. "plan.idd" becomes "plan.ide", and
                    ' "plan.dat" is cut after its first dot to give "plan.ide". A name with no dot
                    ' gets ".ide" appended.
                    If InStr(1, gstrDataFileName, "idd", CompareMethod.Text) > 0 Then
                        Mid(gstrDataFileName, InStr(1, gstrDataFileName, "idd", CompareMethod.Text), 3) = "ide"
                    ElseIf InStr(1, gstrDataFileName, ".", CompareMethod.Text) > 0 Then
                        gstrDataFileName = VB.Left(gstrDataFileName, InStr(1, gstrDataFileName, ".", CompareMethod.Text)) & "ide"
                    Else
                        gstrDataFileName = gstrDataFileName & ".ide"
                    End If
                    Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                    VB.MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", MsgBoxStyle.OkOnly, "確認")
                Else
                    ' The name is cleared on failure, so a later Save falls through to Save As.
                    gstrDataFileName = ""
                    Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　(エラー)"
                    openRunning = False : gintModeFLG = 0 : subMenuSET() : Exit Sub
                End If
                ' After a successful idd load the data always counts as unsaved.
                gintUpdateFlg = 1
            End If
            ' Opening the automatic backup file goes straight to Save As, so the user picks a new
            ' name before working on it.
            If InStr(gstrDataFileName, "自動バックアップ.ide") Then
                VB.MsgBox("自動バックアップファイルを開きました。名前を変えて保存して下さい", MsgBoxStyle.Critical, "保存して下さい")
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If
            ' Mode 2 marks data as loaded, and subMenuSET updates the menus for it. The report
            ' form is then shown and painted directly.
            gintModeFLG = 2 : subMenuSET()
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
            ' frmTenall2 opens only when lessons exist and gintAIRENDO is nonzero.
            If (gintJyugyo + gintSJyugyo > 0) And gintAIRENDO Then
                frmTenall2.Show()
                frmTenall2.WindowState = System.Windows.Forms.FormWindowState.Normal : frmTenall2.Enabled = True
            End If
            ' The guard is cleared before RegSort(0), so a new Open is accepted once loading is
            ' done.
            openRunning = False
            RegSort(0)
        End If
    End Sub

    Public Sub menuOption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOption.Click

    End Sub

    Public Sub menuOption1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOption1.Click

        On Error Resume Next

        frmOption.Show()
        frmOption.BringToFront()
        frmOption.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuOptionV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOptionV.Click
        On Error Resume Next
        frmOptionV.Show()
        frmOptionV.BringToFront()
        frmOptionV.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuOptionSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOptionSP.Click
        On Error Resume Next
        frmOptionSP.Show()
        frmOptionSP.BringToFront()
        frmOptionSP.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuRJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuRJyugyo.Click
        On Error Resume Next
        frmRoomJA.Show()
        frmRoomJA.BringToFront()
        frmRoomJA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuRoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuRoom.Click
        sAllFlgSET(20, "R")
        On Error Resume Next
        frmRoomA.Show()
        frmRoomA.BringToFront()
        frmRoomA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Save is ignored while gintDAME is positive.
    ''' </summary>
    Public Sub menuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSave.Click
        If gintDAME > 0 Then Exit Sub
        If saveRunning Then Exit Sub
        saveRunning = True
        ' Save needs at least one class, room, lesson or teacher. With none, the message is shown
        ' and the guard cleared.
        If gintClass = 0 And gintRoom = 0 And gintLesson = 0 And gintTeach = 0 Then
            VB.MsgBox("保存すべきデータがありません。クラス、教室、科目、先生などの設定を行ってください。", 10, Nothing)
            saveRunning = False
            Exit Sub
        End If
        ' With no file name yet, Save becomes Save As. saveRunning is cleared here because Save As uses its
        ' own guard, saveAsRunning.
        If gstrDataFileName = "" Then
            menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            saveRunning = False
        Else
            Dim intRETUN As Integer
            ' The file is written to the folder and name joined as they stand in the globals.
            intRETUN = funPutIdeFile(gstrDataPathName & gstrDataFileName)
            ' On a nonzero result the unsaved flag stays set, so the data still counts as unsaved.
            If intRETUN = 0 Then
                gintUpdateFlg = False
                subPutRecentFiles(gstrDataPathName & gstrDataFileName)
            End If
            If gstrDataFileName = "" Then
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　(新規)"
            Else
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
            End If
            subPutRecentFiles(gstrDataPathName & gstrDataFileName)
            ' The report form is shown between sWindowSave and sWindowLoad, in the same order Save
            ' As uses.
            sWindowSave()
            frmAutoReport.Show()
            sWindowLoad()
            saveRunning = False
        End If
    End Sub

    Public Sub menuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSaveAs.Click
        ' Both early exits below also reset gintCHUDAN to 0.
        If saveAsRunning Then Exit Sub
        saveAsRunning = True
        Dim wOLD, wNEW As String
        Dim wOLDPATH As String
        wOLD = gstrDataFileName : wOLDPATH = gstrDataPathName
        If gintClass = 0 And gintRoom = 0 And gintLesson = 0 And gintTeach = 0 Then
            VB.MsgBox("保存すべきデータがありません。クラス、教室、科目、先生などの設定を行ってください。", 10, Nothing)
            saveAsRunning = False : gintCHUDAN = 0
            Exit Sub
        End If
        ' The save dialog starts from the current full path, so the user sees the present name as
        ' the default.
        wNEW = fstrGetPathName(-2, gstrDataPathName & gstrDataFileName) '-2:SAVE DIALOG
        If wNEW = "" Then
            saveAsRunning = False : gintCHUDAN = 0
            Exit Sub
        Else
            gstrDataFileName = gstrGetFile : gstrDataPathName = gstrGetPath
            Dim intRETUN As Object
            intRETUN = funPutIdeFile(wNEW)
            If intRETUN = 0 Then
                gintUpdateFlg = False
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版　" & gstrDataFileName
                subPutRecentFiles(wNEW)
            Else
                ' A failed write restores both old globals, so the title and later saves still use
                ' the earlier file.
                gstrDataFileName = wOLD : gstrDataPathName = wOLDPATH
            End If
            subPutRecentFiles(gstrDataPathName & gstrDataFileName)
            ' RegSort(0) runs whether or not the write succeeded.
            RegSort(0)
            sWindowSave()
            frmAutoReport.Show()
            sWindowLoad()
            saveAsRunning = False
        End If
    End Sub

    ''' <summary>
    ''' The sign of gintSaveAuto carries the on/off state. Turning it off negates the value and
    ''' keeps its size, so 15 becomes -15, and the next prompt offers 15 again through Math.Abs.
    ''' </summary>
    Public Sub menuSaveAuto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSaveAuto.Click
        If gintSaveAuto > 0 Then
            gintSaveAuto = 0 - Math.Abs(gintSaveAuto)
            VB.MsgBox("自動バックアップは解除されました", MsgBoxStyle.OkOnly, "自動バックアップの設定")
            Exit Sub
        End If
        'ここから新規設定
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(VB.GetSetting("nordaLixT", "OPTION", "SAVEPATH", VB.GetSetting("nordaLixT", "USER", "AplPath", ".\") & "自動バックアップ.ide"))) Then
            VB.MsgBox("バックアップ先のフォルダが正しく設定されていません。再設定してください。", MsgBoxStyle.OkOnly, "自動バックアップの設定")
            ' A new local instance is created, so the shared frmOptionV form is not used here.
            Dim frmOptionV As New frmOptionV
            ' Its constructor makes it an MDI child, which ShowDialog refuses, so it is shown and
            ' waited for until it is hidden or closed.
            frmOptionV.Show()
            ' Messages are pumped every 10 ms until the form hides or closes, then the instance is
            ' disposed.
            Do While frmOptionV.Visible : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
            frmOptionV.Dispose()
            ' A folder that is still missing is only reported. The interval prompt still follows.
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(VB.GetSetting("nordaLixT", "OPTION", "SAVEPATH", VB.GetSetting("nordaLixT", "USER", "AplPath", ".\") & "自動バックアップ.ide"))) Then
                VB.MsgBox("自動バックアップは正しく設定されませんでした。", MsgBoxStyle.OkOnly, "自動バックアップの設定")
            End If
        End If
        Dim wINTX As String
        wINTX = VB.InputBox("自動バックアップのおよその間隔を分単位で指定してください。" & Chr(13) & "バクアップ先はオプションの「表示＆その他オプション」で指定できます", "自動バックアップの設定", Str(Math.Abs(gintSaveAuto)))
        ' Cancel, empty, non-numeric or out-of-range input returns without changing gintSaveAuto
        ' or the timer.
        If wINTX = "" Then Exit Sub
        If IsNumeric(Trim(wINTX)) = False Then Exit Sub
        ' The rounded value is range-checked before CShort so the conversion cannot overflow.
        ' "40000" exits, and "2.6" rounds to 3 and passes.
        If Math.Round(CDbl(Trim(wINTX))) > Short.MaxValue Or Math.Round(CDbl(Trim(wINTX))) < Short.MinValue Then Exit Sub
        Dim wINT As Integer
        wINT = CShort(wINTX)
        ' Timer1 is enabled for any accepted value. A value of zero or less is stored and reported
        ' as off, matching the positive-means-on rule above.
        Timer1.Enabled = True
        If wINT <= 0 Then VB.MsgBox("自動バックアップは解除されました", MsgBoxStyle.OkOnly, "自動バックアップの設定")
        gintSaveAuto = wINT
        ' The interval is persisted as text under OPTION/SAVEAUTO in the application's settings.
        SaveSetting("nordaLixT", "OPTION", "SAVEAUTO", CStr(gintSaveAuto))

    End Sub

    ''' <summary>
    ''' Runs when the settings drop-down opens. Every item is enabled first and then switched off by
    ''' the rules below, so states from the last opening never carry over. menuSjyugyoA is enabled
    ''' only when gintUsers exceeds 1.
    ''' </summary>
    Public Sub menuSettei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSettei.DropDownOpening
        menuJyugyo.Enabled = True
        menuSjyugyo.Enabled = True
        If gintUsers > 1 Then menuSjyugyoA.Enabled = True
        menuCJyugyoA.Enabled = True
        menuCJyugyo.Enabled = True
        menuRJyugyo.Enabled = True
        menuLJyugyo.Enabled = True
        menuTJyugyo.Enabled = True
        menuJugyoDel.Enabled = True
        menuJugyoDel2.Enabled = True
        menuJugyoDelJ.Enabled = True
        menuJugyoDelS.Enabled = True
        menuJugyoJisuJ.Enabled = True
        menuJugyoJisuS.Enabled = True
		' Entering lessons needs classes, teachers, lessons and rooms. If any count is zero, every
		' entry item is disabled.
		If gintClass = 0 Or gintTeach = 0 Or gintLesson = 0 Or gintRoom = 0 Then
			menuCJyugyoA.Enabled = False
			menuJyugyo.Enabled = False
			menuSjyugyo.Enabled = False
			menuSjyugyoA.Enabled = False
			menuCJyugyo.Enabled = False
			menuRJyugyo.Enabled = False
			menuLJyugyo.Enabled = False
			menuTJyugyo.Enabled = False
		End If
        ' Deleting lessons needs at least one lesson of either kind. The J and S items below each
        ' depend on their own count.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            menuJugyoDel.Enabled = False
            menuJugyoDel2.Enabled = False
        End If
        If gintJyugyo = 0 Then
            menuJugyoJisuJ.Enabled = False
            menuJugyoDelJ.Enabled = False
        End If
        If gintSJyugyo = 0 Then
            menuJugyoJisuS.Enabled = False
            menuJugyoDelS.Enabled = False
        End If
        ' The view check follows frmAutoReportFLG.
        If frmAutoReportFLG Then
            menuView.Checked = True
        Else
            menuView.Checked = False
        End If
        ' Unlike the make menu, this check runs after the item states are set, so the items are
        ' already updated when the drop-down is hidden.
        If gintDAME <> 0 Then
            VB.MsgBox("駒入れの作業中は他の操作を行わないでください", MsgBoxStyle.Information, Nothing) : menuSettei.HideDropDown() : Exit Sub
        End If
    End Sub

    Public Sub menuShinki_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuShinki.Click

        On Error Resume Next
        ' A new data set starts only when subUNLoadAll returns 0. frmsinki then opens in mode 0,
        ' where the test-timetable command uses mode 2.
        If subUNLoadAll() = 0 Then
            sinkiMODE = 0

            frmsinki.Show()
            frmsinki.BringToFront()
            frmsinki.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
    End Sub

#End Region
End Class
