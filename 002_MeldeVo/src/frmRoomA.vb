' Shows every room as a tile in a paged grid of picture boxes. Each tile is drawn either as a
' day-by-hour grid of cell markers or as a text summary of capacity, attribute and hour count.
' Load sizes the form from saved values and works out how many tiles fit. frmRoomA_Paint
' recomputes columns, rows and font size, places the tiles of the current page and calls
' Picture1_Paint for each one. The buttons page through the rooms or resize the tiles, and the
' check boxes switch the drawing mode or room colours, each ending in a repaint; Shown does the
' first paint and only then sets sFin, which the check-box and resize handlers need before they
' act.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmRoomA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of tile columns that fit the form width; it is zero until Load runs, and
    ''' frmRoomA_Paint does nothing while it is zero.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Tiles per page, XX times yy; paging moves CurPoint by this amount.
    ''' </summary>
    Dim Pcount As Integer
    Dim yy As Integer
    ''' <summary>
    ''' 1-based room number of the first tile on the current page.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Font size for tile text; frmRoomA_Paint derives it from the tile size, and the zoom buttons
    ''' change it to derive new tile sizes.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' Height of the room-name line, the font size times 1.333 (points to pixels at 96 dpi); the
    ''' cell grid starts below it.
    ''' </summary>
    Dim fonSZW As Single
    ''' <summary>
    ''' pX and pY are the drawn cell width and height, and pXX and pYY are the cell pitch, so each
    ''' cell leaves a gap before the next.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' Load sets the check boxes, which raises their change events; this flag stays False until the
    ''' first paint in Shown so those events do not repaint early.
    ''' </summary>
    Dim sFin As Boolean = False      '終了フラグ
    '[柔軟な結合/配置(非表示)]
    Public Picture1() As System.Windows.Forms.PictureBox

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub                   'タイミングしだいで処理しないようにする
        If Check1.CheckState = CheckState.Checked Then
            MojFLGR = 1
        Else
            MojFLGR = 0
        End If
        sfrmPaintALL()
    End Sub


    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_3.Click, _Command3_2.Click, _Command3_1.Click, _Command3_0.Click
        Dim Index As Integer = eventSender.tag
        Dim i As Object
        On Error Resume Next
        Select Case Index
            Case 0 '次 >
                ' A next page exists only while rooms remain beyond it: with 10 rooms and 4 per
                ' page, CurPoint 5 moves to 9, but CurPoint 9 stays because 13 exceeds 10.
                If CurPoint + Pcount > gintRoom Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each i In Picture1
                    Next i
                End If
                CurPoint = CurPoint + Pcount
                Call frmRoomA_Paint(Me)
            Case 1 '  戻る <
                If CurPoint <= 1 Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each i In Picture1
                    Next i
                End If
                CurPoint = CurPoint - Pcount
                ' Going back clamps at room 1, so a page that started part-way through returns to
                ' the first page.
                If (CurPoint < 1) Then CurPoint = 1
                Call frmRoomA_Paint(Me)

            Case 3 '縮小
                If (fonSZ <= 2) Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each i In Picture1
                    Next i
                End If
                fonSZ = fonSZ - 1
                ' Tile size is rebuilt from the font size at 20 units per point: one column per
                ' day, and one row per hour plus one for the name. With 5 days, 6 hours and fonSZ
                ' dropping from 6.5 to 5.5, ViewXpR becomes 550 and ViewYpR 770.
                ViewXpR = CInt(gintDay * 20 * fonSZ)
                ViewYpR = CInt(gintHour * 20 * fonSZ + 20 * fonSZ)
                Call frmRoomA_Paint(Me)

            Case 2 '拡大
                ' Enlarging is refused once the tile width plus 40 per day would reach the MDI
                ' parent width in the same 15-times units; it steps the font size by 2, while
                ' shrinking steps it by 1.
                If (ViewXpR + gintDay * 40 >= 15 * mdi2010.Width) Then Exit Sub
                If gintRoom > 0 And gintRoom > Pcount Then
                    For Each i In Picture1
                    Next i
                End If
                fonSZ = fonSZ + 2
                ViewXpR = CInt(gintDay * 20 * fonSZ)
                ViewYpR = CInt(gintHour * 20 * fonSZ + 20 * fonSZ)
                Call frmRoomA_Paint(Me)

        End Select
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim h As Integer
        If sFin = False Then Exit Sub                   'タイミングしだいで処理しないようにする

        If Check2.CheckState = CheckState.Checked Then
            gintRColorFlg = 1        '   するしない
            If gintRoom > 0 Then
                Dim FFF As Integer = 0
                Dim n As Integer = 1
                Dim b2 As String
                For n = 1 To gintRoom
                    ' Automatic colouring is offered only when no room has a colour yet, so
                    ' colours already set are not overwritten here.
                    If Room(n).lngColor <> 0 Then FFF = 1 : Exit For
                Next 'n
                If FFF = 0 Then
                    If MsgBox("教室のカラーを自動設定しますか", MsgBoxStyle.YesNo, "カラーの使用") = MsgBoxResult.Yes Then
                        For n = 1 To gintRoom
                            ' First pass: a room whose trimmed attribute matches one of the 19
                            ' gstrNEN entries takes the matching colour from glngNENColor.
                            Room(n).lngColor = Nothing
                            If Trim(Room(n).strZoku1) <> "" Then
                                For h = 1 To 19
                                    If Trim(Room(n).strZoku1) = gstrNEN(h) Then Room(n).lngColor = glngNENColor(h) : Exit For
                                Next 'h
                            End If
                        Next 'n
                        ' Second pass: rooms still uncoloured get table colours, moving to the
                        ' next of 32 entries when the name's first character differs from the
                        ' previous uncoloured room's; names A1, A2, B1 get entries 1, 1, 2, and a
                        ' 33rd group wraps back to entry 1.
                        b2 = ""
                        h = 0
                        For n = 1 To gintRoom
                            If Room(n).lngColor = Nothing Then
                                If VB.Left(Room(n).strName, 1) <> b2 Then b2 = VB.Left(Room(n).strName, 1) : h = h + 1
                                If h > 32 Then h = 1
                                Room(n).lngColor = glngColorTBL(h)
                            End If
                        Next 'n
                    End If
                End If
            End If
        Else
            gintRColorFlg = 0
        End If
        ' Every path, including a declined prompt or an unchecked box, ends in this repaint.
        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        Me.Close()
    End Sub


    Private Sub frmRoomA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The form stays disabled while it sizes itself; the error path that closes the form does
        ' not re-enable it.
        Me.Enabled = False

        ' Marks the form as open; FormClosing clears it.
        gRoomAFLG = 1
        Dim wExpMID As Integer = 0

        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1

        ' Setting these raises the CheckStateChanged handlers, which return at once because sFin
        ' is still False.
        Check1.CheckState = MojFLGR
        Check2.CheckState = gintRColorFlg


        On Error GoTo ERR_Renamed
        ' Saved form sizes are kept at 15 times the pixel size. A saved width of zero, or a size
        ' below the 480 by 271.2 minimum scaled by GSngSysFntHRatio, falls back to that minimum.
        If ViewXFR = 0 OrElse ViewXFR < 15 * 480 / GSngSysFntHRatio OrElse ViewYFR < 15 * 271.2 / GSngSysFntHRatio Then    'X
            Me.Width = 480 / GSngSysFntHRatio
            Me.Height = 271.2 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * ViewXFR
            Me.Height = 1 / 15 * ViewYFR
        End If
        ' With no saved tile size, each day gets 130 units across, and each hour plus the name
        ' line gets 130 units down.
        If (ViewXpR = 0) Then
            ViewXpR = gintDay * 130
            ViewYpR = gintHour * 130 + 130
        End If

        ' Columns and rows are how many tiles, each with a 5% gap, fit after the margins. For
        ' example, an 800-pixel form with ratio 1 and ViewXpR 2600 gives Int(11940 / 2730) = 4
        ' columns. At least one of each is kept.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpR * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpR * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy

        Call CntMake.PictureBoxARM(Picture1, gintRoom, False)

        Me.Enabled = True
        Exit Sub
