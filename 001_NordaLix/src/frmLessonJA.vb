' Shows every registered lesson as a paged grid of PictureBox tiles, each painted with the lesson
' name and its total hours. Double-clicking a tile or a name search opens or focuses the detail
' form frmLessonJS, and a right-click shows a popup menu. frmLessonJA_Paint is the layout hub: it
' derives the column count XX, row count yy and page size Pcount from the form size and the tile
' size ViewXpL2/ViewYpL2, shows only tiles CurPoint to CurPoint+Pcount-1, and calls Picture1_Paint
' for each. Load, Resize, Shown and the paging and zoom buttons all lead into it, and closing
' saves the sizes and sets XX to 0 so later Paint calls return at once.
Option Explicit On
Partial Friend Class frmLessonJA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Columns per page; 0 also tells frmLessonJA_Paint to return without drawing.
	''' </summary>
	Private XX As Integer
	''' <summary>
	''' Tiles per page, always XX * yy as set in Load and Paint.
	''' </summary>
	Private Pcount As Integer
	Private yy As Integer 'for read one gamen
	''' <summary>
	''' Lesson number of the first visible tile, 1-based; page starts are 1, 1+Pcount, 1+2*Pcount
	''' and so on.
	''' </summary>
	Private CurPoint As Integer
	Private modeFLG As Integer
	Private updateFLG As Integer
	Private popupMODE As Integer
	''' <summary>
	''' Font size of the tile text, recomputed by every Paint from the tile size; while it is 0,
	''' Picture1_Paint draws nothing.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single
	Private pX As Single
	Private pY As Single
	Private pXX As Single
	Private pYY As Single
	Private busy As Integer
    ''' <summary>
    ''' Tiles indexed by lesson number; Paint rebuilds the array when its upper bound differs from
    ''' gintLesson, so entries 1 to gintLesson are the lesson tiles.
    ''' </summary>
    Public Picture1() As PictureBox
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shared by the four Command3 buttons, which are told apart by Tag: 0 next page, 1 previous
    ''' page, 2 enlarge, 3 shrink.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0 '次頁
                ' The page only advances if its first tile exists: with 25 lessons and Pcount 10,
                ' CurPoint goes 1, 11, 21 and stops, since 31 > 25.
                If CurPoint + Pcount <= gintLesson Then
                    CurPoint = CurPoint + Pcount
                    frmLessonJA_Paint(Me)
                End If
            Case 1 '前頁
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmLessonJA_Paint(Me)
                End If
            Case 3 '縮小
                If fonSZ > 2 Then
                    ' Scales the tile by (fonSZ-1)/fonSZ, e.g. fonSZ 7 turns width 1100 into
                    ' CInt(1100*6/7) = 943; Paint then recomputes fonSZ from the new size.
                    ViewXpL2 = CInt(ViewXpL2 * (fonSZ - 1) / fonSZ)
                    ViewYpL2 = CInt(ViewYpL2 * (fonSZ - 1) / fonSZ)
                    fonSZ = fonSZ - 1
                    frmLessonJA_Paint(Me)
                End If
            Case 2 '拡大
                ' Enlarging stops once the tile width, in units of 1/15 pixel, comes within 100 of
                ' 15 times the main window width.
                If ViewXpL2 + 100 < 15 * mdi2019.Width Then
                    ViewXpL2 = CInt(ViewXpL2 * (fonSZ + 1) / fonSZ)
                    ViewYpL2 = CInt(ViewYpL2 * (fonSZ + 1) / fonSZ)
                    fonSZ = fonSZ + 1
                    frmLessonJA_Paint(Me)
                End If
        End Select
        ' OnResize raises the Resize event, whose handler runs Paint again, so the grid is laid
        ' out even when no case changed anything.
        Call OnResize(New System.EventArgs())
    End Sub

    Private searchRunning As Boolean

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' searchRunning blocks a second search while InputBox or a MsgBox is open.
        If searchRunning Then Exit Sub
        searchRunning = True

        Err.Clear()
        On Error GoTo ERR_PROC
        Dim mns As Integer
        Dim i As Integer
        Dim x As String
        Dim frmX As Object
        Dim actFm As frmLessonJS
        If gintLesson > 0 Then
            mns = 0
            x = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & _
                        "名称に検索文字列が含まれる科目の詳細ウインドウを開きます" _
                        , "科目名称の検索")
            If x <> "" Then
                ' Matches are taken in lesson order on a trimmed substring test; an open detail
                ' window for a match is brought forward and ends the search, otherwise a new
                ' frmLessonJS opens and the loop continues, so several matches can open several
                ' windows.
                For i = 1 To gintLesson
                    If InStr(Trim(Lesson(i).strName), Trim(x)) <> 0 Then
                        mns = 1
                        gintLNO = i
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                        For Each frmX In mdi2019.MdiChildren
                            If "frmLessonJS" = frmX.Name Then
                                If Val(frmX.lblLesson.Text) = i Then
                                    frmX.Show()
                                    frmX.WindowState = 0
                                    frmX.BringToFront()
                                    searchRunning = False
                                    Exit Sub
                                End If
                            End If
                        Next
                        actFm = New frmLessonJS
                        actFm.Show()
                        actFm.BringToFront()
                    End If
                Next
                ' mns stays 0 only when no lesson name matched.
                If mns = 0 Then
                    MsgBox("[" & x & "]を含む科目が見つかりませんでした", 16, "科目名称の検索")
                End If
            End If
        End If
        searchRunning = False
        Err.Clear()
        On Error Resume Next
        Exit Sub
