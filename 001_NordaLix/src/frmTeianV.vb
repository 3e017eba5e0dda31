' Shows one page of proposal tiles. Each entry of tenatblV up to tenatblVCnt becomes a day-by-hour
' grid for the class, room, teacher or lesson it names, with red markers from every TenaLV entry
' that involves that subject. Load reads the saved sizes, works out how many tiles fit across (XX)
' and down (yy), sets sFin and calls frmTeianV_Paint; later Resize events and the Comm3Click
' actions call it again. frmTeianV_Paint fixes the page size Pcount and the scale fields fonSZ,
' pX, pY, pXX, pYY, cSize and hSize, rebuilds the tiles, and then calls Picture1_Paint to
' Picture4_Paint, which read those fields. Sizes are kept in units of 15 per pixel and saved with
' SaveSetting on every full pass and on closing.
Option Strict Off
Option Explicit On
Friend Class frmTeianV
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Tile columns per page. It is zero until Load sets it and again after FormClosing, and while
    ''' it is zero frmTeianV_Paint returns at once.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Tiles per page, set to XX * yy at each full pass; paging in Comm3Click moves CurPoint by
    ''' this amount.
    ''' </summary>
    Dim Pcount As Integer
    ''' <summary>
    ''' Tile rows per page; frmTeianV_Paint may change it to fit tenatblVCnt.
    ''' </summary>
    Dim yy As Integer
    ''' <summary>
    ''' One-based index into tenatblV of the first tile on the page.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Scale factor for the tile grids and the font size of tile names. Each tile painter exits
    ''' while it is zero.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' Height in pixels reserved above each grid for the name line, one third larger than fonSZ.
    ''' </summary>
    Dim fonSZW As Single
    ''' <summary>
    ''' pX and pY are the drawn width and height of one grid cell; pXX and pYY are the step from one
    ''' cell to the next, so the gap between cells is pXX - pX across and pYY - pY down.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' Stays False until Load has finished its sizing, so the Resize events raised by setting Width
    ''' and Height inside Load don't start a paint pass.
    ''' </summary>
    Dim sFin As Boolean = False
    ''' <summary>
    ''' Tile boxes indexed by class number; Picture2 is by room, Picture3 by teacher and Picture4 by
    ''' lesson. Index 0 is never filled because only proposals with a subject number above zero get
    ''' a tile.
    ''' </summary>
    Public Picture1() As PictureBox      '表示設定
    Public Picture2() As PictureBox      '表示設定
    Public Picture3() As PictureBox      '表示設定
    Public Picture4() As PictureBox      '表示設定
    ''' <summary>
    ''' Pen for the line joining the two markers of a move; recreated at each form pass with PenWid
    ''' as its width.
    ''' </summary>
    Dim RedPen As Pen
    Dim PenWid As Single = 1.0
    ''' <summary>
    ''' Shared by all four tile painters: cSize is the diameter of the large marker, hSize that of
    ''' the small one, and sX, SY, dX and dY hold the current cell or marker position.
    ''' </summary>
    Dim cSize As Single, hSize As Single, dX As Single, sX As Single, SY As Single, dY As Single

    ''' <summary>
    ''' Close raises FormClosing, which saves the sizes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Close()
    End Sub
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_2.Click, _Command3_3.Click
        ' The button's Tag carries the action code, so the same codes work when Comm3Click is
        ' called directly.
        Dim Index As Integer = eventSender.Tag
        Comm3Click(Index)
    End Sub
    ''' <summary>
    ''' Carries out one toolbar action by code and repaints after any change. Codes 0 and 1 page
    ''' forward and back, 2 and 3 zoom the tiles, and 4 to 7 resize the form; a request past its
    ''' limit does nothing.
    ''' </summary>
    Public Sub Comm3Click(ByVal Index As Integer)
        Select Case Index
            Case 0 '移動
                ' Moves forward only while the new first index stays within gintTeach. With Pcount
                ' 6 and gintTeach 10, CurPoint 1 goes to 7 and then stays there.
                If CurPoint + Pcount <= gintTeach Then
                    CurPoint = CurPoint + Pcount
                    frmTeianV_Paint(Me)
                End If
            Case 1 '移動
                If CurPoint > 1 Then
                    ' Going back from a CurPoint below Pcount + 1 clamps to 1; with Pcount 6,
                    ' CurPoint 4 becomes 1.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmTeianV_Paint(Me)
                End If
            Case 3 '縮小
                ' fonSZ is not reduced below 5. Each day column gets 20 * fonSZ units, and each
                ' hour row the same plus one extra row for the name. With gintDay 6 and fonSZ 9,
                ' ViewXpT3V becomes 1080 units, which is 72 pixels.
                If fonSZ > 5 Then
                    fonSZ = fonSZ - 1
                    ViewXpT3V = gintDay * 20 * fonSZ
                    ViewYpT3V = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeianV_Paint(Me)
                End If
            Case 2 '拡大
                ' Zooming in is allowed only while the tile plus one more 20-unit day column fits
                ' in the main window's width in the same units.
                If ViewXpT3V + gintDay * 20 < 15 * mdi2019.Width Then
                    fonSZ = fonSZ + 1
                    ViewXpT3V = gintDay * 20 * fonSZ
                    ViewYpT3V = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmTeianV_Paint(Me)
                End If
            Case 4 '横縮小
                ' Each step changes the form width by 800 units, about 53 pixels. Shrinking is
                ' allowed only while the form is wider than one tile with its 5% gap plus 800
                ' units.
                If 15 * Me.Width > ViewXpT3V * 1.05 + 800 Then
                    Me.Width = 1 / 15 * (15 * Me.Width - 800)
                    frmTeianV_Paint(Me)
                End If
            Case 5 '横拡大
                If 15 * Me.Width < 15 * mdi2019.Width - 800 Then
                    Me.Width = 1 / 15 * (15 * Me.Width + 800)
                    frmTeianV_Paint(Me)
                End If
            Case 6 '縦縮小
                ' Height steps are 600 units divided by GSngSysFntHRatio. Shrinking is allowed
                ' only while the form is taller than one tile row with its gap plus one step.
                If 15 * Me.Height > ViewYpT3V * 1.05 + 600 / GSngSysFntHRatio Then
                    Me.Height = 1 / 15 * (15 * Me.Height - 600 / GSngSysFntHRatio)
                    frmTeianV_Paint(Me)
                End If
            Case 7 '縦拡大
                If 15 * Me.Height < 15 * mdi2019.Height - 600 / GSngSysFntHRatio Then
                    Me.Height = 1 / 15 * (15 * Me.Height + 600 / GSngSysFntHRatio)
                    frmTeianV_Paint(Me)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Sets up the page grid from the saved sizes and performs the first paint pass. sFin is set
    ''' just before that pass, so earlier Resize events are ignored.
    ''' </summary>
    Private Sub frmTeianV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim g As Graphics
        Dim i As Integer
        ' The arrays are sized by the counts of classes, rooms, teachers and lessons, so a
        ' subject's number can be used directly as the index.
        ReDim Picture1(gintClass)      '表示設定
        ReDim Picture2(gintRoom)      '表示設定
        ReDim Picture3(gintTeach)      '表示設定
        ReDim Picture4(gintLesson)      '表示設定
        ' Errors in the rest of Load, including the conversion of saved settings, are skipped and
        ' execution continues with the next statement.
        On Error Resume Next
        ClsP(PictureBox1)
        g = Graphics.FromImage(PictureBox1.Image)
        ' The help text is drawn once, at load, into PictureBox1's image.
        g.DrawString("表示サイズは先生のタイル表示に連動します" + vbCrLf + "小丸が異動元、大丸が移動先を示します", PictureBox1.Font, System.Drawing.Brushes.Black, 0.0, 0.0)

        i = 0
        modeFLG = 0
        CurPoint = 1

        ' Each setting falls back to the given default when nothing is stored; the frame sizes
        ' default to ViewXFT, ViewYpT, ViewYFT, ViewYpTV and ViewYFTV.
        ViewXFT3V = GetSetting("nordaLixT", "SIZE", "ViewXFT3V", 0)
        ViewXFT3 = GetSetting("nordaLixT", "SIZE", "ViewXFT3", ViewXFT)
        ViewXpT3V = GetSetting("nordaLixT", "SIZE", "ViewXpTV", gintDay * 200)

        ViewYpT3 = GetSetting("nordaLixT", "SIZE", "ViewYpT3", ViewYpT)
        ViewYFT3 = GetSetting("nordaLixT", "SIZE", "ViewYFT3", ViewYFT)
        ViewYpT3V = GetSetting("nordaLixT", "SIZE", "ViewYpT3V", ViewYpTV)
        ViewYFT3V = GetSetting("nordaLixT", "SIZE", "ViewYFT3V", ViewYFTV)
        ' A stored frame size of zero counts as no saved size, so defaults of 6400 and 5200 units,
        ' divided by GSngSysFntHRatio, are used instead.
        If ViewXFT3 = 0 Then
            Me.Width = 6400 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * ViewXFT3
        End If
        If ViewYFT3 = 0 Then
            Me.Height = 5200 / 15 / GSngSysFntHRatio
        Else
            Me.Height = 1 / 15 * ViewYFT3
        End If
        Me.Top = 0
        Me.Left = 0

        ' If either tile dimension is zero, a default of 200 units per day and per hour is used,
        ' plus one extra 200 for the name row. This gives fonSZ 10 in frmTeianV_Paint.
        If ViewXpT3V = 0 Or ViewYpT3V = 0 Then
            ViewXpT3V = gintDay * 200
            ViewYpT3V = gintHour * 200 + 200
        End If
        ' Tiles across equals the usable width divided by the tile width plus a 5% gap, rounded
        ' down. A form 600 pixels wide is 9000 units; with GSngSysFntHRatio 1, 9000 - 60 = 8940,
        ' and a 1200-unit tile has a pitch of 1260, so XX = 7.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        ' At least one column and one row are kept, and the form grows to hold a single tile when
        ' none fits.
        If XX = 0 Then Me.Width = 1 / 15 * (ViewXpT3V * 1.05) : XX = 1
        If yy = 0 Then Me.Height = 1 / 15 * (ViewYpT3V * 1.05 + 822 / GSngSysFntHRatio) : yy = 1
        Pcount = XX * yy
        sFin = True
        frmTeianV_Paint(Me)
    End Sub

    ''' <summary>
    ''' Lays out the current page. It recomputes the grid, may resize the form to fit the number of
    ''' proposals, derives the cell and marker sizes, rebuilds tiles for proposals CurPoint to
    ''' CurPoint + Pcount - 1, and saves the sizes.
    ''' </summary>
    Sub frmTeianV_Paint(ByVal eventSender As System.Object)
        Dim m As Integer
        Dim p As Integer
        ' The old pen is disposed before a new one is made, so the form holds one pen at a time.
        If RedPen IsNot Nothing Then RedPen.Dispose()
        RedPen = New Pen(Color.Red, PenWid)
        ' isRunning blocks re-entry. Setting Width or Height below raises Resize, which calls this
        ' procedure again. While isRunning is True the nested call returns at once, and isRunning is cleared
        ' only at the end of a full pass.
        Static isRunning As Boolean

        ' Layout stays suspended for the whole pass, and every exit path resumes it.
        Me.SuspendLayout()

        ' Returns without drawing before Load has set XX, after closing has reset it, while the
        ' form is minimized, and during a nested call.
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Or isRunning = True Then
            Me.ResumeLayout(False)
            Exit Sub
        End If
        isRunning = True
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        'リサイズして２度呼ばれて　Err発生し、Formを閉じる時隠れるのを防ぐ
        If Err.Number > 0 Then
            ' Err is cleared only at the end of a full pass, so a nonzero number here was left by
            ' an earlier error. isRunning is reset before Close so the flag is not left set.
            isRunning = False
            Me.Close()
            Me.ResumeLayout(False)
            Exit Sub
        End If
        ' These recomputed values, with a 920-unit margin for the rows, are the ones the rest of
        ' the pass uses.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpT3V * 1.05))
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpT3V * 1.05))
        If XX = 0 Then Me.Width = 1 / 15 * (ViewXpT3V * 1.05) : XX = 1
        If yy = 0 Then Me.Height = 1 / 15 * (ViewYpT3V * 1.05 + 960 / GSngSysFntHRatio) : yy = 1
        ' With more proposals than tiles, yy becomes the number of rows that fit in the main
        ' window's height. Assigning this Single to an Integer rounds to the nearest whole number
        ' rather than truncating.
        If tenatblVCnt > XX * yy Then
            yy = (15 * mdi2019.Height - 922 / GSngSysFntHRatio) / (ViewYpT3V * 1.05)
            ' If that many rows still can't hold all proposals, the form takes that height, the
            ' exact fit is skipped, and the remaining proposals go to later pages.
            If yy < tenatblVCnt / XX Then Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio) : GoTo ABAND

            ' Otherwise the row count is tenatblVCnt / XX rounded up. With 7 proposals and XX = 3,
            ' 7 / 3 is not whole, so yy = 2 + 1 = 3, and the form height becomes three tile
            ' pitches plus 1080 units divided by GSngSysFntHRatio.
            If tenatblVCnt / XX = Int(tenatblVCnt / XX) Then
                yy = Int(tenatblVCnt / XX)
                Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
            Else
                yy = Int(tenatblVCnt / XX) + 1
                Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
            End If
        Else
            ' With fewer proposals than tiles and more than two rows, the form shrinks to the rows
            ' needed: 4 proposals with XX = 3 and yy = 5 give yy = 2. With two rows or fewer, the
            ' height is kept.
            If tenatblVCnt < XX * yy And yy > 2 Then
                If tenatblVCnt / XX = Int(tenatblVCnt / XX) Then
                    yy = Int(tenatblVCnt / XX)
                    Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                Else
                    yy = Int(tenatblVCnt / XX) + 1
                    Me.Height = 1 / 15 * (yy * ViewYpT3V * 1.05 + 1080 / GSngSysFntHRatio)
                End If

            End If
        End If