ERR_Renamed:
        Select Case Err.Number
            ' Error 7 is Visual Basic's out-of-memory error. The failing statement is retried
            ' after DoEvents, up to six times; a seventh failure reports the error and closes the
            ' form.
            Case 7
                If wExpMID > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                wExpMID = wExpMID + 1
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
                Resume
            Case Else
        End Select
        ' Any other error is reported, and execution goes on with the next statement.
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub

    Public Sub frmRoomA_Paint(ByVal eventSender As System.Object)
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub
        Check2.CheckState() = gintRColorFlg
        ' gintDAME is set to 2 only if it was 0, and reset only if it is still 2, so a value set
        ' elsewhere survives the paint.
        If gintDAME = 0 Then gintDAME = 2
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpR * 1.05))

        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpR * 1.05))
        ' When not even one column or row fits, the form is enlarged to hold a single tile.
        If XX = 0 Then
            Me.Width = 1 / 15 * (ViewXpR * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 1 / 15 * (ViewYpR * 1.05 + 1120)
            yy = 1
        End If
        Pcount = XX * yy
        ' Takes the largest font size that gives every day and every hour 20 units per point, so
        ' the smaller of the two ratios wins.
        fonSZ = ViewXpR / 20 / gintDay
        If fonSZ > ViewYpR / 20 / gintHour Then fonSZ = ViewYpR / 20 / gintHour

        fonSZW = fonSZ * 1.333F

        ' Each column gets an equal share of the tile width less 80 units, and cells use 80% of
        ' it. Rows share the height left under the name line, with an 86% pitch and a 78% cell
        ' height.
        pX = 1 / 15 * (ViewXpR - 80) / gintDay * 0.8
        pXX = 1 / 15 * (ViewXpR - 80) / gintDay
        pY = 1 / 15 * (ViewYpR - fonSZW - 80) / gintHour * 0.78F
        pYY = 1 / 15 * (ViewYpR - fonSZW - 80) / gintHour * 0.86F

        ' CurPoint is snapped to a page start after a resize changes Pcount. For example, with
        ' CurPoint 7 and Pcount 4, Int(6/4)*4+1 = 5.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        If CurPoint > gintRoom Then CurPoint = 1
        Dim I As Integer

        Me.SuspendLayout()

        If gintRoom >= 0 Then
            ' Picture1 is indexed from 1 to gintRoom with slot 0 unused, so its length must be
            ' gintRoom + 1; otherwise the boxes are rebuilt for the current count.
            If (Picture1.Length - 1 <> gintRoom) Then

                CntMake.PrePictureBox(Me, Picture1, gintRoom)
            End If
        End If
        System.Windows.Forms.Application.DoEvents()

        If gintRoom > 0 Then
            For I = 1 To gintRoom
                If (I >= CurPoint And I < CurPoint + Pcount) Then
                    Picture1(I).Width = 1 / 15 * ViewXpR
                    Picture1(I).Height = 1 / 15 * ViewYpR
                    ' Tiles fill row by row with a 5% gap: with XX 4, the 7th tile of a page gets
                    ' column 6 Mod 4 = 2 and row Int(6 / 4) = 1, both counted from 0. Using Mod
                    ' Pcount puts the page's first room in row 0, because CurPoint sits on a page
                    ' start.
                    Picture1(I).Left = 1 / 15 * (((I - 1) Mod XX) * ViewXpR * 1.05 + 10)
                    Picture1(I).Top = 1 / 15 * ((Int(((I - 1) Mod Pcount) / XX)) * ViewYpR * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(I).Visible = True
                    Call Picture1_Paint(Picture1(I))
                    ' Removing the handler before adding it keeps exactly one double-click handler
                    ' per box across repeated paints.
                    RemoveHandler Picture1(I).DoubleClick, AddressOf Me.Picture1_DoubleClick
                    AddHandler Picture1(I).DoubleClick, AddressOf Me.Picture1_DoubleClick
                Else
                    ' Tiles off the current page are hidden and taken out of Controls; the
                    ' AddRange below adds the whole array back, and those tiles stay invisible.
                    Picture1(I).Visible = False
                    Me.Controls.Remove(Picture1(I))
                End If
            Next I
        End If

        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(False)
        If gintDAME = 2 Then gintDAME = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmRoomA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub                   'タイミングしだいで処理しないようにする
        Call frmRoomA_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmRoomA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        ' Restoring the normal window state first makes the saved width and height the normal
        ' size, not a minimised or maximised one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        On Error Resume Next
        Dim ffff
        ' Every open frmRoomS child of the MDI parent closes with this form.
        For Each ffff In mdi2010.MdiChildren
            If "frmRoomS" = ffff.Name Then ffff.Close() : System.Windows.Forms.Application.DoEvents()
        Next
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        ' Sizes are stored at 15 times the pixel size, the scale Load divides back out, and
        ' SaveSetting writes them to the registry under gconstRegName.
        ViewXFR = 15 * Me.Width
        ViewYFR = 15 * Me.Height
        SaveSetting(gconstRegName, "SIZE", "ViewXpR", ViewXpR)
        SaveSetting(gconstRegName, "SIZE", "ViewYpR", ViewYpR)
        SaveSetting(gconstRegName, "SIZE", "ViewXFR", ViewXFR)
        SaveSetting(gconstRegName, "SIZE", "ViewYFR", ViewYFR)
        gRoomAFLG = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Only boxes whose Tag is a number, the room index, respond.
        If IsNumeric(eventSender.Tag) = False Then Exit Sub

        Dim Index As Integer = eventSender.Tag
        ' The static flag stops a second double-click, such as one delivered during DoEvents, from
        ' opening another window while one is still being opened.
        Static isRunning As Boolean

        If isRunning = True Then Exit Sub
        isRunning = True

        Err.Clear()
        gintRNO = Index
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Dim ffff As Object
        For Each ffff In mdi2010.MdiChildren
            ' An existing frmRoomS showing this room number is restored and brought to the front
            ' instead of opening a duplicate; the flag is reset before leaving.
            If "frmRoomS" = ffff.Name Then
                If Val(ffff.lblRoom.Text) = Index Then ffff.Show() : ffff.WindowState = System.Windows.Forms.FormWindowState.Normal _
   : ffff.BringToFront() : isRunning = False : Exit Sub
            End If
        Next
        Dim newfrm As New frmRoomS
        newfrm.Show()


        newfrm.BringToFront()

        isRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

#Disable Warning BC42105 ' 関数は全てのコード パスで値を返すとは限らない
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
#Enable Warning BC42105 ' 関数は全てのコード パスで値を返すとは限らない

        ' The Tag holds the room index. A box beyond gintRoom, a hidden box or a zero font size
        ' draws nothing.
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim i, n, m, N1 As Integer
        Dim w As Integer
        Dim WW, hh, W1, hh1 As Integer
        Dim H As Single = 2
        Dim tX, tY As Single
        If (Index) > gintRoom Then Exit Sub

        On Error Resume Next
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub

        ClsP(Picture1(Index))
        ' Drawing goes into the box's Image through a Graphics object that is disposed at the end.
        Dim g1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
        g1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        ' With colours on, the room's colour is used for text; otherwise OLE colour 0 gives black.
        If gintRColorFlg > 0 Then Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Index).lngColor) Else Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        tX = 0
        tY = 0
        ' Names of four or more characters shrink the font so four characters fit the box width at
        ' 1.333 pixels per point; the size is restored after the name is drawn.
        If Trim(Room(Index).strName).Length >= 4 Then
            If fonSZ * 4 * 1.333 > Picture1(Index).ClientRectangle.Width Then
                Picture1(Index).Font = CFontSize(Picture1(Index).Font, Picture1(Index).ClientRectangle.Width / 4.0F / 1.333F)
            End If
        End If
        PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, Trim(Room(Index).strName))
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

        If MojFLGR = 0 Then
            For n = 1 To gintDay
                For m = 1 To gintHour
                    ' Each cell starts with the room's value for that day and hour. The InRoom2
                    ' code replaces it for codes 10 to 43, 90 and 99, while codes 0 to 3 and any
                    ' other code keep it.
                    w = Room(Index).iOPT.iNM(n, m)           '   クラス表・教師表のデータ
                    Select Case InRoom2(Index).DDHH(n, m).intHOPT(1)
                        Case 0, 1, 2, 3
                        Case 10
                            w = 2
                        Case 11, 12, 13
                            w = 58
                        Case 20
                            w = 6
                        Case 21, 22, 23
                            w = 62
                        Case 30
                            w = 3
                        Case 31, 32, 33
                            w = 59
                        Case 40
                            w = 4
                        Case 41, 42, 43
                            w = 60
                        Case 90
                            w = 41
                        Case 99
                            w = 49
                    End Select
                    ' Cell n, m starts at column pitch pXX times (n - 1) and row pitch pYY times
                    ' (m - 1), pushed down by the name line fonSZW, and is pX by pY in size.
                    PRcaMaker(ClsO(w), g1, pXX * (n - 1), pYY * (m - 1) + fonSZW, pX, pY)
                Next m
            Next n
        Else

            ' Text mode stacks a label, the capacity, the second attribute and the hour count at
            ' fixed multiples of the font size, so the layout scales with zoom.
            tX = 0
            tY = fonSZ * 2.3F
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, "同時収容数：")
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

            tX = fonSZ * 0.5F
            tY = fonSZ * 4
            PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, Room(Index).intLEN)

            tX = 1
            tY = fonSZ * 6.3F
            PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, Trim(Room(Index).strZoku2))

            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            tX = 1
            tY = fonSZ * 8.1F
            PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, "授業時数：")
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)

            tX = fonSZ * 2.7F
            tY = fonSZ * 7.6F
            ' fRJcheck returns the hour count in W1, and its sign picks the colour. FromOle reads
            ' BGR values, so a positive result gives red (255) and a negative one blue (16711680);
            ' zero keeps the current colour.
            Dim c As Integer = fRJcheck(Index, WW, hh1, W1)
            If c > 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            ElseIf c < 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(16711680)
            End If
            PSTRMaker(tX, tY, Picture1(Index).Font, Picture1(Index).ForeColor, g1, Str(W1) & " H")
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)

        End If
        g1.Dispose()
    End Sub

    Private Sub frmRoomA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The first layout runs only once the form is shown, and sFin is set after it, so resize
        ' and check-box events raised earlier do not paint.
        Call frmRoomA_Paint(Me)
        sFin = True
    End Sub
End Class