' Any runtime error ends at the resource message, and searchRunning is cleared so later searches
' are not blocked.
ERR_PROC:
        Err.Clear()
        Resume ERR_EXIT
ERR_EXIT:
        MsgBox("メモリまたはディスク容量が不足してきました", 0, "システムリソース不足")
        searchRunning = False
    End Sub

    Private Sub frmLessonJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' ****************************************************************
        '     処理概要 : フォームロード時のイベントプロシージャ 
        '     機能説明 : フォームロード時各種の初期化
        ' ****************************************************************
        Dim i As Integer


        ' The form stays disabled until its size and page layout are set.
        Me.Enabled = False
        i = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0

        CurPoint = 1

        ' Removing before adding leaves each button with exactly one Click subscription if this
        ' code runs more than once.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        sfrmEnableALLnMe(Me, False)
        Call sJSSETALL(False)


        Call PictureBoxARM(Picture1, gintLesson, False)

        On Error GoTo DimErrHand

        ' ViewXFL2 of 0 means no saved form size, so defaults divided by GSngSysFntHRatio are
        ' used; saved sizes are stored times 15 and divided back here.
        If ViewXFL2 = 0 Then
            Me.Width = CInt(394.6666666666667 / GSngSysFntHRatio)
            Me.Height = CInt(271.2 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(1 / 15 * ViewXFL2)
            Me.Height = CInt(1 / 15 * ViewYFL2)
        End If
        If ViewXpL2 = 0 Then
            ViewXpL2 = 1100
            ViewYpL2 = 380
        End If

        ' Factor 1.05 leaves a 5% gap per tile; with ratio 1, a 395x271 form and the 1100x380
        ' defaults, XX = Int(5865/1155) = 5, yy = Int(3245/399) = 8, Pcount 40.
        XX = CInt(Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpL2 * 1.05)))
        yy = CInt(Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpL2 * 1.05)))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call sfrmEnableALLnMe(Me, True)
        Me.Enabled = True

        'AutoGuide
        If (MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA) > 4 Then MESfrmLessonJA = 2
        ' The guide text appears only while MESfrmLessonJA is 0; setting it to 1 keeps this block
        ' from running again while the flag stays so.
        If MESfrmLessonJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr & _
                "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmLessonJA = 1
        End If
        Exit Sub