ABAND:
        ' Both sizing branches meet here with the final XX and yy.
        Pcount = XX * yy
        ' fonSZ is the smaller of the per-day tile width and the per-hour tile height, each
        ' divided by 20. ViewXpT3V 1200 with gintDay 6 gives 10; ViewYpT3V 1400 with gintHour 6
        ' gives about 11.7; so fonSZ is 10.
        fonSZ = ViewXpT3V / 20 / gintDay
        If fonSZ > ViewYpT3V / 20 / gintHour Then fonSZ = ViewYpT3V / 20 / gintHour
        fonSZW = fonSZ * 1.333!
        ' Cell sizes in pixels: 40 units are taken off the tile and the rest is split per day.
        ' With ViewXpT3V 1200 and gintDay 6, pXX = 1160 / 15 / 6 ≈ 12.9 and pX ≈ 10.3. Vertically,
        ' the name height fonSZW is also taken off first, and pY is 75% of the row while pYY is
        ' 90%.
        pX = (ViewXpT3V - 40) / 15 / gintDay * 0.8!     '方眼の横線間隔
        pXX = (ViewXpT3V - 40) / 15 / gintDay     '方眼の横線間隔
        pY = (ViewYpT3V - fonSZW - 40) / 15 / gintHour * 0.75! '方眼の横線間隔
        pYY = (ViewYpT3V - fonSZW - 40) / 15 / gintHour * 0.9!  '方眼の横線間隔
        ' The large marker is the smaller of the two cell pitches divided by 1.3, and the small
        ' one is half of that. The clamps below keep them at least 2 and 1 pixels.
        If pXX > pYY Then cSize = pYY / 1.3! : hSize = cSize / 2 Else cSize = pXX / 1.3! : hSize = cSize / 2
        If hSize < 1 Then hSize = 1
        If cSize < 2 Then cSize = 2
        If Pcount > 1 Then
            ' Snaps CurPoint to the start of a page of Pcount tiles: with Pcount = 4, CurPoint 7
            ' becomes 5. It is skipped when Pcount is 1, where every index is already a page start.
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' A start past gintTeach goes back to the first page.
        If CurPoint > gintTeach Then CurPoint = 1
        '初期化

        Array.ForEach(Picture1, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        Array.ForEach(Picture2, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        Array.ForEach(Picture3, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        Array.ForEach(Picture4, Sub(pic) If pic IsNot Nothing Then pic.Dispose())

        ReDim Picture1(gintClass)      '表示設定
        ReDim Picture2(gintRoom)      '表示設定
        ReDim Picture3(gintTeach)      '表示設定
        ReDim Picture4(gintLesson)      '表示設定
        ' Tiles are made only for proposals on the current page with a subject number above zero;
        ' crltV picks the kind and crltNumV the subject.
        If tenatblVCnt > 0 Then
            For p = 1 To tenatblVCnt
                m = tenatblV(p).crltNumV
                If m > 0 Then
                    Select Case tenatblV(p).crltV
                        Case 1 '科目別
                            ' Placement: the column is (p - 1) Mod XX, and the row is (p - 1) Mod
                            ' Pcount divided by XX and rounded down, below a top offset of 480
                            ' units divided by GSngSysFntHRatio. With XX 3 and Pcount 6, p = 8
                            ' lands in column 1, row 0. Two proposals on one page that name the
                            ' same subject of one kind share one box, and the later one sets its
                            ' place.
                            If p >= CurPoint And p < CurPoint + Pcount Then
                                If Picture1(m) Is Nothing Then Picture1(m) = New PictureBox
                                Picture1(m).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                                Picture1(m).Tag = m
                                Picture1(m).Width = 1 / 15 * ViewXpT3V
                                Picture1(m).Height = 1 / 15 * ViewYpT3V
                                Picture1(m).Left = 1 / 15 * (((p - 1) Mod XX) * ViewXpT3V * 1.05 + 10)
                                Picture1(m).Top = 1 / 15 * (Int(((p - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio)
                                Picture1(m).Visible = True
                                ' The tile is drawn before it is added to the form's controls
                                ' below.
                                Picture1_Paint(Picture1(m))
                            End If
                        Case 2 '教室別
                            If p >= CurPoint And p < CurPoint + Pcount Then
                                If Picture2(m) Is Nothing Then Picture2(m) = New PictureBox
                                Picture2(m).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                                Picture2(m).Tag = m
                                Picture2(m).Width = 1 / 15 * ViewXpT3V
                                Picture2(m).Height = 1 / 15 * ViewYpT3V
                                Picture2(m).Left = 1 / 15 * (((p - 1) Mod XX) * ViewXpT3V * 1.05 + 10)
                                Picture2(m).Top = 1 / 15 * (Int(((p - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio)
                                Picture2(m).Visible = True
                                Picture2_Paint(Picture2(m))
                            End If
                        ' Kind 3 uses Picture4 and the lesson painter; kind 4 uses Picture3 and
                        ' the teacher painter.
                        Case 3 '講座別
                            If p >= CurPoint And p < CurPoint + Pcount Then
                                If Picture4(m) Is Nothing Then Picture4(m) = New PictureBox
                                Picture4(m).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                                Picture4(m).Tag = m
                                Picture4(m).Width = 1 / 15 * ViewXpT3V
                                Picture4(m).Height = 1 / 15 * ViewYpT3V
                                Picture4(m).Left = 1 / 15 * (((p - 1) Mod XX) * ViewXpT3V * 1.05 + 10)
                                Picture4(m).Top = 1 / 15 * (Int(((p - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio)
                                Picture4(m).Visible = True
                                Picture4_Paint(Picture4(m))
                            End If
                        Case 4 '講師別
                            If p >= CurPoint And p < CurPoint + Pcount Then
                                If Picture3(m) Is Nothing Then Picture3(m) = New PictureBox
                                Picture3(m).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                                Picture3(m).Tag = m
                                Picture3(m).Width = 1 / 15 * ViewXpT3V
                                Picture3(m).Height = 1 / 15 * ViewYpT3V
                                Picture3(m).Left = 1 / 15 * (((p - 1) Mod XX) * ViewXpT3V * 1.05 + 10)
                                Picture3(m).Top = 1 / 15 * (Int(((p - 1) Mod Pcount) / XX) * ViewYpT3V * 1.05 + 480 / GSngSysFntHRatio)
                                Picture3(m).Visible = True
                                Picture3_Paint(Picture3(m))
                            End If
                    End Select
                End If
            Next
        End If
        ' Only boxes not already on the form are added, so each new tile is added once.
        Array.ForEach(Picture1, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) = False Then Me.Controls.Add(pic)
                                End Sub)
        Array.ForEach(Picture2, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) = False Then Me.Controls.Add(pic)
                                End Sub)
        Array.ForEach(Picture3, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) = False Then Me.Controls.Add(pic)
                                End Sub)
        Array.ForEach(Picture4, Sub(pic)
                                    If pic IsNot Nothing And Me.Contains(pic) = False Then Me.Controls.Add(pic)
                                End Sub)
        Err.Clear()
        ' The current frame size is converted back to units and saved with the tile sizes on every
        ' full pass, so the next Load restores the last layout.
        ViewXFT3 = 15 * Me.Width
        ViewYFT3 = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewYpT3", ViewYpT3)
        SaveSetting("nordaLixT", "SIZE", "ViewXFT3", ViewXFT3)
        SaveSetting("nordaLixT", "SIZE", "ViewYFT3", ViewYFT3)
        SaveSetting("nordaLixT", "SIZE", "ViewXpT3V", ViewXpT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewYpT3V", ViewYpT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewXFT3V", ViewXFT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewYFT3V", ViewYFT3V)
        isRunning = False
        Me.ResumeLayout(True)  'レイアウトロジックを再開し、保留中のレイアウト要求を実行
        ' Re-enables the form at the end of each full pass.
        Me.Enabled = True
    End Sub
    Private Sub frmTeianV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resize events before Load has finished are ignored.
        If sFin = False Then Exit Sub
        frmTeianV_Paint(Me)
    End Sub
    ''' <summary>
    ''' Resets the shared flags gTeachAFLG and TeBlue.sJJ and saves the sizes. It then sets XX to 0,
    ''' so a paint pass started during closing returns at once.
    ''' </summary>
    Private Sub frmTeianV_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Errors while saving on close are skipped, so closing continues.
        On Error Resume Next
        gTeachAFLG = 0
        TeBlue.sJJ = 0
        ViewXFT3 = 15 * Me.Width
        ViewYFT3 = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewYpT3", ViewYpT3)
        SaveSetting("nordaLixT", "SIZE", "ViewXFT3", ViewXFT3)
        SaveSetting("nordaLixT", "SIZE", "ViewYFT3", ViewYFT3)
        SaveSetting("nordaLixT", "SIZE", "ViewXpT3V", ViewXpT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewYpT3V", ViewYpT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewXFT3V", ViewXFT3V)
        SaveSetting("nordaLixT", "SIZE", "ViewYFT3V", ViewYFT3V)
        XX = 0
    End Sub
    ''' <summary>
    ''' Draws one class tile: the name, then each day-period cell in its state colour, then the red
    ''' markers of every proposal touching class i. isRunning blocks re-entry while drawing.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim m As Integer, W As Integer
        Static isRunning As Boolean
        ' The tag holds the class number set by frmTeianV_Paint.
        Dim i As Integer = eventSender.Tag
        Dim j As Integer
        Dim k As Integer
        Dim x As Integer, y As Integer, X1 As Integer, y1 As Integer, ee As Integer, rr As Integer, ii As Integer
        Dim oo As Single = 1.0
        If i > gintClass Then Exit Sub
        On Error Resume Next
        ' A hidden tile, or a call before frmTeianV_Paint has set fonSZ, draws nothing.
        If eventSender.Visible = False Or fonSZ = 0.0 Then Exit Sub
        If isRunning = True Then Exit Sub
        isRunning = True

        ClsP(eventSender)
        Dim g As Graphics = Graphics.FromImage(eventSender.Image)
        ' When gintCColorFlg is above 0, the name uses the class's own colour; otherwise it is
        ' black.
        If gintCColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Class_Renamed(i).lngColor)
        Else
            eventSender.ForeColor = ColorTranslator.FromOle(0)
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)
        PSTRMaker(1.0, 0.0, eventSender.Font, eventSender.ForeColor, g, Trim(Class_Renamed(i).strName))
        For m = 1 To gintDay
            ' Cell m, j starts pXX * (m - 1) across and pYY * (j - 1) + fonSZW down, which leaves
            ' the name line above the grid. With pXX 12.9, day 3 starts at 25.8 pixels.
            sX = pXX * (m - 1)
            For j = 1 To gintHour
                SY = pYY * (j - 1) + fonSZW
                ' The cell's colour index starts from the class's own value for that day and hour.
                ' An InClass2 state of 0 to 3 keeps it, and each other listed state replaces it
                ' with a fixed index.
                k = Class_Renamed(i).iOPT.iNM(m, j)
                Select Case InClass2(i).DDHH(m, j).intHOPT(1)
                    Case 0, 1, 2, 3
                    Case 10
                        k = 2
                    Case 11, 12, 13
                        k = 58
                    Case 20
                        k = 6
                    Case 21, 22, 23
                        k = 62
                    Case 30
                        k = 3
                    Case 31, 32, 33
                        k = 59
                    Case 40
                        k = 4
                    Case 41, 42, 43
                        k = 60
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                PRcaMaker(ClsO(k), g, sX, SY, pX, pY)
            Next j
        Next m

        ' TenaLV(0).intNum is the loop bound, and the moves are stored from index 1. intSJ = 1
        ' marks a move of the single lesson JUGYO(intNum); any other value marks a move of the
        ' group Sentaku(intNum).
        For m = 1 To TenaLV(0).intNum
            If TenaLV(m).intSJ = 1 Then
                j = TenaLV(m).intNum
                ' A move spans intLEN consecutive hours, and step W uses the start hour plus W - 1
                ' at both ends. Day 0 with hour 0 means that end is absent; x or X1 of 0 then
                ' drops that marker and the line.
                For W = 1 To TenaLV(m).intLEN
                    If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                        x = 0 : y = 0
                    Else
                        x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                    End If

                    If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                        X1 = 0 : y1 = 0
                    Else
                        X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                    End If
                    ' Only lessons whose class is this tile's class are marked.
                    If JUGYO(j).CRLT.intC = i Then

                        ' Marker centres are the cell origin plus half the drawn cell. For x = 2
                        ' with pXX 12.9 and pX 10.3, sX = 12.9 + 5.15 ≈ 18.1.
                        sX = pXX * (x - 1) + pX * 0.5!
                        dX = pXX * (X1 - 1) + pX * 0.5!
                        SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                        dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                        ' The large marker goes at the destination and the small one at the
                        ' source; the line is drawn only when both ends exist.
                        If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                        If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                        If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next W
            Else
                ee = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    ' ii is the position in each member's jFlg string for this step. Only members
                    ' with "○" at that position are marked.
                    ii = TenaLV(m).intKnum + W - 1
                    For rr = 1 To Sentaku(ee).intCRLTMAX
                        If Mid(Sentaku(ee).CRLT(rr).jFlg, ii, 1) = "○" Then
                            If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                                x = 0 : y = 0
                            Else
                                x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                            End If
                            If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                                X1 = 0 : y1 = 0
                            Else
                                X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                            End If
                            ' A group member is marked only if its class is this tile's class.
                            If Sentaku(ee).CRLT(rr).intC = i Then

                                sX = pXX * (x - 1) + pX * 0.5!
                                dX = pXX * (X1 - 1) + pX * 0.5!
                                SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                                dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                                If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                                If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                                If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next rr
                Next W
            End If
        Next m

        ' isRunning is cleared only when the drawing reaches this point.
        g.Dispose()
        isRunning = False
    End Sub

    ''' <summary>
    ''' Draws one room tile the way Picture1_Paint draws a class tile, using room colours, InRoom2
    ''' states and the room of each moved lesson or group member.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim m As Integer, W As Integer
        Static isRunning As Boolean
        ' The tag is the room number set by frmTeianV_Paint; numbers above gintRoom are ignored.
        Dim i As Integer = eventSender.Tag
        Dim j As Integer
        Dim k As Integer
        Dim x As Integer, y As Integer, X1 As Integer, y1 As Integer, ee As Integer, rr As Integer, ii As Integer

        Dim oo As Single = 1.0
        If i > gintRoom Then Exit Sub
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0.0 Then Exit Sub
        ClsP(eventSender)
        Dim g As Graphics = Graphics.FromImage(eventSender.Image)

        ' When gintRColorFlg is above 0, the name uses the room's own colour; otherwise it is
        ' black.
        If gintRColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Room(i).lngColor)
        Else
            eventSender.ForeColor = ColorTranslator.FromOle(0)
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)

        PSTRMaker(1.0, 0.0, eventSender.Font, eventSender.ForeColor, g, Trim(Room(i).strName))

        For m = 1 To gintDay
            For j = 1 To gintHour
                ' The base index comes from the room's value and is replaced by a fixed index for
                ' each listed InRoom2 state other than 0 to 3.
                k = Room(i).iOPT.iNM(m, j)
                Select Case InRoom2(i).DDHH(m, j).intHOPT(1)
                    Case 0, 1, 2, 3
                    Case 10
                        k = 2
                    Case 11, 12, 13
                        k = 58
                    Case 20
                        k = 6
                    Case 21, 22, 23
                        k = 62
                    Case 30
                        k = 3
                    Case 31, 32, 33
                        k = 59
                    Case 40
                        k = 4
                    Case 41, 42, 43
                        k = 60
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                ' The cell origin matches the class tile: pXX * (m - 1) across and pYY * (j - 1) +
                ' fonSZW down.
                PRcaMaker(ClsO(k), g, pXX * (m - 1), pYY * (j - 1) + fonSZW, pX, pY)
            Next
        Next m

        For m = 1 To TenaLV(0).intNum
            If TenaLV(m).intSJ = 1 Then
                j = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                        x = 0 : y = 0
                    Else
                        x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                    End If

                    If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                        X1 = 0 : y1 = 0
                    Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                    End If
                    ' Only moved lessons held in this room are marked; positions and marker sizes
                    ' follow the class tile.
                    If JUGYO(j).CRLT.intR = i Then
                        sX = pXX * (x - 1) + pX * 0.5!
                        dX = pXX * (X1 - 1) + pX * 0.5!
                        SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                        dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                        If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                        If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                        If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next W
            Else
                ee = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    ii = TenaLV(m).intKnum + W - 1
                    For rr = 1 To Sentaku(ee).intCRLTMAX
                        If Mid(Sentaku(ee).CRLT(rr).jFlg, ii, 1) = "○" Then
                            If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                                x = 0 : y = 0
                            Else
                                x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                            End If

                            If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                                X1 = 0 : y1 = 0
                            Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                            End If
                            ' Group members are matched by room.
                            If Sentaku(ee).CRLT(rr).intR = i Then
                                sX = pXX * (x - 1) + pX * 0.5!
                                dX = pXX * (X1 - 1) + pX * 0.5!
                                SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                                dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                                If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                                If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                                If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next rr
                Next W
            End If
        Next m
        g.Dispose()
        isRunning = False
    End Sub

    ''' <summary>
    ''' Draws one teacher tile the way Picture1_Paint draws a class tile, using teacher colours,
    ''' InTeach2 states and the teacher of each moved lesson or group member.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As System.Object)
        Dim m As Integer, W As Integer
        Static isRunning As Boolean
        Dim i As Integer = eventSender.Tag
        ' Teacher number 0, or a number above gintTeach, draws nothing.
        If i > gintTeach Or i = 0 Then Exit Sub
        Dim j As Integer
        Dim k As Integer
        Dim x As Integer, y As Integer, X1 As Integer, y1 As Integer, ee As Integer, rr As Integer, ii As Integer
        Dim oo As Single = 1.0
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0.0 Then Exit Sub
        If isRunning = True Then Exit Sub
        isRunning = True
        ClsP(eventSender)
        Dim g As Graphics = Graphics.FromImage(eventSender.Image)

        If gintTColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Teach(i).lngColor)
        Else
            eventSender.ForeColor = ColorTranslator.FromOle(0)
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)

        PSTRMaker(1.0, 0.0, eventSender.Font, eventSender.ForeColor, g, Trim(Teach(i).strName))

        For m = 1 To gintDay
            For j = 1 To gintHour
                ' Base values 90 and 91 become index 41, and 99 becomes 49, before the InTeach2
                ' state is checked, so a listed state still overrides them.
                k = Teach(i).iOPT.iNM(m, j)
                Select Case k
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                Select Case InTeach2(i).DDHH(m, j).intHOPT(1)
                    Case 0, 1, 2, 3
                    Case 10
                        k = 2
                    Case 11, 12, 13
                        k = 58
                    Case 20
                        k = 6
                    Case 21, 22, 23
                        k = 62
                    Case 30
                        k = 3
                    Case 31, 32, 33
                        k = 59
                    Case 40
                        k = 4
                    Case 41, 42, 43
                        k = 60
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                PRcaMaker(ClsO(k), g, pXX * (m - 1), pYY * (j - 1) + fonSZW, pX, pY)
            Next j
        Next m

        For m = 1 To TenaLV(0).intNum

            If TenaLV(m).intSJ = 1 Then
                j = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                        x = 0 : y = 0
                    Else
                        x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                    End If

                    If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                        X1 = 0 : y1 = 0
                    Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                    End If
                    ' Only lessons taught by this teacher are marked.
                    If JUGYO(j).CRLT.intT = i Then
                        sX = pXX * (x - 1) + pX * 0.5!
                        dX = pXX * (X1 - 1) + pX * 0.5!
                        SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                        dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                        If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                        If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                        If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next W
            Else
                ee = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    ii = TenaLV(m).intKnum + W - 1
                    For rr = 1 To Sentaku(ee).intCRLTMAX
                        If Mid(Sentaku(ee).CRLT(rr).jFlg, ii, 1) = "○" Then
                            If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                                x = 0 : y = 0
                            Else
                                x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                            End If

                            If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                                X1 = 0 : y1 = 0
                            Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                            End If
                            ' Group members are matched by teacher.
                            If Sentaku(ee).CRLT(rr).intT = i Then
                                sX = pXX * (x - 1) + pX * 0.5!
                                dX = pXX * (X1 - 1) + pX * 0.5!
                                SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                                dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                                If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                                If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                                If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next rr
                Next W
            End If
        Next m
        g.Dispose()
        isRunning = False
    End Sub

    ''' <summary>
    ''' Draws one lesson tile the way the teacher tile is drawn, using lesson colours, InLesson2
    ''' states and the lesson of each moved entry or group member.
    ''' </summary>
    Private Sub Picture4_Paint(ByVal eventSender As System.Object)
        Dim m As Integer, W As Integer
        Static isRunning As Boolean
        Dim j As Integer
        Dim k As Integer
        Dim x As Integer, y As Integer, X1 As Integer, y1 As Integer, ee As Integer, rr As Integer, ii As Integer

        Dim i As Integer = eventSender.Tag
        ' Lesson number 0, or a number above gintLesson, draws nothing.
        If i > gintLesson Or i = 0 Then Exit Sub
        Dim oo As Single = 1.0
        On Error Resume Next
        If eventSender.Visible = False Or fonSZ = 0.0 Then Exit Sub
        If isRunning = True Then Exit Sub
        isRunning = True
        ClsP(eventSender)
        Dim g As Graphics = Graphics.FromImage(eventSender.Image)

        If gintLColorFlg > 0 Then
            eventSender.ForeColor = ColorTranslator.FromOle(Lesson(i).lngColor)
        Else
            eventSender.ForeColor = ColorTranslator.FromOle(0)
        End If
        eventSender.Font = CFontSize(eventSender.Font, fonSZ)

        PSTRMaker(1.0, 0.0, eventSender.Font, eventSender.ForeColor, g, Trim(Lesson(i).strName))

        For m = 1 To gintDay
            For j = 1 To gintHour
                ' Base values 90, 91 and 99 are remapped as in the teacher tile, and then the
                ' InLesson2 state overrides the listed cases.
                k = Lesson(i).iOPT.iNM(m, j)
                Select Case k
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                Select Case InLesson2(i).DDHH(m, j).intHOPT(1)
                    Case 0, 1, 2, 3
                    Case 10
                        k = 2
                    Case 11, 12, 13
                        k = 58
                    Case 20
                        k = 6
                    Case 21, 22, 23
                        k = 62
                    Case 30
                        k = 3
                    Case 31, 32, 33
                        k = 59
                    Case 40
                        k = 4
                    Case 41, 42, 43
                        k = 60
                    Case 90, 91
                        k = 41
                    Case 99
                        k = 49
                End Select
                PRcaMaker(ClsO(k), g, pXX * (m - 1), pYY * (j - 1) + fonSZW, pX, pY)
            Next j
        Next m

        For m = 1 To TenaLV(0).intNum

            If TenaLV(m).intSJ = 1 Then
                j = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                        x = 0 : y = 0
                    Else
                        x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                    End If

                    If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                        X1 = 0 : y1 = 0
                    Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                    End If
                    ' Moved lessons are matched by their lesson number.
                    If JUGYO(j).CRLT.intL = i Then
                        sX = pXX * (x - 1) + pX * 0.5!
                        dX = pXX * (X1 - 1) + pX * 0.5!
                        SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                        dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                        If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                        If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                        If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                    End If
                Next W
            Else
                ee = TenaLV(m).intNum
                For W = 1 To TenaLV(m).intLEN
                    ii = TenaLV(m).intKnum + W - 1
                    For rr = 1 To Sentaku(ee).intCRLTMAX
                        If Mid(Sentaku(ee).CRLT(rr).jFlg, ii, 1) = "○" Then
                            If TenaLV(m).intSDD = 0 And TenaLV(m).intSHH = 0 Then
                                x = 0 : y = 0
                            Else
                                x = TenaLV(m).intSDD : y = TenaLV(m).intSHH + W - 1
                            End If

                            If TenaLV(m).intDDD = 0 And TenaLV(m).intDHH = 0 Then
                                X1 = 0 : y1 = 0
                            Else : X1 = TenaLV(m).intDDD : y1 = TenaLV(m).intDHH + W - 1
                            End If
                            ' Group members are matched by lesson.
                            If Sentaku(ee).CRLT(rr).intL = i Then
                                sX = pXX * (x - 1) + pX * 0.5!
                                dX = pXX * (X1 - 1) + pX * 0.5!
                                SY = pYY * (y - 1) + pY * 0.5! + fonSZW
                                dY = pYY * (y1 - 1) + pY * 0.5! + fonSZW
                                If X1 > 0 Then PELLMaker(g, dX - cSize / 2, dY - cSize / 2, cSize, cSize, RGB(255, 0, 0), oo)
                                If x > 0 Then PELLMaker(g, sX - hSize / 2, SY - hSize / 2, hSize, hSize, RGB(255, 0, 0), oo)
                                If X1 > 0 And x > 0 Then g.DrawLine(RedPen, sX, SY, dX, dY)
                            End If
                        End If
                    Next rr
                Next W
            End If
        Next m
        g.Dispose()
        isRunning = False
    End Sub
End Class
