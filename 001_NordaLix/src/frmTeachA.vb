' Shows every registered teacher as a tile in a paged grid, and lets the user add, search, sort
' and open teachers and change how the tiles look. Each tile is a PictureBox whose Tag holds the
' teacher's 1-based index into the parallel Teach, InTeach and InTeach2 arrays. frmTeachA_Paint
' lays out the tiles of the current page from the tile size ViewXpT/ViewYpT. Picture1_Paint then
' draws one tile, either as a day-by-hour grid or as lines of text, chosen by MojFLGT and the two
' option buttons. The checkbox, button and resize handlers change shared flags or sizes and then
' call frmTeachA_Paint again, while sFin blocks handlers that fire during loading and painting.
Option Strict Off
Option Explicit On
Friend Class frmTeachA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Number of tile columns that fit the window width; recomputed on every layout and never left
	''' at 0.
	''' </summary>
	Dim XX As Integer
	''' <summary>
	''' Tiles per page, always XX * yy; the page buttons move CurPoint by this amount.
	''' </summary>
	Dim Pcount As Integer
	Dim yy As Integer
	''' <summary>
	''' 1-based teacher index of the first tile on the shown page. frmTeachA_Paint snaps it to 1
	''' plus a multiple of Pcount, and resets it to 1 once it passes gintTeach.
	''' </summary>
	Dim CurPoint As Integer
	Dim modeFLG As Integer '0=教科 1=クラス
	Dim updateFLG As Integer
	Dim popupMODE As Integer '0=クラスポップアップ 1=TJPポップアップ
	'表示用フォントサイズ変数
	Dim fonSZ As Single
	''' <summary>
	''' Height kept for the name line at the top of a tile, 1.333 times fonSZ; the grid rows start
	''' below it.
	''' </summary>
	Dim fonSZW As Single
	'１マスあたりサイズ
	Dim pX As Single
	Dim pY As Single

	''' <summary>
	''' Pitch between day columns (pXX) and hour rows (pYY) in pixels. The 80 twips subtracted from
	''' the tile size leave a border, and the division by 15 turns twips into pixels.
	''' </summary>
	Dim pXX As Single
	Dim pYY As Single

	Dim busy As Integer
	Dim TZoptFlg As Integer 'Tのオプション設定でフラグ
    ''' <summary>
    ''' False while the form loads or repaints. Every check and option handler exits early while it
    ''' is False, so the CheckState values set by code in Load and frmTeachA_Paint do not re-run
    ''' those handlers.
    ''' </summary>
    Dim sFin As Boolean = False
	
	Public Picture1 As System.Windows.Forms.PictureBox()
	
	''' <summary>
	''' Switches tiles between the grid view (unchecked) and the text view (checked). Class
	''' abbreviations are only drawn in the grid, so CheckR is disabled while the text view is on;
	''' the option buttons choose between the two text layouts, so they are enabled only then.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		Dim boolOption As Boolean
        If Not sFin Then Exit Sub
		
		If Check1.CheckState = 1 Then
			MojFLGT = 1
			CheckR.Enabled = False
			_Option1_0.Enabled = True
			_Option1_1.Enabled = True
		Else
			MojFLGT = 0
			CheckR.Enabled = True
			_Option1_0.Enabled = False
			_Option1_1.Enabled = False
		End If
		
		frmTeachA_Paint(Me)
	End Sub
	''' <summary>
	''' Turns teacher colours on or off and repaints every table window. When colours are turned on
	''' while every teacher's colour is still 0, the user may have colours assigned automatically.
	''' </summary>
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim flg As Integer
        Dim i As Integer
        Dim CC As Integer
        Dim jj As Integer
        Dim Last As String
        If Not sFin Then Exit Sub
        If Check2.CheckState = 1 Then
            gintTColorFlg = 1
            If gintTeach > 0 Then
                flg = 0
                For i = 1 To gintTeach
                    If Teach(i).lngColor <> 0 Then
                        flg = 1
                        Exit For
                    End If
                Next
                ' The automatic assignment is offered only when no teacher has a colour yet, so
                ' colours set earlier are never overwritten here.
                If flg = 0 Then
                    If MsgBox("先生のカラーを自動設定しますか", vbYesNo, "カラーの使用") = vbYes Then
                        '先生の略称２を元に
                        CC = 0
                        ' Clears all 33 group names. Slot 0 stays empty because CC is raised
                        ' before each store, so the search below never matches slot 0 for a
                        ' non-blank strZoku2.
                        For jj = 0 To 32
                            gstrColor(jj) = ""
                        Next
                        For i = 1 To gintTeach
                            Teach(i).lngColor = 0
                            If Trim(Teach(i).strZoku2) <> "" Then
                                ' Looks for an earlier teacher with the same trimmed strZoku2
                                ' among the groups stored so far, and reuses that group's colour.
                                For jj = 0 To CC
                                    If Trim(Teach(i).strZoku2) = gstrColor(jj) Then
                                        Teach(i).lngColor = glngColorTBL(jj)
                                        Exit For
                                    End If
                                Next
                                ' If no group matched, a new group is opened with the next table
                                ' colour. CC stops at 32, so from the 33rd distinct value on, each
                                ' new value overwrites slot 32 and takes its colour.
                                If Teach(i).lngColor = 0 Then
                                    If CC < 32 Then CC = CC + 1
                                    gstrColor(CC) = Trim(Teach(i).strZoku2)
                                    Teach(i).lngColor = glngColorTBL(CC)
                                End If
                            End If
                        Next
                        '残りも設定
                        Last = ""
                        ' Teachers with a blank strZoku2 get the table colours that follow the
                        ' last group. The colour changes whenever the first character of the name
                        ' differs from that of the previous such teacher, and it wraps from 32
                        ' back to 1.
                        jj = CC
                        For i = 1 To gintTeach
                            If Teach(i).lngColor = 0 Then
                                ' Example: with CC = 2 and uncoloured teachers named "A1", "A2",
                                ' "B1" in that order, they get table colours 3, 3 and 4.
                                If Strings.Left(Teach(i).strName, 1) <> Last Then
                                    Last = Strings.Left(Teach(i).strName, 1)
                                    jj = jj + 1
                                    If jj > 32 Then jj = 1
                                End If
                                Teach(i).lngColor = glngColorTBL(jj)
                            End If
                        Next
                    End If
                End If
            End If
        Else
            gintTColorFlg = 0
        End If
        '全部の表ウインドウを再描画
        sfrmPaintALL()
        ' Lets the repaint of all windows finish before the handler returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub
	''' <summary>
	''' Toggles class abbreviations inside the grid cells and stores the choice with SaveSetting, so
	''' it outlives the session.
	''' </summary>
	Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If Not sFin Then Exit Sub
        If CheckR.CheckState = 1 Then
            RyakFLGT = 1
        Else
            RyakFLGT = 0
        End If
        SaveSetting("nordaLixT", "SIZE", "RyakFLGT", CStr(RyakFLGT))
        ' The repaint is skipped while the form is hidden.
        If Me.Visible Then frmTeachA_Paint(Me)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds a blank teacher at the end of the list and moves to the page that shows it.
    ''' </summary>
    Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        ' Called with the index the new teacher will take, before gintTeach and the arrays grow.
        sItteT(gintTeach + 1)
        gintTeach = gintTeach + 1
        ' The three arrays are grown together so that one index addresses the same teacher in each
        ' of them.
        ReDim Preserve Teach(gintTeach)
        ReDim Preserve InTeach(gintTeach)
        ReDim Preserve InTeach2(gintTeach)
        On Error Resume Next
        ' Errors from here on are ignored, so a failed construction leaves that slot as it is.
        Teach(gintTeach) = New tblTeach(gintKihon)
        Teach(gintTeach).intNum = gintTeach
        InTeach(gintTeach) = New tblIN(True)
        InTeach2(gintTeach) = New tblIN2(True)
        ' Jumps only when the new tile falls beyond the current page. With Pcount 6, CurPoint 1
        ' and gintTeach now 7: 7+1-6 = 2 > 1, so CurPoint = Int(6/6)*6+1 = 7, the page holding
        ' tile 7. With gintTeach 6 the test is 1 > 1, and page 1 stays.
        If gintTeach + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintTeach - 1) / Pcount) * Pcount + 1
        End If
        ' The form may have closed during the steps above; painting a disposed form is avoided.
        If Me.IsDisposed Then Exit Sub
        frmTeachA_Paint(Me)

        UpdateTJAJS()
    End Sub

    ''' <summary>
    ''' Shared handler for the five _Command3_n buttons, attached in Load; each button's Tag picks
    ''' the action: 0 next page, 1 previous page, 2 enlarge, 3 shrink, 4 open frmTeachKA.
    ''' </summary>
    Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim INDEX As Integer = eventSender.Tag
        On Error Resume Next
        Select Case INDEX
            Case 0
                ' Moves on only if the next page starts at an existing teacher.
                If CurPoint + Pcount <= gintTeach Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each dd As Object In Picture1
                        Next dd
                    End If
                    CurPoint = CurPoint + Pcount
                    frmTeachA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 1
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each dd As Object In Picture1
                        Next dd
                    End If
                    ' Clamped to 1, so going back from a page that starts below Pcount lands on
                    ' page 1.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmTeachA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 3
                ' Shrinks by 1 only while fonSZ is above 2.
                If fonSZ > 2 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each dd As Object In Picture1
                        Next dd
                    End If
                    fonSZ = fonSZ - 1
                    ' Rebuilds the tile size from fonSZ with the same formula that frmTeachA_Paint
                    ' inverts. Example: 5 days, 6 hours, fonSZ 6 gives ViewXpT 600 and ViewYpT
                    ' 6*120+120 = 840 twips.
                    ViewXpT = gintDay * 20 * fonSZ
                    ViewYpT = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeachA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 2
                ' Enlarging by 2 is allowed only while the tile width plus two more units per day
                ' stays narrower than the MDI window in twips.
                If ViewXpT + gintDay * 40 < 15 * mdi2019.Width Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each dd As Object In Picture1
                        Next dd
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpT = gintDay * 20 * fonSZ
                    ViewYpT = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeachA_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 4
                frmTeachKA.Show()
                frmTeachKA.BringToFront()
        End Select
    End Sub
	
	''' <summary>
	''' After the modal sort dialog closes, teachers are renumbered and dependent data and all
	''' windows are rebuilt in that order, so tiles reflect the new order.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        frmTSort.ShowDialog(mdi2019)
        'MDIの下に入ったらだめダメ

        ReNumTeach()
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' The dialog's label is set before ShowDialog, so it is already in place when the dialog
	''' appears.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		frmMeisyoAdd.Meisyou.Text = "先生"
        frmMeisyoAdd.ShowDialog(mdi2019)
    End Sub
	
	''' <summary>
	''' Searches teacher names for the typed text and opens the detail window of each match.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		' Static flag that blocks a second search while this one is still running; the DoEvents
		' calls could otherwise let a new click re-enter.
		Static busy As Boolean
		Dim flg As Integer
        Dim CC As Integer
        Dim word As String
        If busy = True Then Exit Sub
        busy = True
        Err.Clear()
        On Error GoTo Cerr
        Dim I As Integer
        Dim frm As Object
        flg = 0
        Dim ff As frmTeachS
        If gintTeach > 0 Then
            flg = 0
            word = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生の詳細設定ウインドウを開きます", "先生名称の検索")
            If word <> "" Then
                For CC = 1 To gintTeach
                    ' Matching uses substring search on trimmed names. Input made only of spaces
                    ' passes the empty check above but trims to "", and InStr returns 1 for an
                    ' empty search string, so every teacher then matches.
                    If InStr(Trim(Teach(CC).strName), Trim(word)) Then
                        flg = 1
                        ' gintTNO is set before any detail window is made, because the window is
                        ' created without an argument naming the teacher.
                        gintTNO = CC
                        '最初に条件に一致した先生の詳細設定ウインドウが開いている場合はそれを前面にする
                        Me.WindowState = FormWindowState.Normal
                        ' Reuses an existing detail window whose LblTeach shows this teacher's
                        ' number. Leaving the sub here also stops the search, so later matches are
                        ' not opened.
                        For Each frm In mdi2019.MdiChildren
                            If "frmTeachS" = frm.Name Then
                                If Val(frm.LblTeach.Text) = CC Then
                                    frm.Show()
                                    frm.WindowState = FormWindowState.Normal
                                    frm.BringToFront()
                                    busy = False
                                    Exit Sub
                                End If
                            End If
                        Next

                        ' Every further match opens its own new detail window.
                        ff = New frmTeachS
                        ff.Show()
                        ff.BringToFront()
                    End If
                Next
                If flg = 0 Then
                    MsgBox("[" & word & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
                End If
            End If
        End If
        busy = False
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        Exit Sub
' Any error ends the search, clears busy so the button works again, and shows the low-resource
' message.
Cerr:
        busy = False
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        Resume Cont
Cont:
        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OKOnly, "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()
    End Sub
	
	''' <summary>
	''' Sets up handlers, check states and window size, computes the first grid, and shows a guide
	''' text. The form stays disabled until setup is done.
	''' </summary>
	Private Sub frmTeachA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ERRCNT As Integer
       
        On Error Resume Next
        Me.Enabled = False
        gTeachAFLG = 1
        ERRCNT = 0
        '教科及び先生リストフラグ
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        'カレントポインタ初期化
        CurPoint = 1
        ' Each handler is removed before it is added, so it is attached only once however often
        ' Load runs.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        RemoveHandler _Command3_4.Click, AddressOf Command3_Click
        AddHandler _Command3_4.Click, AddressOf Command3_Click

        RemoveHandler _Option1_0.CheckedChanged, AddressOf Option1_CheckedChanged
        AddHandler _Option1_0.CheckedChanged, AddressOf Option1_CheckedChanged
        RemoveHandler _Option1_1.CheckedChanged, AddressOf Option1_CheckedChanged
        AddHandler _Option1_1.CheckedChanged, AddressOf Option1_CheckedChanged

        ' These assignments fire the CheckStateChanged handlers, which return at once because sFin
        ' is still False.
        Check1.CheckState = MojFLGT
        Check2.CheckState = gintTColorFlg
        CheckR.CheckState = RyakFLGT
        If Check1.CheckState = 1 Then
            CheckR.Enabled = False
            _Option1_0.Enabled = True
            _Option1_1.Enabled = True
        Else
            CheckR.Enabled = True
            _Option1_0.Enabled = False
            _Option1_1.Enabled = False
        End If
        '最初から大きいパネル２
        On Error GoTo FormLODERR

        ' ViewXFT/ViewYFT hold the last window size in twips, as saved in FormClosing, so
        ' multiplying by 1/15 restores pixels. With nothing saved, a default size scaled by
        ' GSngSysFntHRatio is used.
        If ViewXFT = 0 Then
            Me.Width = 591.0 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = 0.06666666666666667 * (ViewXFT)
            Me.Height = 0.06666666666666667 * (ViewYFT)
        End If
        ' Enforces a minimum width.
        If Me.Width < 669 / GSngSysFntHRatio Then Me.Width = 669 / GSngSysFntHRatio
        ' A tile width of 0 means no size was saved; the default gives each day and each hour 130
        ' twips, plus one extra hour row for the name.
        If ViewXpT = 0 Then
            ViewXpT = gintDay * 130
            ViewYpT = gintHour * 130 + 130
        End If

        '最大アドレス算出
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT * 1.05))
        ' Columns and rows that fit, with each tile taking 5% more than its size as spacing.
        ' Example: a window 600 px wide with ratio 1 and 5 days: (9000-60)/(650*1.05) = 13.09, so
        ' 13 columns. Load keeps 820 twips at the top for the controls, while frmTeachA_Paint
        ' keeps 1120.
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call CntMake.PictureBoxARM(Picture1, gintTeach, False)

        Me.Enabled = True

        ' The guide is shown while MESfrmTeachA is 0. It is set to 1 only when teachers exist, so
        ' the empty-list guide appears again on every opening until the first teacher is added.
        If MESfrmTeachA = 0 Then
            If gintTeach = 0 Then
                gstrGuideMES(1) = "先生の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで先生を登録します。" & vbCr & vbCr & "[追加]ボタンを一度クリックすると末尾に「新規」の名称の先生が登録されます。" & vbCr & vbCr & "名称をダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" & vbCr & vbCr & "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
            Else
                gstrGuideMES(1) = "先生の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" & vbCr & vbCr & "タイルのように表示されている先生をダブルクリックすると詳細設定のウインドウがひらきます。" & vbCr & vbCr & "名称や略称の編集や先生毎のオプションは詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
                MESfrmTeachA = 1
            End If
        End If
        ' From here on, handlers and resizes may repaint.
        sFin = True
        Exit Sub
FormLODERR:
        ' Error 7 is retried by resuming the next statement up to six times; the seventh closes
        ' the form with a message. Any other error shows its number and also resumes at the next
        ' statement.
        Select Case Err.Number
            Case 7
                If ERRCNT > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                Else
                    ERRCNT = ERRCNT + 1
                    System.Windows.Forms.Application.DoEvents()
                    Err.Clear()
                    Resume Next
                End If
            Case Else
        End Select
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub
    ''' <summary>
    ''' Lays out the current page and paints its tiles. Every handler that changes size, paging or
    ''' display flags ends by calling this.
    ''' </summary>
    Sub frmTeachA_Paint(ByVal eventSender As System.Object)
        Dim I As Integer
        If Me.Disposing Then Exit Sub
        Me.SuspendLayout()
        If Me.IsDisposed Then Exit Sub
        sFin = False
        ' XX is 0 until Load has computed it, so a paint before that does nothing; a minimized
        ' window is skipped as well.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then
            Me.ResumeLayout(False)
            sFin = True
            Exit Sub
        End If
        ' Syncs the checkbox with the global flag while sFin is False, so Check2's handler does
        ' not run.
        Check2.CheckState = gintTColorFlg
        ' gintDAME is set to 2 only when it was 0, and reset below only if it is still 2, so a
        ' value set elsewhere is left as it was.
        If gintDAME = 0 Then gintDAME = 2

        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpT * 1.05))
        ' If not even one tile fits, the window is widened or heightened to hold exactly one, and
        ' the count is set to 1.
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpT * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpT * 1.05 + 1120)
            yy = 1
        End If
        Pcount = XX * yy
        ' fonSZ is the smaller of the per-day and per-hour scales, so text fits in both
        ' directions. Example: ViewXpT 650 with 5 days gives 6.5; ViewYpT 910 with 6 hours gives
        ' 910/20/6 = 7.58; fonSZ = 6.5.
        fonSZ = ViewXpT / 20 / gintDay
        If fonSZ > ViewYpT / 20 / gintHour Then fonSZ = ViewYpT / 20 / gintHour
        fonSZW = fonSZ * 1.333F
        pX = (ViewXpT - 80) / gintDay * 0.8 / 15
        pXX = (ViewXpT - 80) / gintDay / 15
        pY = (ViewYpT - fonSZW - 80) / gintHour * 0.8 / 18
        pYY = (ViewYpT - fonSZW - 80) / gintHour / 17
        If Pcount > 1 Then
            ' Snaps CurPoint to the start of a page for the current Pcount. With CurPoint 7 and
            ' Pcount shrinking from 6 to 4, Int(6/4)*4+1 = 5, so the page shown is tiles 5–8.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        If CurPoint > gintTeach Then CurPoint = 1
        If gintTeach >= 0 Then
            ' Tile array slot 0 is not used; tiles 1..gintTeach exist, and the array is rebuilt
            ' whenever its length no longer equals gintTeach + 1.
            If Picture1.Length - 1 <> gintTeach Then
                Call CntMake.PrePictureBox(Me, Picture1, gintTeach)
            End If
        End If
        On Error GoTo Cerr
        If gintTeach > 0 Then
            For I = 1 To gintTeach
                ' Only tiles on the current page are sized, placed and painted; the others are
                ' hidden and taken off the form.
                If (I >= CurPoint) And (I < CurPoint + Pcount) Then
                    Picture1(I).Width = 0.06666666666666667 * ViewXpT
                    Picture1(I).Height = 0.06666666666666667 * ViewYpT
                    ' Column is (I-1) Mod XX and row is ((I-1) Mod Pcount) \ XX. Example with XX 3
                    ' and Pcount 6 on the page starting at 7: tile 8 gives 7 Mod 3 = 1 and Int((7
                    ' Mod 6)/3) = 0, so row 0, column 1. The 1/15 factor turns twips into pixels.
                    Picture1(I).Left = 0.06666666666666667 * (((I - 1) Mod (XX)) * ViewXpT * 1.05 + 10)
                    Picture1(I).Top = 0.06666666666666667 * (Int(((I - 1) Mod (Pcount)) / (XX)) * ViewYpT * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(I).Visible = True
                    Picture1_Paint(Picture1(I))
                    ' Handlers are removed before being added, so repeated paints leave one
                    ' subscription per tile.
                    RemoveHandler Picture1(I).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(I).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(I).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(I).MouseUp, AddressOf Picture1_MouseUp
                Else
                    Picture1(I).Visible = False
                    Me.Controls.Remove(Picture1(I))
                End If
            Next
        End If
        ' Puts the tile array back on the form; tiles off the page stay hidden because their
        ' Visible was cleared above.
        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(True)
        Err.Clear()
        On Error Resume Next
        If gintDAME = 2 Then gintDAME = 0
        sFin = True
        Exit Sub
Cerr:
        ' For error 340, messages are pumped and the failing statement is tried again; other
        ' errors resume at the next statement unless the form is already disposed.
        If Err.Number = 340 Then
            System.Windows.Forms.Application.DoEvents()
            Err.Clear()
            Resume
        Else
            If Me.IsDisposed Then
                Err.Clear()
            Else
                Resume Next
                sFin = True
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the option selection window, or brings it to the front if it is already showing.
    ''' </summary>
    Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
        frmTeachOPTSel.Show()
        If frmTeachOPTSel.Visible Then frmTeachOPTSel.BringToFront()

    End Sub
    ''' <summary>
    ''' Resizing changes how many tiles fit, so the grid is laid out again; it is ignored until Load
    ''' has finished.
    ''' </summary>
    Private Sub frmTeachA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If Not sFin Then Exit Sub
        frmTeachA_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes all teacher detail windows, since they depend on this list, and saves the tile and
    ''' window sizes in twips for the next opening.
    ''' </summary>
    Private Sub frmTeachA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        On Error Resume Next
        Me.WindowState = FormWindowState.Normal
        Dim GForm As Object
        gTeachAFLG = 0
        On Error Resume Next
        For Each GForm In mdi2019.MdiChildren
            If "frmTeachS" = GForm.Name Then GForm.Close()
        Next
        Err.Clear()
        ViewXFT = 15 * Me.Width
        ViewYFT = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewXpT", CStr(ViewXpT))
        SaveSetting("nordaLixT", "SIZE", "ViewYpT", CStr(ViewYpT))
        SaveSetting("nordaLixT", "SIZE", "ViewXFT", CStr(ViewXFT))
        SaveSetting("nordaLixT", "SIZE", "ViewYFT", CStr(ViewYFT))
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Both option buttons raise CheckedChanged when the choice moves; only the newly checked one
    ''' repaints, so the tiles are drawn once.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not sFin Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            frmTeachA_Paint(Me)
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail window of the double-clicked teacher, or brings forward the one already
    ''' showing that teacher. The Tag must be numeric; other senders are ignored.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static busy As Boolean
        Dim INDEX As Integer
        If IsNumeric(eventSender.Tag) = 0 Then
            Exit Sub
        End If
        INDEX = eventSender.Tag
        On Error GoTo Cerr
        ' The static busy flag blocks a second open while the first is still in progress.
        If busy = True Then Exit Sub
        busy = True
        Err.Clear()
        ' Set before the window is created, because frmTeachS is created without an argument
        ' naming the teacher.
        gintTNO = INDEX
        Me.WindowState = FormWindowState.Normal
        Dim frm As Object
        For Each frm In mdi2019.MdiChildren

            If "frmTeachS" = frm.Name Then
                If Val(frm.LblTeach.Text) = INDEX Then
                    frm.Show()
                    frm.WindowState = FormWindowState.Normal
                    frm.BringToFront()
                    busy = False
                    Exit Sub
                End If
            End If
        Next
        Dim ff As New frmTeachS
        ff.Show()
        ff.BringToFront()
        busy = False
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
Cerr:
        busy = False
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        Resume Cont
Cont:
        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OKOnly, "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' A right-click on a tile opens the teacher popup menu at the click point.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Division by &H100000 maps MouseButtons.Left to 1 and MouseButtons.Right to 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim INDEX As Integer
        If IsNumeric(eventSender.Tag) = 0 Then Exit Sub
        INDEX = eventSender.Tag

        If Button = 2 Then
            ' The popup reads the teacher index and the current page start from popupDEF1, so both
            ' are stored before it is shown.
            popupDEF1.popTINDEX = INDEX
            popupDEF1.gcurPoint = CurPoint
            mdi2019.popupTeach.Show(eventSender, X, Y)
        End If
    End Sub

    ''' <summary>
    ''' Draws one teacher tile into its PictureBox image: the name first, then either the timetable
    ''' grid or text lines, depending on MojFLGT and the option buttons.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Static busy As Boolean
        Dim INDEX As Integer
        Dim i As Integer
        Dim jjj As Integer
        Dim Xp As Single
        Dim Yp As Single
        Dim XSl As Integer
        Dim YSl As Integer
        Dim J As Integer
        Dim bufN As Integer
        Dim FTtime As Integer
        Dim ftfre As Integer
        Dim FTOLM As Integer
        Dim pxp As Single
        Dim pyp As Single
        Dim MASKsizeL As Single
        If IsNumeric(eventSender.Tag) = 0 Then Exit Sub
        INDEX = eventSender.Tag
        MASKsizeL = 2
        ' Tags above gintTeach are ignored, and nothing is drawn while the form is hidden or
        ' before fonSZ has been computed.
        If INDEX > gintTeach Or Me.Visible = False Then Exit Sub

        On Error Resume Next
        If Picture1(INDEX).Visible = False Or fonSZ = 0 Then Exit Sub
        ' Static flag that skips nested calls, since the DoEvents at the end can let other paints
        ' run.
        If busy = True Then Exit Sub
        busy = True
        'Cls
        Call ClsP(Picture1(INDEX))
        ' The Graphics object is disposed at the end; errors resume, so that line is still reached
        ' after a drawing error.
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(INDEX).Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' Name colour is the teacher's own colour when colours are on, black otherwise.
        If gintTColorFlg > 0 Then
            Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(INDEX).lngColor)
        Else
            Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(0)  'vbBlack
        End If

        Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ)
        PSTRMaker(1, 0, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strName))
        If MojFLGT = 0 Then

            For jjj = 1 To gintDay
                ' Cell origin for day column jjj, moved 10% of the pitch to the right; the rows
                ' start below the name line (fonSZW) plus 20% of the row pitch.
                Xp = pXX * (jjj - 1) + pXX * 0.1 '左上隅のＸ座標
                For J = 1 To gintHour
                    Yp = pYY * (J - 1) + fonSZW + pYY * 0.2 '左上隅のＹ座標
                    ' The cell's fill index first comes from the teacher's iNM value, with codes
                    ' 90/91 and 99 mapped to 41 and 49. A lesson type in intHOPT(1) then overrides
                    ' it, except for types 0 to 3.
                    Select Case Teach(INDEX).iOPT.iNM(jjj, J)
                        Case 90, 91
                            bufN = 41
                        Case 99
                            bufN = 49
                        Case Else
                            bufN = Teach(INDEX).iOPT.iNM(jjj, J)
                    End Select
                    '選択されている授業項目によっては、特別な表示となる
                    Select Case InTeach2(INDEX).DDHH(jjj, J).intHOPT(1)
                        Case 0 To 3
                        Case 10 '校外
                            bufN = 2
                        Case 11, 12, 13 '出・講・打
                            bufN = 58
                        Case 20 '教外
                            bufN = 6
                        Case 21 To 23    '教科混
                            bufN = 62
                        Case 30 '学年
                            bufN = 3
                        Case 31 To 33 '講座・講混・講外
                            bufN = 59
                        Case 40 'ｸﾗｽ
                            bufN = 4
                        Case 41 To 43
                            bufN = 60
                        Case 90 To 91
                            bufN = 41
                        Case 99
                            bufN = 49
                    End Select
                    ' Fills the cell with the colour entry selected by bufN.
                    Call PRcaMaker(ClsO(bufN), g, Xp, Yp, pX, pY)
                    ' Red outline for hours marked in the global mask; gintMASK.iNM(0,0) acts as
                    ' the switch for that mask.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(jjj, J) > 0 Then
                        Call POLNMaker(g, Xp, Yp, Xp + pX, Yp + pY, RGB(255, 0, 0), MASKsizeL)
                    End If
                    ' Red outline when the teacher is masked, either through the global teacher
                    ' mask together with the teacher's own option, or through the lesson booked in
                    ' that hour.
                    If (gintTeachMASK > 0 And Teach(INDEX).optMASK > 0) Or fTeachMASKCheck(InTeach(INDEX).DDHH(jjj, J).intNum(1), InTeach2(INDEX).DDHH(jjj, J).intHOPT(1), InTeach(INDEX).DDHH(jjj, J).intKnum(1)) Then
                        Call POLNMaker(g, Xp, Yp, Xp + pX - 1, Yp + pY, RGB(255, 0, 0), MASKsizeL)
                    End If
                    ' Class and lesson masks call POLNMaker with the same Y value, half a cell
                    ' down from the top.
                    If fClassMASKCheck(InTeach(INDEX).DDHH(jjj, J).intNum(1), InTeach2(INDEX).DDHH(jjj, J).intHOPT(1), InTeach(INDEX).DDHH(jjj, J).intKnum(1)) Then
                        Call POLNMaker(g, Xp, Yp + pY / 2, Xp + pX - 1, Yp + pY / 2, RGB(255, 0, 0), MASKsizeL)
                    End If
                    If fLessonMASKCheck(InTeach(INDEX).DDHH(jjj, J).intNum(1), InTeach2(INDEX).DDHH(jjj, J).intHOPT(1), InTeach(INDEX).DDHH(jjj, J).intKnum(1)) Then
                        Call POLNMaker(g, Xp, Yp + pY / 2, Xp + pX - 1, Yp + pY / 2, RGB(255, 0, 0), MASKsizeL)
                    End If
                    If RyakFLGT = 1 Then
                        ' With abbreviations on, the class tied to this hour's lesson is looked
                        ' up; 0 means none, and then nothing extra is drawn.
                        XSl = intCCgetin(InTeach(INDEX).DDHH(jjj, J).intNum(1), InTeach2(INDEX).DDHH(jjj, J).intHOPT(1), InTeach2(INDEX).DDHH(jjj, J).intJnum(1), InTeach(INDEX).DDHH(jjj, J).intKnum(1), 4, INDEX)
                        If XSl <> 0 Then
                            If gintCColorFlg > 0 Then
                                Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(XSl).lngColor)
                            Else
                                Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(0) 'vbBlack
                            End If
                            ' The abbreviation uses 80% of the tile font and sits just left of the
                            ' cell origin. The changed colour and font carry over to later cells.
                            Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ * 0.8)
                            PSTRMaker(Xp - pXX * 0.12F, Yp - pYY * 0.01, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Class_Renamed(XSl).strName2))
                        End If
                    End If
                Next
            Next
        Else
            '属性
            If _Option1_0.Checked = True Then
                ' Attribute layout: lines are placed at fixed multiples of fonSZ, so they scale
                ' with the tile.
                Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ * 0.7)

                PSTRMaker(fonSZ * 0.166F, fonSZ * 1.466F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strName1))

                PSTRMaker(fonSZ * 0.166F, fonSZ * 2.533F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strName2))

                If Trim(Teach(INDEX).strZoku5) = "非常勤" Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 3.6F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "非常勤")
                End If
                PSTRMaker(0, fonSZ * 4.6F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strZoku1))


                ' A blank strZoku3 prints "担任なし" in its place, so that slot is never empty.
                If Trim(Teach(INDEX).strZoku3) = "" Then
                    PSTRMaker(fonSZ * 2.666F, fonSZ * 4.6F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "担任なし")
                Else
                    PSTRMaker(fonSZ * 2.666F, fonSZ * 4.6F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strZoku3))
                End If

                PSTRMaker(0, fonSZ * 5.733F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strZoku2))


                PSTRMaker(0, fonSZ * 6.866F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Teach(INDEX).strZoku4))

                PSTRMaker(0, fonSZ * 8, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Teach(INDEX).strZoku6)


            Else
                '条件
                Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ * 0.7F)

                ' Conditions layout: each rule appears only when its option is set, at a fixed
                ' line, so an unset rule leaves a blank line.
                If Trim(Teach(INDEX).strZoku5) = "非常勤" Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 1.466F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "非常勤")
                End If

                If Teach(INDEX).optRENZOK = 1 Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 2.666F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "連続可")
                End If

                ' opt1JKN = 1 takes precedence; the free hours per day are printed only when it is
                ' not set.
                If Teach(INDEX).opt1JKN = 1 Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 3.866F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "休憩不要")
                ElseIf Teach(INDEX).optNJKN > 0 Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 3.866F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "１日に " & Teach(INDEX).optNJKN & "ｈは空ける")
                End If

                If Teach(INDEX).optMAX > 0 Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 5.066F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "１日 " & Teach(INDEX).optMAX & " ｈまで")
                End If

                If Teach(INDEX).optONAJ = 1 Then
                    PSTRMaker(fonSZ * 0.166F, fonSZ * 6.266F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "同ｸﾗｽ2度なし")
                End If

                ' The label is drawn at half size, then the font goes back to 70% for the totals.
                Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ / 2)
                PSTRMaker(fonSZ * 0.166F, fonSZ * 7.466F, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, "授業時数")
                Picture1(INDEX).Font = CFontSize(Picture1(INDEX).Font, fonSZ * 0.7)

                Dim tjErr As Integer
                Dim F As Integer
                Dim T As Integer
                Dim FF As Integer
                Dim TT As Integer
                ' fTJcheck returns an error count and fills T, F, FF and TT through its ByRef
                ' arguments; the tile prints FF followed by T and F in brackets.
                tjErr = fTJcheck(INDEX, T, F, FF, TT)
                ' When fTJcheck reports errors, the totals are drawn in a warning colour.
                If tjErr > 0 Then
                    Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                End If

                PSTRMaker(fonSZ * 0.166F, fonSZ * 8, Picture1(INDEX).Font, Picture1(INDEX).ForeColor, g, Trim(Str(FF)) & "h" & " (" & Trim(Str(T)) & "+" & Trim(Str(F)) & ")")
                ' Resets the tile's fore colour after the totals are drawn.
                Picture1(INDEX).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)

            End If
        End If

        g.Dispose()
        busy = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raises a resize once the form is first shown. Load has set sFin by then, so this runs the
    ''' first full layout with the final window size.
    ''' </summary>
    Private Sub frmTeachA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call Me.OnResize(e)
    End Sub
    ''' <summary>
    ''' Disposes every tile still alive when the form closes, since the boxes are held in this array
    ''' as well as on the form.
    ''' </summary>
    Private Sub frmTeachA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(Of PictureBox)(Picture1, Sub(pBx)
                                                   If Not pBx.IsDisposed Then pBx.Dispose()
                                               End Sub)
    End Sub

End Class
