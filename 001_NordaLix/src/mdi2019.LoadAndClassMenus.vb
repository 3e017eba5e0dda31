' Sets up the main MDI window. On load it runs Main, builds the indexed menu arrays and restores
' the saved window position and size. On closing it offers to save, stores the window geometry and
' closes the help PDF viewer. Geometry goes through the "nordaLixT"/"Rect" settings as 15 times
' the pixel value: it is divided by 15 on load and multiplied by 15 on close, so both ends must
' keep the same factor. Menu handlers open the class, room, lesson and teacher windows, and
' background work reaches BGWork either directly or through INVBGWORK on the form's thread.
Imports System.IO
Partial Friend Class mdi2019
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで必要です。"
    ''' <summary>
    ''' Declared WithEvents so that handlers in this class can attach to its events with Handles
    ''' clauses.
    ''' </summary>
    Protected Friend WithEvents BGtuduki As System.ComponentModel.BackgroundWorker
    Public WithEvents pdPrinter As System.Drawing.Printing.PrintDocument
#End Region

    ''' <summary>
    ''' Copies the designer menu items into the arrays so that index n refers to item _n; index 0 of
    ''' each array keeps the placeholder item. It must run after mdi2019_Load has created the
    ''' arrays, because it only assigns into existing slots.
    ''' </summary>
    Private Sub HNDmake()
        menuClassJM(1) = _menuClassJM_1
        menuClassJM(2) = _menuClassJM_2
        menuClassJM(3) = _menuClassJM_3
        menuClassJM(4) = _menuClassJM_4
        menuClassJM(5) = _menuClassJM_5
        menuClassJM(6) = _menuClassJM_6
        menuClassJM(7) = _menuClassJM_7
        menuClassJM(8) = _menuClassJM_8
        menuClassJM(9) = _menuClassJM_9
        menuClassJM(10) = _menuClassJM_10

        menuSMake2(1) = _menuSMake2_1
        menuSMake2(2) = _menuSMake2_2
        menuSMake2(3) = _menuSMake2_3

    End Sub
    Private Sub mdi2019_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call Main()

        ' The sizes are 11 and 4 so that indices 1–10 and 1–3 are usable; slot 0 is never replaced
        ' by HNDmake.
        menuClassJM = New ToolStripMenuItem() {New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem}
        menuSMake2 = New ToolStripMenuItem() {New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem, New ToolStripMenuItem}
        HNDmake()

        ' From here on, any failing step is skipped and the next one runs, so a missing help file,
        ' settings value or recent-file list does not stop the load.
        On Error Resume Next
        HelpProvider1.HelpNamespace = Path.Combine(Application.StartupPath, "cyvibex.chm")
        subGetRecentFiles()


        ' The stored values are written in mdi2019_FormClosing as 15 times the pixel position;
        ' negatives are clamped to 0 before the division.
        Dim wT As Integer = GetSetting("nordaLixT", "Rect", "top", 0)
        Dim wL As Integer = GetSetting("nordaLixT", "Rect", "left", 0)

        If wT < 0 Then wT = 0
        If wL < 0 Then wL = 0

        Me.Top = 1 / 15 * wT
        Me.Left = 1 / 15 * wL

        ' With no stored size, the defaults give 8804 / 15 ≈ 587 pixels high and 11840 / 15 ≈ 789
        ' pixels wide.
        Me.Height = 1 / 15 * CSng(GetSetting("nordaLixT", "Rect", "height", 8804))
        Me.Width = 1 / 15 * CSng(GetSetting("nordaLixT", "Rect", "width", 11840))
        Me.WindowState = CShort(GetSetting("nordaLixT", "Rect", "state", 0))
        ' A position of (0, 0), which is what the defaults give on a first run, centers the window
        ' instead.
        If 15 * Me.Top < 0 Or 15 * Me.Left < 0 Or (15 * Me.Top = 0 And 15 * Me.Left = 0) Then CenterToParent()

        ' A window whose stored state is minimized is reopened as a normal window.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If

        Call subMenuSET()

    End Sub
    Private Sub mdi2019_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub mdi2019_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Only applies in the normal state, and keeps the window from moving above or left of the
        ' origin, the same rule the load applies to stored positions.
        If Me.WindowState = FormWindowState.Normal Then
            If 15 * Me.Top < 0 Then Me.Top = 0
            If 15 * Me.Left < 0 Then Me.Left = 0
        End If
    End Sub
    Private Sub mdi2019_FormClosing(ByVal eventSender As System.Object,
                                    ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' On a Windows shutdown, pending edits (gintUpdateFlg > 0) are saved without asking first.
        If eventArgs.CloseReason = CloseReason.WindowsShutDown Then
            If gintUpdateFlg > 0 Then Call subSaveAuto()
        End If

        ' Set to 1 here, so that a 0 seen after menuSaveAs_Click can only have been set during
        ' that call.
        gintCHUDAN = 1
        If Threading.Thread.CurrentThread IsNot Nothing Then
            If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
            End If
        End If
        If gintDAME <> 0 Then
        End If

        Dim kotae As MsgBoxResult
        Application.DoEvents()
        ' Any nonzero gintUpdateFlg counts as unsaved edits.
        If gintUpdateFlg Then
            kotae = MsgBox("現在の編集内容をファイルに保存しますか", MsgBoxStyle.YesNoCancel, "終了の確認")
            If kotae = MsgBoxResult.Yes Then
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
                ' When Save As leaves gintCHUDAN at 0, the close is cancelled and the report
                ' window is shown and painted again instead of exiting.
                If gintCHUDAN = 0 Then
                    eventArgs.Cancel = True
                    menuView.Checked = True
                    frmAutoReportFLG = True ''非表示をいったん解除した
                    frmAutoReport.Show()

                    Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                    Return
                End If
            ElseIf kotae = MsgBoxResult.Cancel Then 'キャンセル
                ' Cancel keeps the application open and brings the report window back the same
                ' way, painting it at once.
                eventArgs.Cancel = True
                menuView.Checked = True
                frmAutoReportFLG = True ''非表示をいったん解除した
                frmAutoReport.Show()
                Call frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                Return
            End If
        End If

        ' Maximized is saved before switching to normal, and minimized becomes normal before
        ' saving. As a result, the stored state is never minimized, and the bounds saved below are
        ' those of a normal window in every case.
        Select Case WindowState
            Case FormWindowState.Normal
                SaveSetting("nordaLixT", "Rect", "state", WindowState)
            Case FormWindowState.Minimized
                WindowState = FormWindowState.Normal
                SaveSetting("nordaLixT", "Rect", "state", WindowState)
            Case FormWindowState.Maximized
                SaveSetting("nordaLixT", "Rect", "state", WindowState)
                WindowState = FormWindowState.Normal
        End Select

        ' Multiplied by 15 to match the division in mdi2019_Load; for example, Left = 100 is
        ' stored as "1500".
        SaveSetting("nordaLixT", "Rect", "top", CStr(15 * Top))
        SaveSetting("nordaLixT", "Rect", "left", CStr(15 * Left))
        SaveSetting("nordaLixT", "Rect", "height", CStr(15 * Height))
        SaveSetting("nordaLixT", "Rect", "width", CStr(15 * Width))



        Try

            ' The guide is looked for in the current directory, not in the startup path used for
            ' the help namespace.
            If Not File.Exists(CurDir() & "\詳細ガイド.pdf") Then
            Else

                ' Only when a help process exists and its name is known: the first process of that
                ' name whose title contains the guide's file name is asked to close its main
                ' window, and the method returns there.
                If PRCHelp IsNot Nothing Then
                    If GstrNameOfHelpP <> "" Then
                        Dim instance As Process()
                        instance = Process.GetProcessesByName(GstrNameOfHelpP)
                        For ii As Integer = 0 To instance.Length - 1
                            If instance(ii).MainWindowTitle.Contains("詳細ガイド.pdf") Then
                                instance(ii).CloseMainWindow()
                                Return

                            End If
                        Next

                    End If
                End If
            End If


        Catch ex As Exception
        End Try


    End Sub

    'メニュークリックメソッド
    Public Sub menuCJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuCJyugyo.Click

        ' Errors while showing are skipped; the form is raised and restored from minimized, so it
        ' becomes visible even if it was already open.
        On Error Resume Next
        frmClassJA.Show()
        frmClassJA.BringToFront()
        frmClassJA.WindowState = System.Windows.Forms.FormWindowState.Normal

    End Sub
    'リボン用
    Public Sub menuCJyugyoA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuCJyugyoA.Click

        ' Same show, raise and restore sequence as menuCJyugyo_Click, for the frmClassJSA window.
        On Error Resume Next
        frmClassJSA.Show()
        frmClassJSA.BringToFront()
        frmClassJSA.WindowState = System.Windows.Forms.FormWindowState.Normal

    End Sub
    'メニュークリックメソッド　クラスの授業
    Public Sub menuClass_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuClass.Click
        ' sAllFlgSET(20, "C") runs before the error handler is set, so a failure there is not
        ' skipped.
        Call sAllFlgSET(20, "C")
        On Error Resume Next
        frmClassA.Show()
        frmClassA.BringToFront()
        frmClassA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub



    'CNOPEN
    Public Sub menuClassJM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _
        _menuClassJM_1.Click, _menuClassJM_2.Click, _menuClassJM_3.Click, _menuClassJM_4.Click, _
        _menuClassJM_5.Click, _menuClassJM_6.Click, _menuClassJM_7.Click, _menuClassJM_8.Click, _menuClassJM_9.Click, _
        _menuClassJM_10.Click
        ' The menu item's Tag picks the action. Values 1–4 show a tile window and open the current
        ' class, room, lesson or teacher number. Values 5 and 6 raise the lesson windows. Values
        ' 7–10 open the same current numbers in the lesson-check windows without showing them
        ' first. A Tag of Nothing becomes 0 and, like any value outside 1–10, does nothing.
        Select Case CInt(eventSender.Tag)
            Case 1
                frmClassA.Show()
                ClsShow(gintCNO.ToString)
            Case 2
                frmRoomA.Show()
                RomShow(gintRNO.ToString)
            Case 3
                frmLessonA.Show()
                LsnShow(gintLNO.ToString)
            Case 4
                frmTeachA.Show()
                TeaShow(gintTNO.ToString)
            Case 5
                frmJyugyo.Show()
                frmJyugyo.BringToFront()
                frmJyugyo.WindowState = System.Windows.Forms.FormWindowState.Normal ''v330
            Case 6
                frmSJyugyo.Show()
                frmSJyugyo.BringToFront()
                frmSJyugyo.WindowState = System.Windows.Forms.FormWindowState.Normal ''v330

            Case 7
                ClsJsShow(gintCNO.ToString)
            Case 8
                RomJsShow(gintRNO.ToString)
            Case 9
                LsnJsShow(gintLNO.ToString)
            Case 10
                TeaJsShow(gintTNO.ToString)
        End Select

    End Sub

    ''' <summary>
    ''' Open the detail window of item sNo, as a double-click on its tile does: ClsShow to TeaShow
    ''' from the tile windows, ClsJsShow to TeaJsShow from the lesson-check windows. Numbers outside
    ''' the list are ignored.
    ''' </summary>
    Private Sub ClsShow(ByVal sNo As String)
        ' Val reads the leading number, so text with no digits gives 0 and is ignored. ClsShow
        ' passes the number itself, while the others pass the matching Picture1 control as the
        ' sender.
        If Val(sNo) >= 1 And Val(sNo) <= gintClass Then frmClassA.P1DblClick(CInt(Val(sNo)))
    End Sub
    Private Sub RomShow(ByVal sNo As String)
        ' Example: sNo "3" with gintRoom = 5 passes both checks and double-clicks
        ' frmRoomA.Picture1(3); "6" would be ignored.
        If Val(sNo) >= 1 And Val(sNo) <= gintRoom Then frmRoomA.Picture1_DoubleClick(frmRoomA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub LsnShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintLesson Then frmLessonA.Picture1_DoubleClick(frmLessonA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub TeaShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintTeach Then frmTeachA.Picture1_DoubleClick(frmTeachA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub ClsJsShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintClass Then frmClassJA.Picture1_DoubleClick(frmClassJA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub RomJsShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintRoom Then frmRoomJA.Picture1_DoubleClick(frmRoomJA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub LsnJsShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintLesson Then frmLessonJA.Picture1_DoubleClick(frmLessonJA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    Private Sub TeaJsShow(ByVal sNo As String)
        If Val(sNo) >= 1 And Val(sNo) <= gintTeach Then frmTeachJA.Picture1_DoubleClick(frmTeachJA.Picture1(CInt(Val(sNo))), New System.EventArgs())
    End Sub
    'メニュークリックメソッド　色の設定
    Public Sub menuColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuColor.Click
        On Error Resume Next
        frmColor.Show()
        frmColor.BringToFront()
        frmColor.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuDMake_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuDMake.Click
        ' The item's Tag is stored in BGIndex and frmTenall2.TimerP is set to True before BGWork
        ' runs on the calling thread.
        BGIndex = eventSender.Tag
        frmTenall2.TimerP = True
        Call BGWork()

    End Sub

    ''' <summary>
    ''' Runs BGWork on the form's thread. From another thread, BeginInvoke queues it and returns at
    ''' once without waiting for it to finish; on the form's own thread it runs directly.
    ''' </summary>
    Private Sub INVBGWORK()
        If InvokeRequired Then
            BeginInvoke(New MDI2019INVOKER(AddressOf BGWork))
        Else
            Call BGWork()
        End If

    End Sub

End Class
