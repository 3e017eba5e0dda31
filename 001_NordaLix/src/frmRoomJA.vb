' Shows a paged grid of picture boxes, one per room numbered 1 to gintRoom, each drawing the room
' name and a total of hours, with a warning background when fRJcheck reports an excess. Load and
' Paint both work out the column count XX and row count yy from the form size and the tile size
' ViewXpR2/ViewYpR2; Pcount (XX*yy) is the page size and CurPoint is the first room on the page.
' Paint places the tiles of the current page and hides all others. The Command3 buttons page or
' rescale the tiles, double-click opens or focuses a frmRoomJS window, and right-click shows the
' shared popup menu. Closing saves the sizes and sets XX to 0.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmRoomJA
    Inherits System.Windows.Forms.Form
    ' The VB6 colour constant for black, as an OLE colour.
    Private Const vbBlack As Integer = 0

    ''' <summary>
    ''' Column count; 0 also means "do not paint", since Paint exits on it and FormClosing sets it.
    ''' </summary>
    Dim XX As Integer
    Dim Pcount As Integer
    Dim yy As Integer
    ''' <summary>
    ''' 1-based number of the first room on the current page; Paint snaps it to a multiple of Pcount
    ''' plus 1.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Derived from the tile size on every Paint, so zoom really changes ViewXpR2/ViewYpR2, and
    ''' fonSZ follows from them.
    ''' </summary>
    Dim fonSZ As Single
    Dim fonSZW As Single
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    Dim sFin As Boolean = False
    ''' <summary>
    ''' Indexed by room number, so Length-1 must equal gintRoom; Paint rebuilds it when they differ.
    ''' </summary>
    Public Picture1() As PictureBox

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tag 0 is next page, 1 previous page, 2 larger tiles, 3 smaller tiles.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                ' Example: gintRoom 10, Pcount 4, CurPoint 9 gives 13 > 10, so the last page
                ' stays.
                If CurPoint + Pcount <= gintRoom Then
                    CurPoint = CurPoint + Pcount
                    frmRoomJA_Paint(Me)
                End If

            Case 1
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    ' Clamped so a partial first page still starts at room 1.
                    If CurPoint < 1 Then CurPoint = 1
                    frmRoomJA_Paint(Me)
                End If

            Case 3
                If fonSZ > 2 Then
                    ' Tiles scale by (fonSZ-1)/fonSZ; with 1100x380 tiles fonSZ is about 7.1, so
                    ' width becomes about 945.
                    ViewXpR2 = ViewXpR2 * (fonSZ - 1) / fonSZ
                    ViewYpR2 = ViewYpR2 * (fonSZ - 1) / fonSZ
                    fonSZ = fonSZ - 1
                    frmRoomJA_Paint(Me)
                End If

            Case 2
                ' Enlarging stops once a tile would be nearly as wide as the main window in the
                ' same units.
                If ViewXpR2 + 100 < 15 * mdi2019.Width Then
                    ViewXpR2 = ViewXpR2 * (fonSZ + 1) / fonSZ
                    ViewYpR2 = ViewYpR2 * (fonSZ + 1) / fonSZ
                    fonSZ = fonSZ + 1
                    frmRoomJA_Paint(Me)
                End If
        End Select
    End Sub

    Private Sub frmRoomJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Enabled = False
        Dim RETRY As Integer = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        ' Removing first keeps repeated loads from attaching the handler twice, which would run
        ' each click twice.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        sfrmEnableALLnMe(Me, False)
        sJSSETALL(False)

        On Error GoTo FormLoadERR
        ' A zero stored size means nothing was saved, so a default size scaled by GSngSysFntHRatio
        ' is used.
        If ViewXFR2 = 0 Then
            Me.Width = CInt(394.6666666666667 / GSngSysFntHRatio)
            Me.Height = CInt(271.2 / GSngSysFntHRatio)
        Else
            Me.Width = CInt((1 / 15) * ViewXFR2)
            Me.Height = CInt((1 / 15) * ViewYFR2)
        End If
        If ViewXpR2 = 0 Then
            ViewXpR2 = 1100 : ViewYpR2 = 380
        End If
        ' Example with ratio 1, Width 800, default tile: (12000-100)/1155 gives 10 columns; Height
        ' 500 gives (7500-900)/399, 16 rows.
        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpR2 * 1.05))
        yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpR2 * 1.05))
        ' At least one row and column, so Pcount is never 0 for the Mod and division in Paint.
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1

        Pcount = XX * yy

        PictureBoxARM(Picture1, gintRoom, False)
        sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        frmRoomJA_Paint(Me)

        ' The guide text is shown only while MESfrmRoomJA is 0, and setting it to 1 stops it from
        ' showing again.
        If MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA > 4 Then MESfrmRoomJA = 2
        If MESfrmRoomJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr & "背景の色が水色は「不足」、ピンク色は「過剰」を示します。" & vbCr & vbCr & "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います"
            gintGuideFLG = 1 'ガイドメッセージ有り
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmRoomJA = 1
        End If
        Exit Sub
' Error 7 is retried six times before the form closes; any other error is reported and skipped.
FormLoadERR:
        Select Case Err.Number
            Case 7  'メモリェラ\
                If RETRY > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Close()
                    Exit Sub
                End If
                RETRY = RETRY + 1
                Err.Clear()
                Resume
        End Select
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub


    Public Sub frmRoomJA_Paint(ByVal eventSender As System.Object)

        ' Skips painting after closing, before load finishes, and while minimized.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Me.SuspendLayout()
        ' gintDAME is reset at the end only if this call set it, so a value set elsewhere is kept.
        If gintDAME = 0 Then gintDAME = 2

        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpR2 * 1.05))
        yy = Int((15 * Me.Height - 900 / GSngSysFntHRatio) / (ViewYpR2 * 1.05))
        ' If the form cannot hold one tile across, it is widened to one tile.
        If XX = 0 Then
            Me.Width = CInt((1 / 15) * (ViewXpR2 * 1.05))
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = CInt((1 / 15) * (ViewYpR2 * 1.05 + 822))
            yy = 1
        End If

        Pcount = XX * yy
        ' Font is the smaller of ViewXpR2/155 and ViewYpR2/50; for 1100x380 that is 7.1 against
        ' 7.6, so 7.1.
        fonSZ = ViewXpR2 / 155 'begin Font size
        If fonSZ > ViewYpR2 / 50 Then fonSZ = ViewYpR2 / 50
        fonSZW = fonSZ + 1.0!

        pX = ViewXpR2 / 5 'ペンサイズの設定
        pXX = (ViewXpR2 - 20) / 6 'ペンサイズの設定
        pY = (ViewYpR2 - fonSZW) / 5 'ペンサイズの設定
        pYY = (ViewYpR2 - fonSZW - 20) / 6

        ' Example: Pcount 4, CurPoint 7 gives Int(6/4)*4+1 = 5, keeping pages aligned after a
        ' resize changes Pcount.
        If Pcount > 1 Then CurPoint = CInt(Int((CurPoint - 1) / Pcount) * Pcount + 1)
        If CurPoint > gintRoom Then CurPoint = 1

        Dim Ct As Integer
        If gintRoom >= 0 Then
            If Picture1.Length - 1 <> gintRoom Then PrePictureBox(Me, Picture1, gintRoom)
        End If

        On Error GoTo PictureBox1_ERR
        If gintRoom > 0 Then
            For Ct = 1 To gintRoom
                ' Only rooms CurPoint to CurPoint+Pcount-1 show. The column is (Ct-1) Mod XX and
                ' the row is ((Ct-1) Mod Pcount)/XX. With XX 3 and Pcount 6, room 8 gets column 1
                ' and row 0.
                If Ct >= CurPoint And Ct < CurPoint + Pcount Then
                    Picture1(Ct).Font = CFontSize(Picture1(Ct).Font, fonSZ)
                    Picture1(Ct).Width = CInt((1 / 15) * ViewXpR2)
                    Picture1(Ct).Height = CInt((1 / 15) * ViewYpR2)
                    Picture1(Ct).Left = CInt((1 / 15) * ((((Ct - 1) Mod XX) * ViewXpR2 * 1.05) + 10))
                    Picture1(Ct).Top = CInt((1 / 15) * (((Int(((Ct - 1) Mod Pcount) / XX)) * ViewYpR2 * 1.05) + 480 / GSngSysFntHRatio))
                    Picture1(Ct).Visible = True
                    Picture1_Paint(Picture1(Ct))
                    ' Handlers are re-wired on every paint, so each is removed first to avoid
                    ' duplicates.
                    RemoveHandler Picture1(Ct).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(Ct).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(Ct).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(Ct).MouseUp, AddressOf Picture1_MouseUp

                Else
                    Picture1(Ct).Visible = False
                End If
            Next
        End If


        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(False)

        If gintDAME = 2 Then gintDAME = 0
        Exit Sub

PictureBox1_ERR:
        ' On error 340 the size is set again and the failing statement retried; other errors skip
        ' the statement.
        If Err.Number = 340 Then
            Picture1(Ct).Width = CInt((1 / 15) * ViewXpR2)
            Picture1(Ct).Height = CInt((1 / 15) * ViewYpR2)
            Err.Clear()
            Resume
        End If
        Err.Clear()
        Resume Next
    End Sub

    Private Sub frmRoomJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        frmRoomJA_Paint(Me)
    End Sub

    Private Sub frmRoomJA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        Dim obj As Object

        ' Restored to normal first, so the saved Width and Height are the normal window size.
        Me.WindowState = FormWindowState.Normal
        On Error Resume Next
        ' Every open frmRoomJS detail window is closed along with this form.
        For Each obj In mdi2019.MdiChildren
            If "frmRoomJS" = obj.Name Then obj.Close()
        Next
        Err.Clear()
        ViewXFR2 = 15 * Me.Width
        ViewYFR2 = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewXpR2", ViewXpR2)
        SaveSetting("nordaLixT", "SIZE", "ViewYpR2", ViewYpR2)
        SaveSetting("nordaLixT", "SIZE", "ViewXFR2", ViewXFR2)
        SaveSetting("nordaLixT", "SIZE", "ViewYFR2", ViewYFR2)
        ' Stops any later Resize from painting this closing form.
        XX = 0

    End Sub


    ''' <summary>
    ''' Guards against a second double-click starting while one is still being handled.
    ''' </summary>
    Private doubleClickRunning As Boolean
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not IsNumeric(eventSender.Tag) Then Exit Sub

        Dim Index As Integer = eventSender.Tag
        If doubleClickRunning Then Exit Sub
        doubleClickRunning = True

        Err.Clear()
        ' The room number is stored before any detail window is found or created.
        gintRNO = Index

        Me.WindowState = FormWindowState.Normal

        Dim obj As Object
        For Each obj In mdi2019.MdiChildren
            If "frmRoomJS" = obj.Name Then
                ' An existing window for the same room is restored and brought forward instead of
                ' opening a second one.
                If Val(obj.lblRoom.Text) = Index Then
                    obj.Show()
                    obj.WindowState = 0
                    obj.BringToFront()
                    doubleClickRunning = False
                    Exit Sub
                End If
            End If
        Next

        Dim P As New frmRoomJS
        P.Show()
        P.BringToFront()
        doubleClickRunning = False
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000, so dividing by &H100000 gives 2; Left gives 1.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If Not IsNumeric(eventSender.Tag) Then Exit Sub

        Dim Ind As Integer = eventSender.Tag
        If Button = 2 Then
            ' Records the room and page start for the popup menu. It shows only items 2, 5, 6 and
            ' 8 of the ten.
            popupDEF1.popCINDEX = Ind : popupDEF1.gcurPoint = CurPoint
            gintRNO = Ind
            mdi2019.menuClassJM(1).Visible = False
            mdi2019.menuClassJM(2).Visible = True
            mdi2019.menuClassJM(3).Visible = False
            mdi2019.menuClassJM(4).Visible = False
            mdi2019.menuClassJM(5).Visible = True
            mdi2019.menuClassJM(6).Visible = True
            mdi2019.menuClassJM(7).Visible = False
            mdi2019.menuClassJM(8).Visible = True
            mdi2019.menuClassJM(9).Visible = False
            mdi2019.menuClassJM(10).Visible = False

            mdi2019.popupClassJ.Show(eventSender, CInt(X), CInt(Y))
        End If
    End Sub


    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim I As Integer
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        I = eventSender.Tag
        ' Skips hidden tiles, and tiles before Paint has set a font size.
        If Picture1(I).Visible = False Or fonSZ = 0 Then Exit Sub

        ClsP(Picture1(I))

        Dim MScale As Single
        Dim Max1Time_4Bukatu As Integer
        Dim M1timeahead As Integer
        Dim MaxRoomNum As Integer

        Dim TimeToomanyFLG As Integer
        Dim TTOUT As Integer

        Dim Ys As Single

        Dim PicGraphics As Graphics = Graphics.FromImage(Picture1(I).Image)
        PicGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        ' fRJcheck returns the excess flag and fills the ByRef totals; Max1Time_4Bukatu is the
        ' total drawn below.
        TimeToomanyFLG = fRJcheck(I, TTOUT, M1timeahead, Max1Time_4Bukatu, MaxRoomNum)
        If TimeToomanyFLG > 0 Then
            Picture1(I).BackColor = ColorTranslator.FromOle(&HCCCCFF)
            ToolTip1.SetToolTip(Picture1(I), "授業時数が多すぎます。授業時数を減らすか同時収容数を増加してください。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        Else
            ToolTip1.SetToolTip(Picture1(I), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
            Picture1(I).BackColor = ColorTranslator.FromOle(&HE0E0E0)
        End If

        MScale = 1.0!
        Ys = 0.0!
        ' Only the name line uses the room colour, and only when gintRColorFlg is set; the total
        ' line is always black.
        If gintRColorFlg > 0 Then Picture1(I).ForeColor = ColorTranslator.FromOle(Room(I).lngColor) Else Picture1(I).ForeColor = ColorTranslator.FromOle(vbBlack)
        MScale = 1.0!
        ' Name at fonSZ*0.133 and total at fonSZ*1.6; for fonSZ 7.1 that is about 0.95 and 11.4.
        Ys = fonSZ * 1.333! * 0.1
        PSTRMaker(MScale, Ys, Picture1(I).Font, Picture1(I).ForeColor, PicGraphics, Trim(Room(I).strName) & " 教室")
        Picture1(I).ForeColor = ColorTranslator.FromOle(vbBlack)
        MScale = fonSZ
        Ys = (fonSZ * 1.333!) * 1.2
        PSTRMaker(MScale, Ys, Picture1(I).Font, Picture1(I).ForeColor, PicGraphics, "合計: " & Max1Time_4Bukatu & " 時間")
        ' The Graphics was made from the tile's image in this call, so it is released here.
        PicGraphics.Dispose()

    End Sub

End Class