' Error 7 retries the failing line, up to six retries, then reports and closes the form; any other
' error is reported and skipped.
DimErrHand:
        Select Case Err.Number
            Case 7
                If i > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", 16, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                i = i + 1
                Err.Clear()
                Resume
        End Select
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next

    End Sub

    Public Sub frmLessonJA_Paint(ByVal eventSender As Object)
        ' ****************************************************************
        '     処理概要 : フォームペイント時のイベントプロシージャ 
        '     機能説明 : フォームペイント時のイベントプロシージャ 
        ' ****************************************************************
        Dim i As Integer

        ' Minimized forms are not laid out.
        If (XX = 0) Or (Me.WindowState = System.Windows.Forms.FormWindowState.Minimized) Then Exit Sub
        Call Me.SuspendLayout()
        ' gintDAME is 2 while this layout runs and goes back to 0 only if it is still 2 at the
        ' end.
        If gintDAME = 0 Then gintDAME = 2


        ' Margins here (100 and 900) differ from Load; if not even one tile fits, the form is
        ' resized to hold exactly one.
        XX = CInt(Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpL2 * 1.05)))
        yy = CInt(Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpL2 * 1.05)))
        If XX = 0 Then
            Me.Width = CInt(1 / 15 * (ViewXpL2 * 1.05))
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = CInt(1 / 15 * (ViewYpL2 * 1.05 + 822 / GSngSysFntHRatio))
            yy = 1
        End If

        Pcount = XX * yy

        ' The font size follows the tile: 1100/155 is about 7.10 and 380/50 is 7.6, so fonSZ is
        ' 7.10 and fonSZW 8.10.
        fonSZ = ViewXpL2 / 155
        If fonSZ > (ViewYpL2 / 50) Then fonSZ = ViewYpL2 / 50
        fonSZW = fonSZ + 1

        pX = ViewXpL2 / 5
        pXX = (ViewXpL2 - 20) / 6
        pY = (ViewYpL2 - fonSZW) / 5
        pYY = (ViewYpL2 - fonSZW - 20) / 6

        ' Snaps CurPoint to the first tile of its page, since page starts are 1, 1+Pcount,
        ' 1+2*Pcount and so on. With Pcount 10, CurPoint 15 becomes Int(1.4)*10+1 = 11. This
        ' matters when a resize changes Pcount.
        If Pcount > 1 Then CurPoint = CInt(Int((CurPoint - 1) / Pcount) * Pcount + 1)
        If CurPoint > gintLesson Then CurPoint = 1


        If gintLesson >= 0 Then
            If Picture1.Length - 1 <> gintLesson Then
                Call PrePictureBox(Me, Picture1, gintLesson)
            End If
        End If
            On Error GoTo ERR_PROCPOINT
            If gintLesson > 0 Then
                For i = 1 To gintLesson

                    ' With ratio 1, XX 5, Pcount 40 and CurPoint 41, lesson 53 gets column 52 Mod
                    ' 5 = 2 and row Int(12/5) = 2, so Left = (2*1155+10)/15, about 155 pixels.
                    If i >= CurPoint And i < CurPoint + Pcount Then
                        Picture1(i).Width = CInt(1 / 15 * ViewXpL2)
                        Picture1(i).Height = CInt(1 / 15 * ViewYpL2)
                        Picture1(i).Left = CInt(1 / 15 * (((i - 1) Mod XX) * ViewXpL2 * 1.05 + 10 / GSngSysFntHRatio))
                        Picture1(i).Top = CInt(1 / 15 * (Int(((i - 1) Mod (Pcount)) / XX) * ViewYpL2 * 1.05 + 480 / GSngSysFntHRatio))
                        Picture1(i).Visible = True
                        Call Picture1_Paint(Picture1(i))

                        ' Removing first keeps exactly one handler per tile across repeated
                        ' paints.
                        RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                        AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                        RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                        AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                    Else
                        ' Off-page tiles are hidden and taken out of the control collection.
                        Picture1(i).Visible = False
                        Me.Controls.Remove(Picture1(i))
                    End If
                Next
            End If
            ' The whole array is added back to the controls, hidden tiles included.
            Me.Controls.AddRange(Picture1)
            Call Me.ResumeLayout(False)
            If gintDAME = 2 Then gintDAME = 0
            Exit Sub
