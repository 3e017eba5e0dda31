' Acts as the main MDI window of a yearly-results program: it loads a file given on the command
' line, runs the File, calendar, totals and window menus, and keeps a registry-backed recent-files
' list in the File menu. Most menu handlers pass a fixed index to one dispatcher (FileItemClick,
' CalenderS, fmdiNenaClick or WSchange), which closes child windows and then opens a dialog or
' loads or saves data. Loaded data, the current file path and the unsaved flag gintUpdateFlg live
' in shared globals, so every path that replaces or closes the data first asks whether to save
' when gintUpdateFlg is 1. The recent list is stored under "cyvibex"/"Recent" as a count key "Num"
' plus keys "1".."Num". RegSort edits those keys and then rebuilds the menu items through
' subGetRecentFiles.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class fmdiNenkan
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FileItemClick branches on this value and constMenuFileEnd; both run the save prompt and then
    ''' close the main form.
    ''' </summary>
    Private Const constMenuFileClose As Short = 99
    Private Const constMenuFileEnd As Short = 6
    Private Const constMenuEditUndo As Short = 0
    Private Const constMenuEditNodo As Short = 1
    Private Const constMenuEditcopy As Short = 2
    Private Const constMenuEditCut As Short = 3
    Private Const constMenuEditPaste As Short = 4
    Private Const constMenuOptClass As Short = 0
    Private Const constMenuOptKamoku As Short = 1
    Private Const constMenuOptSensei As Short = 2
    Private Const constMenuOptJyugyo As Short = 3
    Private Const constMenuOptCheck As Short = 4
    Private Const constMenuOptOption As Short = 5
    Private Const constMenuDspClass As Short = 0
    Private Const constMenuDspKamoku As Short = 1
    Private Const constMenuDspSensei As Short = 2
    Private Const constMenuDspSentaku As Short = 3

    ''' <summary>
    ''' Lets the display menu be used only while the report window is hidden.
    ''' </summary>
    Public Sub fmdiDisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If frmReport.Visible Then
            fmdidisp.Enabled = False
        Else
            fmdidisp.Enabled = True
        End If
    End Sub

    Public Sub fmdiDispRepo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        frmReport.Visible = True
    End Sub
	
	'フォームのインスタンス作成の時には、すべてのMDIウィンドウをクローズする
	Public Sub MdiUnAll()
		Dim fm As System.Windows.Forms.Form
		
		For	Each fm In Me.MdiChildren
            If fm.Name <> "frmReport" Then
                fm.Close()
            End If
		Next 
	End Sub
	
	'すべてのフォームをUNLOADする
	Public Sub UNAll()
		Dim fm As System.Windows.Forms.Form
		
		For	Each fm In Me.MdiChildren
            fm.Close()
		Next 
	End Sub
	'現在走っているフォームを除くすべてのフォームをUNLOADする
	Public Sub UNAllWithoutForm(ByVal ExceptFrm As System.Windows.Forms.Form)
		Dim fm As System.Windows.Forms.Form
		
		For	Each fm In Me.MdiChildren
			If Not (fm Is ExceptFrm) Then
				fm.Close()
			End If
		Next 
	End Sub
	
    Public Sub fmdiHelpA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        menuVER.Text = "バージョン　V " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
    End Sub
	
	Private Sub fmdiNenkan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' Globals are initialised before the registry is read and before any file loads, because
        ' the code below fills them.
        basFileN.Main()		'変数の初期化
        HelpProvider1.HelpNamespace = System.IO.Path.Combine(Application.StartupPath, "cyvibex.chm")

        ' Both sizes are divided by the font ratio; with a ratio of 1.25 the form becomes 854/1.25
        ' ≈ 683 wide and 520/1.25 = 416 high.
        Me.Height = 520 / GSngSysFntHRatio
        Me.Width = 854 / GSngSysFntHRatio
        Call CenterToScreen()

        ' Disables the save and print menu items and buttons until a file is loaded; menuGoOk is
        ' called later once loading succeeds.
        Call menuStart_Renamed() 'メニューの無効化（メインメニュー）
        Call subGetReg()

        ' A path given on the command line is loaded at start-up only if that file exists;
        ' otherwise the window opens empty.
        If Command() <> "" Then
            If FileExists(Command()) = True Then

                ' The same path goes into three globals because different loading and saving
                ' routines read different ones.
                gstrDataFileName = Command() 'basIdeOpen.bas
                gstrDESTPATH = Command() 'fileout.bas
                gstrNDestName = Command() 'basFileN.bas

                frmMsg.Show()
                frmMsg.Width = (298 / GSngSysFntHRatio)
                frmMsg.Height = (140 / GSngSysFntHRatio)
                frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"

                Call SetMousePtr(gintMOUSE_HOURGLASS) 'basCommon.bas
                Call subGetNewNFile() '遅い（２秒弱）
                If gstrNDestName <> "" Then
                    ' A plan file ending in n/N is renamed in memory so it is never saved over
                    ' itself: "plan.idn" becomes "plan.idj" when the Mid statement replaces the
                    ' last character.
                    If Strings.Right(gstrNDestName, 1) = "n" Or Strings.Right(gstrNDestName, 1) = "N" Then
                        MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idj)として拡張子が変わって保存されます", MsgBoxStyle.OkOnly, "確認")
                        Dim lenG As Short
                        lenG = Len(gstrNDestName)
                        Mid(gstrNDestName, lenG, 1) = "j"
                    End If
                End If

                ' A fresh load counts as unchanged, so closing right away does not prompt for a
                ' save.
                gintUpdateFlg = 0
                Call SetMousePtr(gintMOUSE_DEFAULT)

                ' An empty name after loading leaves the caption and menus in their start state.
                If gstrNDestName = "" Then
                    gstrNDestName = ""
                Else
                    Me.Text = "イデアのAI時間割 年間実績 " & gstrNDestName
                    Call menuGoOk()
                End If
            End If
        End If
    End Sub
	
	'フォームのインスタンス作成
	Public Sub mdiFileNew()
		frmSinki.Show()
	End Sub
	
	
	''' <summary>
	''' Runs for every close, including Me.Close from FileItemClick; those paths clear gintUpdateFlg
	''' first, so the user is not asked twice.
	''' </summary>
	Private Sub fmdiNenkan_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim intAns As Short

		
		' The save prompt appears only when there are unsaved changes; Cancel sets e.Cancel so the
		' window stays open.
		If (gintUpdateFlg = 1) Then
			intAns = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
			
			If (intAns = vbYes) Then
                Call NboolOpenWriteFile(gstrNDestName)
                gintUpdateFlg = 0
            ElseIf (intAns = vbNo) Then
                gintUpdateFlg = 0
            ElseIf (intAns = vbCancel) Then
                eventArgs.Cancel = True
                Exit Sub
			End If
			
			' Closes the child windows only after Yes or No; the Cancel branch has already left
			' the method.
			Call MdiUnAll()
		End If
        Try

            ' The help PDF is looked for in the current directory; when it exists and a help
            ' viewer process name is known, the first process with that name whose window title
            ' contains the PDF name is asked to close.
            If System.IO.File.Exists(CurDir() & "\詳細ガイド.pdf") = False Then

            Else
                If Not (PRCHelp Is Nothing) Then
                    If GstrNameOfHelpP <> "" Then
                        Dim P As Process() = Process.GetProcessesByName(GstrNameOfHelpP)
                        For i As Integer = 0 To P.Length - 1
                            If P(i).MainWindowTitle.Contains("詳細ガイド.pdf") Then
                                P(i).CloseMainWindow()
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

	End Sub
	
	
	'直近ファイルの取得
	Public Sub subGetRecentFiles()
		Dim ct As Short
		Dim strName As String
		
        ' With errors ignored, a missing or non-numeric count or a failed menu insert is skipped
        ' instead of stopping start-up.
        On Error Resume Next
        
        ' The count key "Num" says how many numbered entries "1".."Num" exist; 0 or a missing key
        ' means no menu items are added.
        giRecentNumber = CShort(GetSetting("cyvibex", "Recent", "Num", CStr(0)))
        If giRecentNumber = 0 Then
            Exit Sub
        Else
            For ct = 1 To giRecentNumber
                strName = GetSetting("cyvibex", "Recent", Trim(Str(ct)), "")
                ' Entry ct goes in at drop-down index 8+ct; its MergeIndex stores ct so click and
                ' key handlers can map the item back to its registry key.
                fmdiFile.DropDownItems.Insert(8 + ct, New System.Windows.Forms.ToolStripMenuItem(strName))
                fmdiFile.DropDownItems.Item(8 + ct).MergeIndex = ct
                fmdiFile.DropDownItems.Item(8 + ct).Name = "MRecent" + ct.ToString
                ' Removing the handler before adding it stops a click from running twice when the
                ' list is rebuilt.
                RemoveHandler fmdiFile.DropDownItems.Item(8 + ct).Click, AddressOf Me.ToolStripMenuItem8_Click
                AddHandler fmdiFile.DropDownItems.Item(8 + ct).Click, AddressOf Me.ToolStripMenuItem8_Click
            Next ct
            RemoveHandler fmdiFile.DropDown.KeyUp, AddressOf MRecent_Keydown
            AddHandler fmdiFile.DropDown.KeyUp, AddressOf MRecent_Keydown
            ' ToolStripMenuItem8 is the designer placeholder whose click handler the recent items
            ' share; it is hidden once real entries exist.
            ToolStripMenuItem8.Visible = False

            'メニュー順をつけ替える
            fmdiFile.DropDownItems.Remove(ToolStripMenuItem9)
            ' Moving ToolStripMenuItem9 to the end keeps it below the newly inserted recent
            ' entries.
            fmdiFile.DropDownItems.Add(ToolStripMenuItem9)
            On Error GoTo 0
        End If
    End Sub
	
	''' <summary>
	''' Keyboard handling for the File drop-down: Delete removes the highlighted recent entry, Enter
	''' or Space opens it, and any other key is ignored.
	''' </summary>
	Public Sub MRecent_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim i As Short
        Dim idx As Short = 0
        Dim intAns As Boolean = True
        If e.KeyCode = Keys.Delete Then
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
            intAns = False
        Else
            Exit Sub
        End If

        ' Finds the selected item; only items named "MRecent…" give a nonzero index, so pressing a
        ' key on a fixed menu item does nothing.
        For i = 8 To fmdiFile.DropDownItems.Count - 1
            If fmdiFile.DropDownItems.Item(i).Selected Then
                If InStr(fmdiFile.DropDownItems.Item(i).Name, "MRecent") Then
                    idx = fmdiFile.DropDownItems.Item(i).MergeIndex
                    Exit For
                Else
                    idx = 0
                End If
            End If
        Next i

        If idx = 0 Then
            Exit Sub
        End If

        ' intAns stays True only for Delete, which routes to RegSort; Enter and Space route to
        ' RECENTopen.
        If intAns Then
            Call RegSort(idx)
        Else
            Call RECENTopen(idx)
        End If
    End Sub

    ''' <summary>
    ''' Re-entrancy guard for RECENTopen; DoEvents inside that method could otherwise let a second
    ''' click start another load.
    ''' </summary>
    Dim boolExec As Boolean
    Public Sub RECENTopen(ByVal Index As Short)
        Dim strDESTPATH As String
        Dim intAns As Short

        ' Every exit path below sets this flag back to False, or later recent-file clicks would be
        ' ignored.
        If boolExec Then
            Exit Sub
        End If

        boolExec = True

        ' Errors from here on are skipped rather than raised, so the method always reaches the
        ' lines that restore the cursor and the flag.
        On Error Resume Next
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call MdiUnAll()
        ' Index is the 1-based registry key of the entry; an empty result skips loading but still
        ' shows the report.
        strDESTPATH = GetSetting("cyvibex", "Recent", Trim(Str(Index)), "")

        If gintUpdateFlg = 1 Then
            intAns = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
            ' 6 and 7 are the MsgBox results for Yes and No; any other answer, including Cancel,
            ' aborts without loading.
            If intAns = 6 Then
                Call NboolOpenWriteFile(gstrNDestName)
                gintUpdateFlg = 0
            ElseIf intAns = 7 Then
                gintUpdateFlg = 0
            Else
                Call SetMousePtr(gintMOUSE_DEFAULT)
                boolExec = False
                Exit Sub
            End If
        End If

        gstrNDestName = strDESTPATH 'basFileN.bas
        gstrDESTPATH = strDESTPATH 'fileout.bas

        System.Windows.Forms.Application.DoEvents()

        If gstrDESTPATH = "" Then
        Else
            frmMsg.Show()
            frmMsg.Width = (298 / GSngSysFntHRatio)
            frmMsg.Height = (140 / GSngSysFntHRatio)
            frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"

            ' FileExists is compared with 0, meaning False; a missing file clears the target name
            ' and ends the load.
            If (FileExists((gstrDESTPATH)) = 0) Then
                gstrNDestName = ""
                frmMsg.Close()
                MsgBox("ファイルが見つかりませんでした。ファイルが存在するかどうか確認してください。", MsgBoxStyle.OkOnly, "確認")
                Call SetMousePtr(gintMOUSE_DEFAULT)
                boolExec = False
                Exit Sub
            End If

            Call subGetNewNFile() '遅い（２秒弱）
            ' The loaded path is stored in the history before the menu is rebuilt with RegSort(0),
            ' so the rebuilt menu includes it.
            Call subPutRecentFiles(gstrNDestName)

            Call RegSort(CShort(0))
            If gstrNDestName <> "" Then
                ' Same .idn to .idj rename as at start-up, done after the history entry so the
                ' history keeps the original path.
                If Strings.Right(gstrNDestName, 1) = "n" Or Strings.Right(gstrNDestName, 1) = "N" Then
                    MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idj)として拡張子が変わって保存されます", MsgBoxStyle.OkOnly, "確認")
                    Dim lenG As Short
                    lenG = Len(gstrNDestName)
                    Mid(gstrNDestName, lenG, 1) = "j"
                End If
            End If
            Call SetMousePtr(gintMOUSE_DEFAULT)
            gintUpdateFlg = 0
            Call menuGoOk()
            Me.Text = "イデアのAI時間割 年間実績 " & gstrNDestName
        End If
        ' The report window is shown whether or not a file was loaded.
        frmReport.Visible = True

        Call SetMousePtr(gintMOUSE_DEFAULT)
        boolExec = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
	
	
	''' <summary>
	''' Sets the menu state for when no file is loaded; only New and Open stay active.
	''' </summary>
	Public Sub menuStart_Renamed()
		ToolStripButton1.Enabled = True
		ToolStripButton2.Enabled = True
		ToolStripButton3.Enabled = False
		ToolStripButton4.Enabled = False
		
		ToolStripMenuItem4.Enabled = False
		ToolStripMenuItem5.Enabled = False
		ToolStripMenuItem6.Enabled = False
		ToolStripMenuItem7.Enabled = False
		
		ResultsMenu.Enabled = False
		SummaryMenu.Enabled = False
		window.Enabled = False
		ResultsMenu.Enabled = False
		SummaryMenu.Enabled = False
		window.Enabled = True
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        FileItemClick(constMenuFileNew)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        FileItemClick(constMenuFileOpen)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        FileItemClick(constMenuFileSave)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        FileItemClick(constMenuFilePrint)
    End Sub


    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        subHELPOpen(Me, "")
    End Sub

    ''' <summary>
    ''' Records the chosen printer, paper source, size and orientation in globals and saves them
    ''' with SAVEREG. It then passes the page event and its Graphics to CDLinsatuN through PPEV and
    ''' PrintGraphics, which do the drawing for each page.
    ''' </summary>
    Public Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        gstrRDevName = PrintDialog1.PrinterSettings.PrinterName
        gintRPaperBin = PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSource.RawKind
        gintRPaperSize = PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.RawKind
        gintROrientation = PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape

        Call SAVEREG()
        PPEV = e
        PrintGraphics = e.Graphics

        Call CDLinsatuN()
    End Sub

    Private Sub fmdiNenkan_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The recent list is built before the modal frmKidou dialog, so the File menu is complete
        ' once that dialog closes.
        Call subGetRecentFiles()
        frmKidou.ShowDialog()
        frmKidou.BringToFront()
    End Sub

    ''' <summary>
    ''' Dispatcher for the calendar and actual-lesson menus. Index 0–3 are calendar settings and
    ''' periods, 11–13 actual lesson entry and periods, and 21 importing a lesson file. gintCalender
    ''' records the mode for the forms that are opened.
    ''' </summary>
    Private Sub CalenderS(ByVal Index As Short)
        Dim ans As Short
        Dim saveNKFName As String
        Dim dayN As String
        Dim ret As System.Windows.Forms.DialogResult

        gintCalender = Index
        ' Case 3 edits inside the open calendar window, so it closes every child except frmCalSet
        ' rather than resetting all of them.
        If (Index <> 3) Then Call MdiUnAll()

        Select Case Index
            Case 0
                frmCalSet.Show()
                frmCalSet.Text = "カレンダ設定"
            Case 1
                frmKikan3.ShowDialog()
            Case 2
                frmKikan4.ShowDialog()
            Case 3
                gintCalender = 0

                Call UNAllWithoutForm(frmCalSet)

                If frmCalSet.Visible = False Then
                    frmCalSet.Show()
                End If

                frmCalSet.Text = "カレンダ設定"

                ' WeekdayIndex 0–6 is Monday to Sunday; other values give full-width blanks so the
                ' caption keeps its width.
                Select Case workNenKan(1).WeekdayIndex
                    Case 0
                        dayN = "（月）"
                    Case 1
                        dayN = "（火）"
                    Case 2
                        dayN = "（水）"
                    Case 3
                        dayN = "（木）"
                    Case 4
                        dayN = "（金）"
                    Case 5
                        dayN = "（土）"
                    Case 6
                        dayN = "（日）"
                    Case Else
                        dayN = "　　　"
                End Select

                ' Builds the dialog caption for the first day: with intNiti 5 the format "\/#0 "
                ' gives "/5 ", placed after the month text and before the weekday.
                workDaysetcap = gstrNENGETU(workNenKan(1).intNenGetu) & Format(workNenKan(1).intNiti, "\/#0 ") & dayN

                workNenIndex = 1
                ' Copies the nine period values 0..8 of day 1 into the working array that the
                ' child dialog edits.
                ReDim workIJigen(8)
                For idx As Short = 0 To 8
                    workIJigen(idx) = workNenKan(workNenIndex).intJigen(idx)
                Next idx

                ret = frmCalChilSet.ShowDialog()
                ' The calendar is redrawn only when the dialog returns OK, and in display type 1.
                If ret = System.Windows.Forms.DialogResult.OK Then
                    frmCalSet.FrmCalendType = 1
                    frmCalSet.subpicCalenderDISP()
                End If

            Case 11
                gintCalender = 3
                frmCalSet.Show()
                frmCalSet.Text = "授業実績の入力"
            Case 12
                frmKikan2.ShowDialog()
            Case 13
                frmKikan5.ShowDialog()
            Case 21
                saveNKFName = gstrJikanFile '保存準備
                ' The old file name is saved so that a cancelled file choice, which returns "",
                ' leaves gstrJikanFile unchanged.
                gstrJikanFile = NstrGetPathName(1) '授業コマリストファイル(.idd)を指定する
                If gstrJikanFile = "" Then '中止が指定された場合
                    gstrJikanFile = saveNKFName
                    Exit Sub
                End If
                Call SetMousePtr(gintMOUSE_HOURGLASS) 'basCommon.bas
                gstrDataFileName = gstrJikanFile 'fileout.bas ＆ basIdeOpen.bas
                gstrDESTPATH = gstrJikanFile 'fileout.bas
                frmMsg.Show()
                frmMsg.Width = (298 / GSngSysFntHRatio)
                frmMsg.Height = (140 / GSngSysFntHRatio)
                frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です" 'basCommon.bas

                ' A name containing ".idd" in any case is read with subGetNewFile and IDEFLG 0;
                ' any other file uses FunGetIdeFileJ and IDEFLG 1.
                If InStr(1, gstrDataFileName, ".idd", vbTextCompare) > 0 Then
                    IDEFLG = 0
                    Call subGetNewFile() '遅い（２秒弱）
                Else
                    IDEFLG = 1
                    ans = FunGetIdeFileJ((gstrDataFileName))
                End If
                Call subNameSET()
                frmMsg.Close()
                ' Imported data is not written back yet, so it is marked unsaved and closing will
                ' prompt.
                gintUpdateFlg = 1
                Call SetMousePtr(gintMOUSE_DEFAULT)
                frmReport.Visible = True
                ' The report is shown and repainted at once so it reflects the imported data.
                frmReport.frmReport_Paint(frmReport)
        End Select
    End Sub
	
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Call CalenderS(0)
    End Sub

    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Call CalenderS(1)
    End Sub

    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Call CalenderS(2)
    End Sub


    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call CalenderS(3)
    End Sub

    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Call CalenderS(11)
    End Sub

    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Call CalenderS(12)
    End Sub

    Private Sub ToolStripMenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        Call CalenderS(13)
    End Sub

    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Call CalenderS(21)
    End Sub

	
	'履歴を削除して登録する
	Public Sub RegSort(ByVal Index As Short)
		
        Dim ct As Integer
		Dim cntReg As Integer
		Dim strReg As String
		
		
		If Index <> 0 Then
			'一つ削除
			DeleteSetting("cyvibex", "Recent", CStr(Index))
			cntReg = CInt(GetSetting("cyvibex", "Recent", "Num", ""))
            'メニューを削除して上詰め
            If Index < cntReg Then
                For ct = Index + 1 To cntReg
                    strReg = GetSetting("cyvibex", "Recent", CStr(ct), "")
                    SaveSetting("cyvibex", "Recent", CStr(ct - 1), strReg)
                Next ct
            End If
            ' When n equals Num the last key was already deleted above, and when Num is 1 the only
            ' key was n, so no second delete is needed.
            If cntReg <> 1 And Index <> cntReg Then
                DeleteSetting("cyvibex", "Recent", CStr(cntReg))
            End If
            SaveSetting("cyvibex", "Recent", "Num", CStr(cntReg - 1))
            ' Removes one menu item per old entry at the fixed index 8 before subGetRecentFiles
            ' inserts the new list.
            For ct = 1 To cntReg
                fmdiFile.DropDownItems.RemoveAt(8)
            Next ct
        Else
            ' The upper bound is evaluated once, so Count−9 items are removed at index 8 and the
            ' last item, ToolStripMenuItem9, stays.
            For ct = 8 To fmdiFile.DropDownItems.Count() - 2
                fmdiFile.DropDownItems.RemoveAt(8)
            Next
        End If
        Call subGetRecentFiles()
	End Sub
	
