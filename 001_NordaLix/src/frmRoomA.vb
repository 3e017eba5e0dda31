' Shows every room as a tile in a paged grid of picture boxes, and lets the user add rooms, page
' through them, zoom, and open a detail window or context menu for a room. Load and Resize work
' out how many tiles fit, from the tile size ViewXpR/ViewYpR and the form size. frmRoomA_Paint
' uses that count to place the tiles of the page that starts at CurPoint, and calls Picture1_Paint
' to draw each tile's contents from the shared Room, InRoom and InRoom2 arrays. The display flags
' MojFLGR, RyakFLGR and gintRColorFlg are shared module state that the check boxes change before
' they repaint. Tile and window sizes are saved to settings when the form closes.
Option Strict Off
Option Explicit On

Friend Class frmRoomA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Number of tiles per row, from the form width divided by the tile pitch ViewXpR * 1.05. It is
	''' never left at 0 once computed, so frmRoomA_Paint treats 0 as not yet laid out.
	''' </summary>
	Private XX As Integer
	''' <summary>
	''' Tiles per page, XX * yy; the page step for paging and for snapping CurPoint.
	''' </summary>
	Private Pcount As Integer
	Private yy As Integer
	''' <summary>
	''' 1-based index of the first room on the current page; kept on a page boundary by
	''' frmRoomA_Paint.
	''' </summary>
	Private CurPoint As Integer
	Private modeFLG As Integer
	Private updateFLG As Integer
	Private popupMODE As Integer
	''' <summary>
	''' Base font size, derived in frmRoomA_Paint from the tile size. For example, ViewXpR 600 with
	''' gintDay 5 gives 600 / 20 / 5 = 6.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single
	''' <summary>
	''' pX/pY are the drawn width and height of one day/hour cell; pXX/pYY are the larger column and
	''' row pitch between cells.
	''' </summary>
	Private pX As Single
	Private pY As Single
	Private pXX As Single
	Private pYY As Single
	Private busy As Integer
	Public Picture1() As PictureBox
    ''' <summary>
    ''' Stays False until the first Shown paint finishes, so the check box and resize handlers
    ''' ignore the events raised while Load sets up the controls.
    ''' </summary>
    Dim sFin As Boolean = False

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub
        ' With MojFLGR = 1 the tile shows text details instead of the grid, and the abbreviation
        ' overlay is only drawn in grid mode, so CheckR is disabled.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGR = 1
            CheckR.Enabled = False
        Else
            MojFLGR = 0
            CheckR.Enabled = True
        End If
        sfrmPaintALL()
    End Sub


    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintRColorFlg = 1
            ' Auto-colouring is offered only when no room has a colour yet; j is used here as a
            ' found flag.
            If gintRoom > 0 Then
                Dim i, j As Integer
                j = 0
                For i = 1 To gintRoom
                    If Room(i).lngColor <> 0 Then
                        j = 1
                        Exit For
                    End If
                Next
                If j = 0 Then
                    If MsgBox("教室のカラーを自動設定しますか", vbYesNo, "カラーの使用") = vbYes Then
                        ' Rooms whose strZoku1 matches one of gstrNEN(1..19) take the colour
                        ' paired with that entry; rooms with no match stay at 0 for the next pass.
                        For i = 1 To gintRoom
                            Room(i).lngColor = 0
                            If Trim(Room(i).strZoku1) <> "" Then
                                For j = 1 To 19
                                    If Trim(Room(i).strZoku1) = gstrNEN(j) Then
                                        Room(i).lngColor = glngNENColor(j)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next i
                        Dim A1 As String
                        A1 = ""
                        j = 0
                        ' Uncoloured rooms are grouped by the first character of their name, and
                        ' each change of that character moves to the next glngColorTBL entry,
                        ' wrapping after 32. For example, names A1, A2, B1 get entries 1, 1, 2.
                        ' Only consecutive rooms are compared, so a later run with the same first
                        ' character gets a new entry.
                        For i = 1 To gintRoom
                            If Room(i).lngColor = 0 Then
                                If Strings.Left(Room(i).strName, 1) <> A1 Then
                                    A1 = Strings.Left(Room(i).strName, 1)
                                    j = j + 1
                                    If j > 32 Then j = 1
                                End If
                                Room(i).lngColor = glngColorTBL(j)
                            End If
                        Next
                    End If
                End If
            End If
        Else
            gintRColorFlg = 0
        End If
        sfrmPaintALL()
        Application.DoEvents()
    End Sub

    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGR = 1
        Else
            RyakFLGR = 0
        End If
        ' Only the abbreviation flag is saved to settings here; the other two flags are only
        ' changed in memory.
        SaveSetting("nordaLixT", "SIZE", "RyakFLGR", CStr(RyakFLGR))
        sfrmPaintALL()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Public Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' sItteR is called with the index the new room will take, before gintRoom and the arrays
        ' grow.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteR(gintRoom + 1)
        gintRoom = gintRoom + 1
        ' The arrays are 1-based by room number, so each is resized to gintRoom to make room for
        ' the new last slot.
        ReDim Preserve Room(gintRoom)
        ReDim Preserve InRoom(gintRoom)
        ReDim Preserve InRoom2(gintRoom)

        On Error Resume Next

        Room(gintRoom) = New tblClass(gintKihon)
        Room(gintRoom).intNum = gintRoom
        Room(gintRoom).strsCHOOL = gstrGakkoFLG
        Room(gintRoom).intLEN = 1
        InRoom(gintRoom) = New tblIN(True)
        InRoom2(gintRoom) = New tblIN2(True)
        ' Moves to the page holding the new room when it falls past the current page. For example,
        ' with Pcount 6, CurPoint 1 and gintRoom now 7: 7 + 1 - 6 = 2 > 1, so CurPoint = Int(6 /
        ' 6) * 6 + 1 = 7.
        If gintRoom + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintRoom - 1) / Pcount) * Pcount + 1
        End If
        frmRoomA_Paint(Me)

    End Sub

    ''' <summary>
    ''' Shared by the four paging/zoom buttons, which are wired in Load; each button's Tag picks the
    ''' action.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.tag
        On Error Resume Next
        Select Case Index
            Case 0 '次頁
                ' Advances only if a room exists past the current page. For example, CurPoint 1,
                ' Pcount 6 and gintRoom 10 gives 7 <= 10, so the page moves to room 7.
                If CurPoint + Pcount <= gintRoom Then
                    If (gintRoom > 0 And gintRoom > Pcount) Then
                        For Each FRD As PictureBox In Picture1
                        Next
                    End If
                    CurPoint = CurPoint + Pcount
                    frmRoomA_Paint(Me)
                    Application.DoEvents()
                End If
            Case 1 '前頁
                If CurPoint > 1 Then
                    If (gintRoom > 0 And gintRoom > Pcount) Then
                        For Each FRD As PictureBox In Picture1
                        Next
                    End If
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmRoomA_Paint(Me)
                    Application.DoEvents()
                End If
            Case 3 '縮小
                ' Shrinks one font step at a time, down to a minimum of 2. The tile size is
                ' rebuilt from fonSZ so that frmRoomA_Paint derives the same fonSZ again; with
                ' gintDay 5 and gintHour 6, fonSZ 5 gives ViewXpR 500 and ViewYpR 700.
                If fonSZ > 2 Then
                    If (gintRoom > 0 And gintRoom > Pcount) Then
                        For Each FRD As PictureBox In Picture1
                        Next
                    End If
                    fonSZ = fonSZ - 1
                    ViewXpR = gintDay * 20 * fonSZ
                    ViewYpR = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmRoomA_Paint(Me)
                    Application.DoEvents()
                End If
            Case 2 '拡大
                ' Enlarging adds 2 to fonSZ, which widens ViewXpR by gintDay * 40. The step is
                ' allowed only if that new width stays below 15 times the main window's width.
                If (ViewXpR + (gintDay * 40)) < (15 * mdi2019.Width) Then
                    If (gintRoom > 0 And gintRoom > Pcount) Then
                        For Each FRD As PictureBox In Picture1
                        Next
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpR = gintDay * 20 * fonSZ
                    ViewYpR = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmRoomA_Paint(Me)
                    Application.DoEvents()
                End If
        End Select
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        frmRSort.ShowDialog(mdi2019)
        ' Room numbers are recomputed after the sort dialog closes, before the repaint reads them.
        Call ReNumRoom()
        sfrmPaintALL()
    End Sub


    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Meisyou.Text = "教室"
        frmMeisyoAdd.ShowDialog(mdi2019)
    End Sub
    Private Sub frmRoomA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' The form stays disabled while the layout is computed, so it takes no input until setup
        ' finishes.
        Me.Enabled = False
        gRoomAFLG = 1
        i = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0


        CurPoint = 1
        ' Each button's handler is removed before it is added, so it stays attached once if Load
        ' runs again.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        Check1.CheckState = MojFLGR
        Check2.CheckState = gintRColorFlg
        CheckR.CheckState = RyakFLGR
        CheckR.Enabled = (Check1.CheckState <> System.Windows.Forms.CheckState.Checked)

        On Error GoTo L0
        ' A saved form size of 0 means none was stored, so a default size is used. Otherwise the
        ' saved value, stored as 15 times the width on close, is scaled back by 1/15.
        If ViewXFR = 0 Then
            Me.Width = 386
            Me.Height = 271
        Else
            Me.Width = 0.06666666666666667 * ViewXFR
            Me.Height = 0.06666666666666667 * ViewYFR
        End If
        If ViewXpR = 0 Then
            ' A default tile size of 130 per day and per hour gives fonSZ = 130 / 20 = 6.5 in
            ' frmRoomA_Paint.
            ViewXpR = gintDay * 130
            ViewYpR = gintHour * 130 + 130
        End If
        ' Example: Width 386, ratio 1, gintDay 5 (ViewXpR 650): (5790 - 60) / 682.5 = 8.39, so 8
        ' tiles per row. Load subtracts 820 for the height while Paint subtracts 1120, so Paint
        ' can come out with fewer rows.
        XX = Int((15 * Me.Width - (60 / GSngSysFntHRatio)) / (ViewXpR * 1.05))
        yy = Int((15 * Me.Height - (820 / GSngSysFntHRatio)) / (ViewYpR * 1.05))

        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call PictureBoxARM(Picture1, gintRoom, False)

        Me.Enabled = True

        ' The guide shown when there are no rooms does not set MESfrmRoomA, so it appears again on
        ' each open until rooms exist; the other guide is shown only once.
        If MESfrmRoomA = 0 Then
            If gintRoom = 0 Then
                gstrGuideMES(1) = "教室（施設）の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで教室を登録します。" & vbCr &
                              vbCr & "[追加]ボタンを一度クリックすると末尾に「新規」の名称の教室が登録されます。" & vbCr & vbCr & "これをダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" & vbCr & vbCr &
                              "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
            Else
                gstrGuideMES(1) = "教室の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" & vbCr & vbCr & "タイルのように表示されている教室をダブルクリックすると詳細設定のウインドウがひらきます。" & vbCr & vbCr &
                     "名称や略称の編集や教室毎のオプションは詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
                MESfrmRoomA = 1
            End If
        End If
        Exit Sub
L0:
        Select Case Err.Number
            ' Error 7 retries the failing statement after letting pending events run. When it
            ' occurs again after six retries, the form reports the failure and closes.
            Case 7
                If i > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", vbCritical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                Else
                    i = i + 1
                    System.Windows.Forms.Application.DoEvents()
                    Err.Clear()
                    Resume
                End If
            Case Else
                ' Any other error is reported, and Load carries on at the next statement.
                MsgBox("Load Error " + Str(Err.Number), vbCritical, "Load Error")
                Err.Clear()
                Resume Next
        End Select
    End Sub
    Public Sub frmRoomA_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        ' Nothing is laid out until Load has computed XX, or while the form is minimized.
        If (XX = 0 Or Me.WindowState = FormWindowState.Minimized) Then Exit Sub
        Check2.CheckState = gintRColorFlg
        ' gintDAME is set to 2 only if it was 0, and is cleared at the end only if it is still 2,
        ' so a value set elsewhere is kept.
        If gintDAME = 0 Then gintDAME = 2
        XX = Int((15 * Me.Width() - (60 / GSngSysFntHRatio)) / (ViewXpR * 1.05))
        yy = Int((15 * Me.Height() - (1120 / GSngSysFntHRatio)) / (ViewYpR * 1.05))
        ' When the form is too small for one tile, it is widened or heightened to fit exactly one,
        ' and the count is forced to 1.
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpR * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpR * 1.05 + 1120)
            yy = 1
        End If
        Pcount = XX * yy
        ' fonSZ takes the smaller of the width and height ratios, so text fits both ways.
        fonSZ = ViewXpR / 20 / gintDay
        If fonSZ > ViewYpR / 20 / gintHour Then fonSZ = ViewYpR / 20 / gintHour
        fonSZW = fonSZ * 1.333F
        ' The 1/15 factor converts the tile sizes, kept at 15 times pixel scale, to pixels; 80 is
        ' kept as a margin, and fonSZW is kept for the title line above the cells.
        pX = 0.06666666666666667 * (ViewXpR - 80) / gintDay * 0.8
        pXX = 0.06666666666666667 * (ViewXpR - 80) / gintDay
        pY = 0.06666666666666667 * (ViewYpR - fonSZW - 80) / gintHour * 0.78F
        pYY = 0.06666666666666667 * (ViewYpR - fonSZW - 80) / gintHour * 0.86F

        If Pcount > 1 Then
            ' Snaps CurPoint to the first room of its page so tiles always start on a page
            ' boundary, including after a resize changes Pcount. For example, with Pcount = 6,
            ' CurPoint 7 gives Int((7 - 1) / 6) * 6 + 1 = 7 and CurPoint 1 gives 1. With Pcount = 1
            ' every index already starts a page, so the step is skipped.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' This resets to the first page when rooms were removed and the current page no longer
        ' exists.
        If CurPoint > gintRoom Then
            CurPoint = 1
        End If
        Me.SuspendLayout()
        Dim a As Integer
        If gintRoom >= 0 Then
            ' Picture1 holds slot 0 plus one box per room, so it is rebuilt whenever its length no
            ' longer matches gintRoom + 1.
            If (Picture1.Length - 1) <> gintRoom Then
                CntMake.PrePictureBox(Me, Picture1, gintRoom)
            End If
        End If
        Application.DoEvents()
        If gintRoom > 0 Then
            For a = 1 To gintRoom
                If a >= CurPoint And a < (CurPoint + Pcount) Then
                    Picture1(a).Width = 0.06666666666666667 * ViewXpR
                    Picture1(a).Height = 0.06666666666666667 * ViewYpR
                    ' Tiles are placed by their position within the page. For example, XX 8 and a
                    ' = 10 gives column (9 Mod 8) = 1 and row Int(9 / 8) = 1.
                    Picture1(a).Left = 0.06666666666666667 * (((a - 1) Mod XX) * ViewXpR * 1.05 + 10)
                    Picture1(a).Top = 0.06666666666666667 * (Int(((a - 1) Mod Pcount) / XX) * ViewYpR * 1.05 + (780 / GSngSysFntHRatio))
                    Picture1(a).Visible = True
                    Call Picture1_Paint(Picture1(a))
                    ' Remove-then-add keeps exactly one subscription per tile, because this runs
                    ' on every repaint.
                    RemoveHandler Picture1(a).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(a).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(a).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(a).MouseUp, AddressOf Picture1_MouseUp
                Else
                    ' Off-page tiles are hidden and detached here; the AddRange below puts the
                    ' whole array back into Controls, but those tiles stay invisible.
                    Picture1(a).Visible = False
                    Me.Controls.Remove(Picture1(a))
                End If
            Next
        End If
        Me.Controls.AddRange(Picture1) '追加するコントロールを配列にしておく
        Me.ResumeLayout(False)
        If gintDAME = 2 Then gintDAME = 0
        Application.DoEvents()
    End Sub
    Private Sub frmRoomA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        frmRoomA_Paint(Me)
        Application.DoEvents()
    End Sub

    Private Sub frmRoomA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim i As Object
        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        ' The window is restored before its size is read, so the saved size is the normal-state
        ' size.
        Me.WindowState = FormWindowState.Normal
        On Error Resume Next
        ' Every open room detail window is closed together with this form.
        For Each i In mdi2019.MdiChildren
            If "frmRoomS" = i.Name Then
                i.Close()
                System.Windows.Forms.Application.DoEvents()
            End If
        Next i
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        ' Form sizes are stored at 15 times their pixel value, which Load divides back by 15.
        ViewXFR = 15 * Me.Width
        ViewYFR = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewXpR", CStr(ViewXpR))
        SaveSetting("nordaLixT", "SIZE", "ViewYpR", CStr(ViewYpR))
        SaveSetting("nordaLixT", "SIZE", "ViewXFR", CStr(ViewXFR))
        SaveSetting("nordaLixT", "SIZE", "ViewYFR", CStr(ViewYFR))

        ' This clears the flag that Load set to 1.
        gRoomAFLG = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private doubleClickRunning As Boolean
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        ' The flag blocks re-entry while a previous double-click is still running, since DoEvents
        ' can dispatch another click.
        If doubleClickRunning = True Then Exit Sub
        doubleClickRunning = True
        Err.Clear()
        ' gintRNO is set before the matching window is searched for or a new one is created.
        gintRNO = Index
        Dim i As Object
        Me.WindowState = FormWindowState.Normal
        For Each i In mdi2019.MdiChildren
            If "frmRoomS" = i.Name Then
                ' If a detail window already shows this room number, it is brought forward instead
                ' of opening a second one.
                If Val(i.lblRoom.Text) = Index Then
                    i.Show()
                    i.WindowState = System.Windows.Forms.FormWindowState.Normal
                    i.BringToFront()
                    doubleClickRunning = False
                    Exit Sub
                End If
            End If
        Next i
        Dim myOB As New frmRoomS
        myOB.Show()
        myOB.BringToFront()
        doubleClickRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000, so integer division by &H100000 gives 2 for a right
        ' click and 1 for a left click.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        If Button = 2 Then '右クリック
            ' The room index and current page start are stored on popupDEF1 and gintRNO before the
            ' shared context menu opens at the click point.
            popupDEF1.popRINDEX = Index
            gintRNO = Index
            popupDEF1.gcurPoint = CurPoint
            mdi2019.popupRoom.Show(eventSender, X, Y)
            Exit Sub
        End If
    End Sub

    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim i, j, iNm As Integer
        Dim tX, tY As Single
        Dim iCnt As Integer
        Dim aCOL As Integer
        Dim bCOL As Integer
        Dim cCOL As Integer
        Dim dCOL As Integer
        Dim gX, gY As Single
        Dim LW As Single = 2
        ' An index past the last room draws nothing.
        If Index > gintRoom Then
        Else
            On Error Resume Next
            ' Hidden tiles, and a zero font size, are skipped before the image is cleared or a
            ' font is built.
            If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub
            Call ClsP(Picture1(Index))
            Dim G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
            G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            If gintRColorFlg > 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Index).lngColor)
            Else
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If

            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
            gX = 0
            gY = 0
            ' A name of 4 or more characters that would overflow at fonSZ is shrunk so that 4
            ' characters fit. For example, width 80 and fonSZ 20 gives 4 * 20 * 1.333 = 106.6 >
            ' 80, so the font becomes 80 / 4 / 1.333 = 15; fonSZ is restored after the name is
            ' drawn.
            If Trim(Room(Index).strName).Length >= 4 AndAlso 4 * fonSZ * 1.333 > Picture1(Index).ClientRectangle.Width Then
                Picture1(Index).Font = CFontSize(Picture1(Index).Font, (Picture1(Index).ClientRectangle.Width / 4.0F) / 1.333F)
            End If
            PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Room(Index).strName))
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

            ' Grid mode draws one cell per day (column) and hour (row), starting below the title
            ' height fonSZW.
            If MojFLGR = 0 Then
                For i = 1 To gintDay
                    tX = (pXX * (i - 1)) + (pXX * 0.1)
                    For j = 1 To gintHour
                        tY = (pYY * (j - 1)) + fonSZW
                        iNm = Room(Index).iOPT.iNM(i, j)

                        ' Codes 0 to 3 keep the room's own iNM value for the cell; the other
                        ' listed codes replace it with a fixed index into ClsO.
                        Select Case InRoom2(Index).DDHH(i, j).intHOPT(1)
                            Case 0, 1, 2, 3
                            Case 10
                                iNm = 2
                            Case 11, 12, 13
                                iNm = 58
                            Case 20
                                iNm = 6
                            Case 21, 22, 23
                                iNm = 62
                            Case 30
                                iNm = 3
                            Case 31, 32, 33
                                iNm = 59
                            Case 40
                                iNm = 4
                            Case 41, 42, 43
                                iNm = 60
                            Case 90, 91
                                iNm = 41
                            Case 99
                                iNm = 49
                        End Select
                        Call PRcaMaker(ClsO(iNm), G, tX, tY, pX, pY)
                        ' The global mask is applied only when its (0, 0) entry is nonzero; then
                        ' each marked cell gets a red outline.
                        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(i, j) > 0 Then
                            Call POLNMaker(G, tX, tY, tX + pX, tY + pY, RGB(255, 0, 0), LW)
                        End If
                        If fTeachMASKCheck(InRoom(Index).DDHH(i, j).intNum(1), InRoom2(Index).DDHH(i, j).intHOPT(1), InRoom(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY, tX + pX - 1, tY + pY, RGB(255, 0, 0), LW)
                        ' Class and lesson mask hits draw a red line at the cell's mid-height;
                        ' teacher mask hits span the full cell.
                        If fClassMASKCheck(InRoom(Index).DDHH(i, j).intNum(1), InRoom2(Index).DDHH(i, j).intHOPT(1), InRoom(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY + pY / 2, tX + pX - 1, tY + pY / 2, RGB(255, 0, 0), LW)
                        If fLessonMASKCheck(InRoom(Index).DDHH(i, j).intNum(1), InRoom2(Index).DDHH(i, j).intHOPT(1), InRoom(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY + pY / 2, tX + pX - 1, tY + pY / 2, RGB(255, 0, 0), LW)

                        If RyakFLGR = 1 Then
                            ' A nonzero result is taken as a lesson index, and the first character
                            ' of that lesson's strName2 is drawn near the cell's top-left corner
                            ' at 80% size.
                            iCnt = intLLgetin(InRoom(Index).DDHH(i, j).intNum(1), InRoom2(Index).DDHH(i, j).intHOPT(1), InRoom2(Index).DDHH(i, j).intJnum(1), InRoom(Index).DDHH(i, j).intKnum(1), 2, Index)
                            If CBool(iCnt) = True Then
                                If gintLColorFlg > 0 Then
                                    ' The ForeColor set here stays in effect for later cells and
                                    ' is not reset inside the loop.
                                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(iCnt).lngColor)
                                Else
                                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                                End If
                                Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
                                gX = tX - (pXX * 0.12F)
                                gY = tY - (pYY * 0.01)
                                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Strings.Left(Trim(Lesson(iCnt).strName2), 1))
                            End If
                        End If
                    Next j
                Next i
            Else
                ' Text mode stacks the detail lines at fixed multiples of fonSZ, so they scale
                ' with zoom.
                Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
                gX = 1
                gY = fonSZ * 1.333F
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Room(Index).strName1))
                gY = fonSZ * 1.333F
                gX = fonSZ * 3.333F
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Room(Index).strName2))
                gX = 0
                gY = fonSZ * 2.333F
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, "同時収容数：" & Room(Index).intLEN)
                gX = 1
                gY = fonSZ * 6.333F
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Room(Index).strZoku2))
                Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
                gX = 1
                gY = fonSZ * 7.666F
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, "授業時数：")
                Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
                gX = fonSZ * 3
                gY = fonSZ * 7.166F
                ' fRJcheck fills dCOL with the hour total shown; a positive result draws it in
                ' red, a negative one in blue, and zero keeps the current colour.
                Dim rE As Integer = fRJcheck(Index, cCOL, bCOL, dCOL, aCOL)
                If rE > 0 Then
                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                ElseIf rE < 0 Then
                    Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255))
                End If
                PSTRMaker(gX, gY, Picture1(Index).Font, Picture1(Index).ForeColor, G, Str(dCOL) & " H")
                ' The foreground is then reset to a fixed OLE colour so the next draw does not
                ' inherit red or blue.
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            ' The Graphics object is disposed here; the On Error Resume Next above lets drawing
            ' continue past any failing step.
            G.Dispose()
        End If
    End Sub

    Private Sub frmRoomA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The first paint runs before sFin is set, so the handlers it guards only react to later
        ' user changes.
        frmRoomA_Paint(Me)
        sFin = True
    End Sub
End Class