ERR_PROCPOINT:
            ' On error 340 the tile size is set again and the failing line retried; any other
            ' error skips to the next statement.
            If Err.Number() = 340 Then
                Picture1(i).Width = CInt(1 / 15 * ViewXpL2)
                Picture1(i).Height = CInt(1 / 15 * ViewYpL2)
                Err.Clear()
                Resume
            End If
            Err.Clear()
            Resume Next

    End Sub

    Private Sub frmLessonJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        Call frmLessonJA_Paint(Me)

    End Sub

    ''' <summary>
    ''' Closes every open frmLessonJS detail window and saves the tile and form sizes with
    ''' SaveSetting.
    ''' </summary>
    Private Sub frmLessonJA_FormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


        On Error Resume Next
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        On Error Resume Next
        Dim frmX As Object
        For Each frmX In mdi2019.MdiChildren
            If "frmLessonJS" = frmX.Name Then
                frmX.Close()
            End If
        Next
        Err.Clear()

        ' Form sizes are saved times 15, the scale Load divides back out.
        ViewXFL2 = CInt(15 * Me.Width)
        ViewYFL2 = CInt(15 * Me.Height)
        Call SaveSetting("nordaLixT", "SIZE", "ViewXpL2", CStr(ViewXpL2))
        Call SaveSetting("nordaLixT", "SIZE", "ViewYpL2", CStr(ViewYpL2))
        Call SaveSetting("nordaLixT", "SIZE", "ViewXFL2", CStr(ViewXFL2))
        Call SaveSetting("nordaLixT", "SIZE", "ViewYFL2", CStr(ViewYFL2))

        ' XX 0 makes any later Paint call return at once.
        XX = 0

    End Sub

    Private doubleClickRunning As Boolean

    ''' <summary>
    ''' Tag holds the lesson number; a detail window whose lblLesson shows that number is reused,
    ''' otherwise a new one is opened after gintLNO is set.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim j As Integer
        Dim frmX As Object

        If Not IsNumeric(eventSender.Tag) Then
            Exit Sub
        End If
        j = CInt(eventSender.Tag)
        If doubleClickRunning Then Exit Sub

        doubleClickRunning = True
        '同一科目コードをもっているウインドウは有るか
        Err.Clear()
        gintLNO = j
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        For Each frmX In mdi2019.MdiChildren
            If "frmLessonJS" = frmX.Name Then
                If Val(frmX.lblLesson.Text) = j Then
                    frmX.Show()
                    frmX.WindowState = 0
                    frmX.BringToFront()
                    doubleClickRunning = False
                    Exit Sub
                End If
            End If
        Next
        Dim frmx1 As New frmLessonJS
        frmx1.Show()
        frmx1.BringToFront()
        doubleClickRunning = False

    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        ' MouseButtons.Left is &H100000 and Right is &H200000, so the division yields 1 for left
        ' and 2 for right.
        Dim button As Integer = CInt(eventArgs.Button) \ &H100000
        Dim shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim j As Single = eventArgs.X
        Dim o As Single = eventArgs.Y
        Dim i As Integer

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        i = CInt(eventSender.Tag)

        If button = System.Windows.Forms.MouseButtons.Right \ &H100000 Then
            ' The popup gets the lesson and the current page start; of menu items 1 to 10 only 3,
            ' 5, 6 and 9 are shown, at the click point within the tile.
            popupDEF1.popCINDEX = i
            popupDEF1.gcurPoint = CurPoint
            gintLNO = i
            mdi2019.menuClassJM(1).Visible = False
            mdi2019.menuClassJM(2).Visible = False
            mdi2019.menuClassJM(3).Visible = True
            mdi2019.menuClassJM(4).Visible = False
            mdi2019.menuClassJM(5).Visible = True
            mdi2019.menuClassJM(6).Visible = True
            mdi2019.menuClassJM(7).Visible = False
            mdi2019.menuClassJM(8).Visible = False
            mdi2019.menuClassJM(9).Visible = True
            mdi2019.menuClassJM(10).Visible = False
            mdi2019.popupClassJ.Show(CType(eventSender, System.Windows.Forms.Control), CInt(j), CInt(o))
        End If

    End Sub

    ''' <summary>
    ''' Clears the tile image and draws two lines: the lesson name, then the total hours.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As Object)

        Dim i As Integer
        Dim j As Integer, o As Integer, s As Integer, x As Integer
        Dim y As Single, z As Single

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        i = CInt(eventSender.Tag)

        If Not Picture1(i).Visible Or fonSZ = 0 Then Exit Sub
        Call ClsP(Picture1(i))

        Dim fm As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(i).Image)
        fm.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        ' The o passed to fLJcheck is what is printed as the total hours.
        j = fLJcheck(i, s, j, o, x) 'focus colors etc.
        Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
        y = CSng(10)
        z = 0
        ' The name line uses the lesson's own color only when gintLColorFlg > 0; the hours line is
        ' always black.
        If gintLColorFlg > 0 Then Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor) Else Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(CInt(&H0))
        y = 0
        ' With fonSZ 7.10, the name is drawn at x 0, y about 0.95, and the hours line at x 7.10, y
        ' about 11.35.
        z = fonSZ * 1.333F * 0.1
        Call PSTRMaker(y, z, Picture1(i).Font, Picture1(i).ForeColor, fm, Trim(Lesson(i).strName) & " 科目")
        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(CInt(&H0))
        y = fonSZ
        z = fonSZ * 1.333F * 1.2
        Call PSTRMaker(y, z, Picture1(i).Font, Picture1(i).ForeColor, fm, "合計: " & o & " 時間")
        fm.Dispose()


    End Sub

    ''' <summary>
    ''' Lays out the tiles once the form is on screen.
    ''' </summary>
    Private Sub frmLessonJA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' ****************************************************************
        '     処理概要 : フォームShownイベント
        ' ****************************************************************
        Call frmLessonJA_Paint(Me)
    End Sub

End Class
