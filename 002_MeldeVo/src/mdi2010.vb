Imports VB = Microsoft.VisualBasic

''' <summary>
''' The tool's MDI main window: File (open, save as, band slide, recent files, exit), settings
''' (band-slide options), the views, the window list and help. Every other window is its child.
''' </summary>
Partial Friend Class mdi2010
    Inherits System.Windows.Forms.Form

    ' Re-entry guards for Open and Save As.
    Dim openRunning As Boolean
    Dim saveAsRunning As Boolean

    Private Sub mdi2010_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        subGetRecentFiles()
        Call subMenuSET()
    End Sub

    Private Sub mdi2010_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unsaved work (a loaded .idd or a band slide) is offered for saving; Cancel keeps the window.
        If gintUpdateFlg Then
            Select Case MsgBox("現在の編集内容をファイルに保存しますか", MsgBoxStyle.YesNoCancel, "終了の確認")
                Case MsgBoxResult.Yes
                    menuSaveAs_Click(menuSaveAs, New System.EventArgs())
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
            End Select
        End If
    End Sub

    Public Sub menuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOpen.Click
        If openRunning Then Exit Sub
        openRunning = True
        Dim wCHR As String
        Dim wRET As Integer
        If gintUpdateFlg Then
            If MsgBox("現在の編集内容をファイルに保存しますか", MsgBoxStyle.YesNo, "保存の確認") = MsgBoxResult.Yes Then
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If
        End If
        wCHR = fstrGetPathName(3, "")
        If wCHR <> "" Then
            wRET = subUNLoadAll()
            OpenFile(wCHR)
        End If
        openRunning = False
    End Sub

    ''' <summary>
    ''' Reads an .ide (funGetIdeFile) or an older .idd (subGetiddFILE), as the command line does,
    ''' and shows the timetable information. A file that fails to load leaves mode 0.
    ''' </summary>
    Public Sub OpenFile(ByVal strF As String)
        SeparatePathAndFile(strF, gstrDataPathName, gstrDataFileName)
        subInitTBL()
        gintUpdateFlg = 0
        If InStr(1, VB.Right(gstrDataFileName, 3), "ide", CompareMethod.Text) > 0 Then
            If funGetIdeFile(strF) <> 0 Then
                Me.Text = gconstMyName & "(エラー)"
                gintModeFLG = 0 : subMenuSET()
                Exit Sub
            End If
        Else
            Dim iddRet As Short = 1
            Try
                iddRet = subGetiddFILE(strF, "HCLTSJ")
            Catch ex As Exception
                ' A file of another format raises the reader's own message; its file stays open.
                FileClose()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
            End Try
            If iddRet <> 0 Then
                Me.Text = gconstMyName & "(エラー)"
                gintModeFLG = 0 : subMenuSET()
                Exit Sub
            End If
            ' The data is saved in the new format, so the name turns to .ide.
            Mid(gstrDataFileName, Len(gstrDataFileName), 1) = "e"
            MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", MsgBoxStyle.OkOnly, "確認")
            gintUpdateFlg = 1
        End If
        subPutRecentFiles(strF)
        RegSort(0)
        Me.Text = gconstMyName & gstrDataFileName
        gintModeFLG = 2 : subMenuSET()
        frmAutoReport.Show()
        frmAutoReport.frmAutoReport_Paint(frmAutoReport)
    End Sub

    Public Sub menuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSaveAs.Click
        If saveAsRunning Then Exit Sub
        saveAsRunning = True
        Dim wNEW As String
        wNEW = fstrGetPathName(-2, gstrDataPathName & gstrDataFileName)
        If wNEW <> "" Then
            If funPutIdeFile(wNEW) = 0 Then
                gstrDataFileName = gstrGetFile : gstrDataPathName = gstrGetPath
                gintUpdateFlg = 0
                Me.Text = gconstMyName & gstrDataFileName
                subPutRecentFiles(wNEW)
                RegSort(0)
                Call subMenuSET()
            End If
        End If
        saveAsRunning = False
    End Sub

    Sub MRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strF As String
        Dim wRET As Integer
        strF = GetSetting(gconstRegName, "Recent", Trim(Str(sender.MergeIndex)), "")
        If strF = "" Then Exit Sub
        wRET = subUNLoadAll()
        OpenFile(strF)
    End Sub

    ''' <summary>
    ''' Delete on a selected recent file removes it from the list.
    ''' </summary>
    Sub MRecent_Keydown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> System.Windows.Forms.Keys.Delete Then Exit Sub
        For i As Integer = 8 To menuFile.DropDownItems.Count - 2
            If menuFile.DropDownItems(i).Selected Then
                RegSort(menuFile.DropDownItems(i).MergeIndex)
                Exit Sub
            End If
        Next
    End Sub

    Public Sub menuSASIKAE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSASIKAE.Click
        frmsasikae.Show()
        frmsasikae.BringToFront()
    End Sub

    ''' <summary>
    ''' 結合出力: reads a second .ide onto the open timetable (funGetIdeFile2 numbers its classes,
    ''' rooms, subjects, teachers and lessons after the ones there), rebuilds the placements and
    ''' reports it; the combined timetable is written out with Save As.
    ''' </summary>
    Public Sub menuketuO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuketuO.Click
        Dim wCHR As String
        wCHR = fstrGetPathName(13, "")
        If wCHR = "" Then Exit Sub
        If funGetIdeFile2(wCHR, " CRLTJ") <> 0 Then Exit Sub
        Call sJSSETALL()
        gstrMDataFileName = gstrGetFile
        gstrReport = "を結合"
        gintUpdateFlg = 1
        Call subMenuSET()
        frmAutoReport.Show()
        frmAutoReport.frmAutoReport_Paint(frmAutoReport)
    End Sub

    Public Sub menuOption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOption.Click
        frmMOption.Show()
        frmMOption.BringToFront()
    End Sub

    Public Sub menuEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuEnd.Click
        If subUNLoadAll() = 0 Then Me.Close()
    End Sub

    Public Sub menuView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuView.Click
        If menuView.Checked Then
            frmAutoReport.Close()
        Else
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If
    End Sub

    Public Sub menuITIRAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuITIRAN.Click
        menuITIRAN.Checked = True
        frmTenall2.Show()
        frmTenall2.BringToFront()
    End Sub

    Public Sub menuMKHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuMKHelp.Click
        If menuMKHelp.Checked Then
            frmMark.Close()
        Else
            frmMark.Show()
        End If
    End Sub

    Public Sub menuClass_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuClass.Click, menuCJyugyo.Click
        frmClassJA.Show()
        frmClassJA.BringToFront()
    End Sub

    Public Sub menuRoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuRoom.Click
        frmRoomA.Show()
        frmRoomA.BringToFront()
    End Sub

    Public Sub menuLesson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLesson.Click
        frmLessonA.Show()
        frmLessonA.BringToFront()
    End Sub

    Public Sub menuTeach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTeach.Click
        frmTeachA.Show()
        frmTeachA.BringToFront()
    End Sub

    Public Sub menuTJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTJyugyo.Click
        ' The window shows teacher gintTNO (the first until one is chosen) and steps through them.
        If gintTNO < 1 Then gintTNO = 1
        frmTeachJS.Show()
        frmTeachJS.BringToFront()
    End Sub

    Public Sub menuJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuJyugyo.Click
        frmJyugyo.Show()
        frmJyugyo.BringToFront()
    End Sub

    ''' <summary>
    ''' The class list's pop-up: class (its timetable), room, subject and teacher tiles, lessons
    ''' and elective lessons.
    ''' </summary>
    Public Sub menuClassJM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _
        _menuClassJM_1.Click, _menuClassJM_2.Click, _menuClassJM_3.Click, _menuClassJM_4.Click, _menuClassJM_5.Click, _menuClassJM_6.Click
        Select Case CInt(eventSender.Tag)
            Case 1
                Dim fmClass As New frmClassS
                fmClass.Show()
            Case 2
                frmRoomA.Show()
            Case 3
                frmLessonA.Show()
            Case 4
                frmTeachA.Show()
            Case 5
                frmJyugyo.Show()
                frmJyugyo.BringToFront()
            Case 6
                frmSJyugyo.Show()
                frmSJyugyo.BringToFront()
        End Select
    End Sub

    Private Sub _windowitem_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_0.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub _windowitem_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_1.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub _windowitem_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_2.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Public Sub menuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuHelp.Click
        Call subHELPOpen(CStr(0))
    End Sub

End Class