#Region "Ideファイル.ToolStripMenuItem8とその下の操作"
    ''' <summary>
    ''' MergeIndex of the recent item last under the mouse; ContDelete uses it to pick the entry to
    ''' delete.
    ''' </summary>
    Dim IntTSMI As Short
	Private Sub ToolStripMenuItem8_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripMenuItem8.MouseMove
		IntTSMI = sender.MergeIndex
	End Sub
	Private Sub ContDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContDelete.Click
		' Zero means no recent item has been hovered, so nothing is deleted.
		If IntTSMI <> 0 And IntTSMI <> 0 Then
			Call RegSort(IntTSMI)
		End If
	End Sub

    ''' <summary>
    ''' File-menu dispatcher used by both the menu items and the toolbar buttons. Every branch that
    ''' replaces or closes the data first offers to save unsaved changes, and a successful save also
    ''' records the path in the recent list.
    ''' </summary>
    Public Sub FileItemClick(ByVal Index As Short)
        Dim intAns As Short
        Dim saveNKFName As String

        Select Case Index
            Case constMenuFileNew
                ' Closes the other child windows before the prompt, so they are closed even if the
                ' user then cancels.
                Call MdiUnAll()
                If gintUpdateFlg = 1 Then
                    intAns = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
                    If (intAns = vbYes) Then
                        Call NboolOpenWriteFile(gstrNDestName)
                        Call subPutRecentFiles(gstrNDestName)
                        gintUpdateFlg = 0
                    ElseIf (intAns = vbNo) Then
                        gintUpdateFlg = 0
                    ElseIf (intAns = vbCancel) Then
                        Exit Sub
                    End If
                End If
                Call mdiFileNew()
            Case constMenuFileOpen
                ' Opening replaces all data, so the report window is closed too; frmReport.Show
                ' below reopens it.
                Call UNAll()
                If gintUpdateFlg = 1 Then
                    intAns = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
                    If intAns = 6 Then
                        Call NboolOpenWriteFile(gstrNDestName)
                        Call subPutRecentFiles(gstrNDestName)
                        gintUpdateFlg = 0
                    ElseIf intAns = 7 Then
                        gintUpdateFlg = 0
                    Else
                        Exit Sub
                    End If
                End If
                ' Menus, history and caption are updated only when reading succeeds, but the
                ' recent menu is rebuilt and the report shown in either case.
                If NboolOpenReadFile() = True Then
                    Call menuGoOk()
                    Call subPutRecentFiles(gstrNDestName)
                    Me.Text = "イデアのAI時間割 年間実績 " & gstrNDestName
                End If
                Call RegSort(CShort(0))
                frmReport.Show()
            Case constMenuFileSave
                Call NboolOpenWriteFile(gstrNDestName)
                Call subPutRecentFiles(gstrNDestName)
                Call RegSort(CShort(0))
                Me.Text = "イデアのAI時間割 年間実績 " & gstrNDestName
            Case constMenuFileSaveAs
                saveNKFName = "" '保存準備
                ' An empty name is passed instead of gstrNDestName, so NboolOpenWriteFile is not
                ' handed the current path; the caption and history then use gstrNDestName after
                ' the write.
                Call NboolOpenWriteFile(saveNKFName)
                Call subPutRecentFiles(gstrNDestName)
                Call RegSort(CShort(0))
                Me.Text = "イデアのAI時間割 年間実績 " & gstrNDestName
            Case constMenuFilePageRayout
                ' Both print paths stop with a message before closing any child window if no
                ' printer is set up.
                If CheckPrinterSettings() = False Then
                    MsgBox("プリンターが正しくインストールされていません。プリンターが一つ以上インストールされていることを確認してください。", MsgBoxStyle.OkOnly, "印刷")
                    Exit Sub
                End If
                Call MdiUnAll()
                fmdcPrnSettei.Show()
            Case constMenuFilePrint
                If CheckPrinterSettings() = False Then
                    MsgBox("プリンターが正しくインストールされていません。プリンターが一つ以上インストールされていることを確認してください。", MsgBoxStyle.OkOnly, "印刷")
                    Exit Sub
                End If
                Call MdiUnAll()
                PrintTargetSelectForm.Show()
            Case constMenuFileClose
                Call MdiUnAll()
                If gintUpdateFlg = 1 Then
                    intAns = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
                    ' 6, 7 and 2 are the MsgBox results for Yes, No and Cancel; after Yes or No
                    ' the flag is 0, so FormClosing does not ask again.
                    If (intAns = 6) Then
                        Call NboolOpenWriteFile(gstrNDestName)
                        Call subPutRecentFiles(gstrNDestName)
                        gintUpdateFlg = 0
                    ElseIf (intAns = 7) Then
                        gintUpdateFlg = 0
                    ElseIf (intAns = 2) Then
                        Exit Sub
                    End If
                End If
                Me.Close()
            Case constMenuFileEnd
                Call MdiUnAll()
                If gintUpdateFlg = 1 Then
                    intAns = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
                    If (intAns = 6) Then
                        Call NboolOpenWriteFile(gstrNDestName)
                        Call subPutRecentFiles(gstrNDestName)
                        gintUpdateFlg = 0
                    ElseIf (intAns = 7) Then
                        gintUpdateFlg = 0
                    ElseIf (intAns = 2) Then
                        Exit Sub
                    End If
                End If
                Me.Close()
        End Select
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Call FileItemClick(constMenuFileNew)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Call FileItemClick(constMenuFileOpen)
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Call FileItemClick(constMenuFileSave)
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Call FileItemClick(constMenuFileSaveAs)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Call FileItemClick(constMenuFilePageRayout)
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Call FileItemClick(constMenuFilePrint)
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Call FileItemClick(constMenuFileEnd)
    End Sub
#End Region

    '年間クラス数計算
    Public Sub fmdiNenaClick(ByVal Index As Short)
        Call MdiUnAll()

        Select Case Index
            Case 0
                frmKikan.ShowDialog()
            Case 10
                frmJyuDilgClass.Show()
            Case 12
                ClassLessonResultsForm.Show()
            Case 20
                frmJyuDilgTea.Show()
            Case 22
                frmJyuDilgTeaA.Show()
            Case 30
                frmJisuSum.Show()
        End Select
    End Sub

    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        Call fmdiNenaClick(0)
    End Sub

    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        Call fmdiNenaClick(10)
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        Call fmdiNenaClick(12)
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        Call fmdiNenaClick(20)
    End Sub

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        Call fmdiNenaClick(22)
    End Sub


    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        Call fmdiNenaClick(30)
    End Sub

    'ウインドウメニュー
    Public Sub WSchange(ByVal Index As Short)
        Select Case Index
            Case 0
                Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade) '重ねて表示
            Case 1
                Me.LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal) '並べて表示
            Case 2
                Me.LayoutMdi(System.Windows.Forms.MdiLayout.ArrangeIcons) 'アイコンの整列
        End Select
    End Sub


    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem29.Click
        Call WSchange(0)
    End Sub

    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem30.Click
        Call WSchange(1)
    End Sub

    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem31.Click
        Call WSchange(2)
    End Sub

    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem33.Click
        Call subHELPOpen(Me, "")
    End Sub

    Private Sub ToolStripMenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuVER.Click
        MsgBox("現在のバージョン　V " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "　", MsgBoxStyle.Information, "バージョン情報")
    End Sub

    ''' <summary>
    ''' Updates the item each time the menu opens, so it is enabled only while the report is hidden.
    ''' </summary>
    Private Sub fmdidisp_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles fmdidisp.DropDownOpening
        If frmReport.Visible Then
            ReportStatusItem.Enabled = False
        Else
            ReportStatusItem.Enabled = True
        End If
    End Sub

    Private Sub disRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportStatusItem.Click
        If frmReport.Visible = False Then
            frmReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Shared click handler for every recent-file item; MergeIndex holds the 1-based registry key
    ''' set in subGetRecentFiles.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If sender.MergeIndex IsNot Nothing Then
            Call RECENTopen(CShort(sender.MergeIndex))
            ' The drop-down is closed explicitly because the load may take a while and could leave
            ' it showing.
            fmdiFile.HideDropDown()
        End If
    End Sub

    ''' <summary>
    ''' After a print job ends, the print-target window is reopened if it was hidden, so the user
    ''' can print again.
    ''' </summary>
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        If Not PrintTargetSelectForm.Visible Then
            PrintTargetSelectForm.Show()
        End If
    End Sub
	
End Class
