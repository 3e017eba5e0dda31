' Shows a paged grid of tiles inside the mdi2019 MDI window, one tile per entry of TenatblV, and
' each tile draws a small day-by-hour chart for the class, room, teacher or lesson picked by the
' entry's crltV and crltNumV. frmJohoV_Paint is the central routine. Load, Resize and the buttons
' all call it. It works out the grid from the form size and the shared tile size ViewXpV/ViewYpV,
' throws away and rebuilds every PictureBox on the current page, then calls one of the four
' PictureN_Paint routines for each tile. Double-clicking a tile opens, or brings forward, the
' matching detail form. Closing the form stores the tile and form sizes with SaveSetting.
Option Strict Off
Option Explicit On
Friend Class frmJohoV
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of tile columns that fit across the form. It stays 0 until Load computes it and is
    ''' set back to 0 when the form closes, and frmJohoV_Paint returns at once while it is 0.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Tiles per page, always XX * yy. Both paging buttons move CurPoint by this amount.
    ''' </summary>
    Dim Pcount As Integer
    ''' <summary>
    ''' Number of tile rows that fit down the form, below the band kept free at the top for the
    ''' buttons.
    ''' </summary>
    Dim yy As Integer
    ''' <summary>
    ''' 1-based index into TenatblV of the first tile shown. frmJohoV_Paint snaps it to a page start
    ''' and wraps it back to 1 past the end.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Zoom step linking tile size and font size. frmJohoV_Paint derives it again from
    ''' ViewXpV/ViewYpV, so the zoom buttons change it only through those two values.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' fonSZ + 1. The painters reserve fonSZW * 1.333 pixels at the top of each tile for the name
    ''' text, above the day/hour cells.
    ''' </summary>
    Dim fonSZW As Single
    ''' <summary>
    ''' pX/pY are the drawn width/height of one day/hour cell and pXX/pYY are the cell pitch, all in
    ''' pixels. They are set in frmJohoV_Paint and read by the four tile painters.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' One PictureBox array per kind of tile, indexed by entity number (crltNumV), not by position
    ''' on the page. After frmJohoV_Paint only the entries for tiles on the current page are not
    ''' Nothing.
    ''' </summary>
    Public Picture1() As System.Windows.Forms.PictureBox
    Public Picture2() As System.Windows.Forms.PictureBox
    Public Picture3() As System.Windows.Forms.PictureBox
    Public Picture4() As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The parent must be assigned and shown so this form opens inside mdi2019.
        MyBase.New()
        InitializeComponent()
        'ＭＤＩメニューに子フォームの名称を表示（Window指定）
        Me.MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Closing ignores any error raised while the form shuts down.
        On Error Resume Next   'エラー発生時に処理続行

        Me.Close()
    End Sub

    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_3.Click, _Command3_2.Click
        ' The clicked button's Tag picks the action. Load puts _Command3_2 and _Command3_3 at
        ' slots 2 and 3 of Command3.
        Dim index As Integer = CType(eventSender.Tag, Integer)

        Select Case index
            Case 0
                ' The view moves forward only while the new first tile is still within TenatblVCnt.
                If CurPoint + Pcount <= TenatblVCnt Then
                    CurPoint = CurPoint + Pcount
                    ' DoEvents lets the rebuilt tiles show before the handler returns.
                    frmJohoV_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 1
                ' Steps back a page only when not already at tile 1, and clamps to 1. If a resize
                ' changed Pcount, the result may fall mid-page, and frmJohoV_Paint then snaps it
                ' down. Example: CurPoint 4, Pcount 6 gives -2, which becomes 1.
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmJohoV_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 3
                ' Zoom out lowers fonSZ by one, never below 2, and rebuilds the tile size as 20
                ' units per day and per hour for each step, plus one step of height for the name
                ' band. Example: gintDay 5, gintHour 6, fonSZ 10 to 9 gives ViewXpV 900 and
                ' ViewYpV 6*20*9 + 180 = 1260.
                If fonSZ > 2 Then
                    fonSZ = fonSZ - 1
                    定義.ViewXpV = 定義.gintDay * 20 * fonSZ
                    定義.ViewYpV = 定義.gintHour * 20 * fonSZ + 20 * fonSZ

                    frmJohoV_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If
            Case 2
                ' Zoom in is allowed only while a tile one step wider (ViewXpV + gintDay*20) stays
                ' narrower than mdi2019's width times 15, the same 15-per-pixel scale the layout
                ' uses. Example: gintDay 5, ViewXpV 1000 and a parent 800 wide give 1100 < 12000,
                ' so fonSZ rises.
                If 定義.ViewXpV + 定義.gintDay * 20 < 15 * mdi2019.Width Then
                    fonSZ = fonSZ + 1
                    定義.ViewXpV = 定義.gintDay * 20 * fonSZ
                    定義.ViewYpV = 定義.gintHour * 20 * fonSZ + 20 * fonSZ

                    frmJohoV_Paint(Me)
                    System.Windows.Forms.Application.DoEvents()
                End If

        End Select
    End Sub
    Private Sub frmJohoV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' クラス情報の配列を再変更
        Command3 = New System.Windows.Forms.Button() {Nothing, Nothing, _Command3_2, _Command3_3}

        ' The arrays start empty, and PictureBoxARM fills them for TenatblVCnt tiles. The loops at
        ' the end of Load add to the form only the boxes that have an Image.
        Picture1 = New System.Windows.Forms.PictureBox() {}
        Picture2 = New System.Windows.Forms.PictureBox() {}
        Picture3 = New System.Windows.Forms.PictureBox() {}
        Picture4 = New System.Windows.Forms.PictureBox() {}

        CntMake.PictureBoxARM(Picture1, TENAOSI.TenatblVCnt, True)            'クラス表示用　追加
        CntMake.PictureBoxARM(Picture2, TENAOSI.TenatblVCnt, True)            '教室表示用　追加
        CntMake.PictureBoxARM(Picture3, TENAOSI.TenatblVCnt, True)            '講師表示用　追加
        CntMake.PictureBoxARM(Picture4, TENAOSI.TenatblVCnt, True)            '授業表示用　追加

        ' The form stays disabled while its size and grid are being set, and is enabled again once
        ' Pcount is known.
        Me.Enabled = False
        Dim COM_Renamed As Integer = 0
        modeFLG = 0      '初期モード


        CurPoint = 1        '表示開始点

        ' Command2 switches to frmTenav3. It is hidden when gintUsers is 1.
        If gintUsers = 1 Then
            Command2.Visible = False
        Else
            Command2.Visible = True
        End If

        ' ViewXFV/ViewYFV hold the form size in units 15 times a pixel, scaled by
        ' GSngSysFntHRatio, as FormClosing writes them. A value of 0 means nothing was kept, so a
        ' size of 6400 by 5120 units is used. With ratio 1 that is about 427 by 341 pixels.
        If ViewXFV = 0 Then                             '初回時のフォームの初期サイズ
            Me.Width = 6400 / 15 / GSngSysFntHRatio
            Me.Height = 5120 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 1 / 15 * ViewXFV / GSngSysFntHRatio     '前回サイズ
            Me.Height = 1 / 15 * ViewYFV / GSngSysFntHRatio
        End If

        Me.Top = 227                           '位置の調整
        Me.Left = 0

        ' The default tile size equals fonSZ 10 in the zoom formula: 200 units per day and per
        ' hour, plus 200 for the name band.
        If ViewXpV = 0 Then                             'デフォルト
            ViewXpV = 定義.gintDay * 200
            ViewYpV = 定義.gintHour * 200 + 200
        End If

        ' Columns are the usable width divided by one tile width plus a 5% gap; rows work the same
        ' way after 820 units are kept for the top band. Example: width 427, ratio 1, ViewXpV 1000
        ' gives (6405-60)/1050 = 6.04, so XX is 6. Height 341 with ViewYpV 1400 gives
        ' (5115-820)/1470 = 2.92, so yy is 2.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpV * 1.05)) 'スクリーン横１列に表示する単位数
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpV * 1.05))

        ' If not even one tile fits, the form is grown to hold exactly one tile and the count is
        ' forced to 1. This keeps Pcount at 1 or more, which the paging arithmetic divides by.
        If XX = 0 Then                                'ボタンの表示・ジェクトのサイズより小さくしない
            Me.Width = 1 / 15 * (ViewXpV * 1.05) / GSngSysFntHRatio
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 1 / 15 * (ViewYpV * 1.05 + 822) / GSngSysFntHRatio
            yy = 1
        End If

        ' Example: 6 columns by 2 rows gives 12 tiles per page.
        Pcount = XX * yy

        Me.Enabled = True

        ' Only boxes that PictureBoxARM gave an Image are placed on the form.
        For Each pbox As PictureBox In Picture1
            If pbox.Image IsNot Nothing Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As PictureBox In Picture2
            If pbox.Image IsNot Nothing Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As System.Windows.Forms.PictureBox In Picture3
            If pbox.Image IsNot Nothing Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As System.Windows.Forms.PictureBox In Picture4
            If pbox.Image IsNot Nothing Then
                Me.Controls.Add(pbox)
            End If
        Next
    End Sub
    ''' <summary>
    ''' This is not a Paint event handler. It rebuilds the current page in a fixed order: layout,
    ''' snapping CurPoint, disposing the old boxes, resizing the arrays, creating and drawing each
    ''' tile on the page, adding the boxes to the form, then attaching DoubleClick handlers.
    ''' </summary>
    Public Sub frmJohoV_Paint(ByVal eventSender As System.Object)
        ' XX is 0 before Load finishes and after FormClosing. When minimized, the tiny size would
        ' otherwise drop into the one-tile branches below and reset the form size.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        ' The grid is computed again because Resize changes Width and Height. The formula is the
        ' same as in Load.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpV * 1.05)) '処理軽減のためこちらにも必要
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpV * 1.05))

        If XX = 0 Then                                          'ボタンの表示・ジェクトのサイズより小さくしない
            Me.Width = 1 / 15 * (ViewXpV * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 1 / 15 * (ViewYpV * 1.05 + 822)
            yy = 1
        End If

        Pcount = XX * yy

        ' fonSZ is recovered from the tile size as the smaller of width per day and height per
        ' hour, each divided by 20. Example: 1000/20/5 = 10 and 1400/20/6 = 11.67, so fonSZ is 10
        ' and fonSZW is 11.
        fonSZ = ViewXpV / 20 / gintDay
        If fonSZ > ViewYpV / 20 / gintHour Then fonSZ = ViewYpV / 20 / gintHour
        fonSZW = fonSZ + 1

        ' Cell metrics in pixels. Example: ViewXpV 1000, ViewYpV 1400, gintDay 5, gintHour 6,
        ' fonSZW 11 give pXX 13.07 and pX 10.67. pYY is (92 - 14.66)/6 = 12.89 and pY is 10.31,
        ' 80% of the pitch.
        pX = ViewXpV / gintDay * 0.8 / 15                                               '選択コマの表示位置調整
        pXX = (ViewXpV - 20) / gintDay / 15
        pY = ((ViewYpV - 20) / 15 - fonSZW * 1.333) / gintHour * 0.8
        pYY = ((ViewYpV - 20) / 15 - fonSZW * 1.333) / gintHour

        ' Pages are counted as Int((CurPoint - 1) / Pcount). With Pcount 6, 1 stays 1 and 7 stays 7,
        ' while 5 becomes 1 and 12 becomes 7. With Pcount 1 every index is already a page start.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1                       'stepを明示する
        ' Past the last page the view wraps to the first. The bound here and in the forward button
        ' is TenatblVCnt, the number of tiles.
        If CurPoint > TenatblVCnt Then CurPoint = 1

        'ピクチャーボックスの削除
        Array.ForEach(Picture1, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        ' Every old box of each kind is disposed before the arrays are replaced. Disposing a
        ' control also removes it from the form's Controls.
        Array.ForEach(Picture2, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        Array.ForEach(Picture3, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        Array.ForEach(Picture4, Sub(pic) If pic IsNot Nothing Then pic.Dispose())
        'ピクチャーボックスの配列を再変更
        ReDim Picture1(gintClass)
        ' ReDim gives indexes 0 through gintClass, gintRoom, gintTeach and gintLesson, with every
        ' slot Nothing. Each call therefore builds the page from new boxes.
        ReDim Picture2(gintRoom)
        ReDim Picture3(gintTeach)
        ReDim Picture4(gintLesson)

        'クラス情報の表示
        If TenatblVCnt > 0 Then
            Dim lngNoN As Integer
            Dim N As Integer
            Dim TCNT As Integer = TenatblVCnt
            ' Every entry is visited, but only those with CurPoint <= N < CurPoint + Pcount get a
            ' box. Entries with crltNumV 0, or with a crltV other than 1 to 4, are skipped.
            For N = 1 To TCNT
                lngNoN = TenatblV(N).crltNumV                                           'コマ位置の情報
                If lngNoN > 0 Then
                    ' crltV picks the array and painter: 1 uses Picture1 with Class_Renamed, 2
                    ' uses Picture2 with Room, 4 uses Picture3 with Teach, and 3 uses Picture4
                    ' with Lesson.
                    Select Case TenatblV(N).crltV
                        Case 1
                            If N >= CurPoint And N < CurPoint + Pcount Then
                                ' If two tiles on one page share kind and number, they share one
                                ' box, and the later tile's position wins.
                                If Picture1(lngNoN) Is Nothing Then Picture1(lngNoN) = New PictureBox   'クラス情報 定義用
                                Picture1(lngNoN).BorderStyle = BorderStyle.Fixed3D                 'Line
                                Picture1(lngNoN).Tag = lngNoN
                                Picture1(lngNoN).Width = 1 / 15 * ViewXpV                              'クラス情報幅
                                Picture1(lngNoN).Height = 1 / 15 * ViewYpV                             'クラス情報高
                                ' The slot comes from N alone. The column is (N-1) Mod XX and the
                                ' row is ((N-1) Mod Pcount)\XX. This matches the page only because
                                ' CurPoint-1 is a multiple of Pcount and Pcount is a multiple of
                                ' XX. Example: XX 6, Pcount 12, N 14 gives column 1 and row 0, so
                                ' Left = (1050+10)/15 ≈ 70.7 and, with ratio 1, Top = 600/15 = 40.
                                Picture1(lngNoN).Left = 1 / 15 * (((N - 1) Mod XX) * ViewXpV * 1.05 + 10)
                                Picture1(lngNoN).Top = 1 / 15 * (Int(((N - 1) Mod Pcount) / XX) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio)
                                Picture1(lngNoN).Visible = True
                                ' The painter is called after Visible is set, because it returns
                                ' early for a hidden box.
                                Picture1_Paint(Picture1(lngNoN))                          '必要！
                            End If
                        Case 2
                            If N >= CurPoint And N < CurPoint + Pcount Then
                                If Picture2(lngNoN) Is Nothing Then Picture2(lngNoN) = New PictureBox   '教室情報 定義用
                                Picture2(lngNoN).BorderStyle = BorderStyle.Fixed3D                 'Line
                                Picture2(lngNoN).Tag = lngNoN
                                Picture2(lngNoN).Width = 1 / 15 * ViewXpV            '教室情報幅
                                Picture2(lngNoN).Height = 1 / 15 * ViewYpV           '教室情報高
                                Picture2(lngNoN).Left = 1 / 15 * (((N - 1) Mod XX) * ViewXpV * 1.05 + 10)
                                Picture2(lngNoN).Top = 1 / 15 * (Int(((N - 1) Mod Pcount) / XX) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio)
                                Picture2(lngNoN).Visible = True
                                ' Room tile is drawn only after it is placed and made visible.
                                Picture2_Paint(Picture2(lngNoN))                          '必要！
                            End If
                        Case 4
                            If N >= CurPoint And N < CurPoint + Pcount Then
                                If Picture3(lngNoN) Is Nothing Then Picture3(lngNoN) = New PictureBox   '教師情報 定義用
                                Picture3(lngNoN).BorderStyle = BorderStyle.Fixed3D                 'Line
                                Picture3(lngNoN).Tag = lngNoN
                                Picture3(lngNoN).Width = 1 / 15 * ViewXpV            '教師情報幅
                                Picture3(lngNoN).Height = 1 / 15 * ViewYpV           '教師情報高
                                Picture3(lngNoN).Left = 1 / 15 * (((N - 1) Mod XX) * ViewXpV * 1.05 + 10)
                                Picture3(lngNoN).Top = 1 / 15 * (Int(((N - 1) Mod Pcount) / XX) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio)
                                Picture3(lngNoN).Visible = True
                                ' Teacher tile is drawn the same way.
                                Picture3_Paint(Picture3(lngNoN))                          '必要！
                            End If
                        Case 3
                            If N >= CurPoint And N < CurPoint + Pcount Then
                                If Picture4(lngNoN) Is Nothing Then Picture4(lngNoN) = New PictureBox   '授業情報 定義用
                                Picture4(lngNoN).BorderStyle = BorderStyle.Fixed3D                 'Line
                                Picture4(lngNoN).Tag = lngNoN
                                Picture4(lngNoN).Width = 1 / 15 * ViewXpV            '授業情報幅
                                Picture4(lngNoN).Height = 1 / 15 * ViewYpV           '授業情報高
                                Picture4(lngNoN).Left = 1 / 15 * (((N - 1) Mod XX) * ViewXpV * 1.05 + 10)
                                Picture4(lngNoN).Top = 1 / 15 * (Int(((N - 1) Mod Pcount) / XX) * ViewYpV * 1.05 + 600 / GSngSysFntHRatio)
                                Picture4(lngNoN).Visible = True
                                ' Lesson tile is drawn the same way.
                                Picture4_Paint(Picture4(lngNoN))                          '必要！
                            End If
                    End Select
                End If
            Next
        End If

        '個々のコントロールの表示
        For Each pbox As PictureBox In Picture1
            ' The Contains check keeps a box from being added twice.
            If pbox IsNot Nothing And Not Me.Contains(pbox) Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As PictureBox In Picture2
            If pbox IsNot Nothing And Not Me.Contains(pbox) Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As PictureBox In Picture3
            If pbox IsNot Nothing And Not Me.Contains(pbox) Then
                Me.Controls.Add(pbox)
            End If
        Next
        For Each pbox As PictureBox In Picture4
            If pbox IsNot Nothing And Not Me.Contains(pbox) Then
                Me.Controls.Add(pbox)
            End If
        Next

        ' Removing before adding leaves exactly one DoubleClick subscription per box.
        ' RemoveHandler does nothing when the handler is not attached.
        For Each pbox As PictureBox In Picture1
            If pbox IsNot Nothing And Me.Contains(pbox) Then
                RemoveHandler pbox.DoubleClick, AddressOf Picture1_DoubleClick
                AddHandler pbox.DoubleClick, AddressOf Picture1_DoubleClick
            End If
        Next
        For Each pbox As PictureBox In Picture2
            If pbox IsNot Nothing And Me.Contains(pbox) Then
                RemoveHandler pbox.DoubleClick, AddressOf Picture2_DoubleClick
                AddHandler pbox.DoubleClick, AddressOf Picture2_DoubleClick
            End If
        Next
        For Each pbox As PictureBox In Picture3
            If pbox IsNot Nothing And Me.Contains(pbox) Then
                RemoveHandler pbox.DoubleClick, AddressOf Picture3_DoubleClick
                AddHandler pbox.DoubleClick, AddressOf Picture3_DoubleClick
            End If
        Next
        For Each pbox As PictureBox In Picture4
            If pbox IsNot Nothing And Me.Contains(pbox) Then
                RemoveHandler pbox.DoubleClick, AddressOf Picture4_DoubleClick
                AddHandler pbox.DoubleClick, AddressOf Picture4_DoubleClick
            End If
        Next
        ' Drops any error left set while the page was built, so later Err checks do not see it.
        Err.Clear()
    End Sub

    Private Sub frmJohoV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Also runs when Load changes Width or Height. Before XX is set, frmJohoV_Paint returns at
        ' once.
        frmJohoV_Paint(Me)              'ピクチャーの表示間隔再設定
    End Sub

    Private Sub frmJohoV_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' WindowState 0 is Normal. The size stored below is the restored size, not the maximized
        ' or minimized one.
        Me.WindowState = 0
        gTeachAFLG = 0
        On Error Resume Next   'エラー発生時に処理続行
        Err.Clear()

        '表示の大きさ、位置を保存
        ViewXFV = Me.Width * 15 * GSngSysFntHRatio
        ViewYFV = Me.Height * 15 * GSngSysFntHRatio

        ' Tile and form sizes are stored with SaveSetting under "nordaLixT", section "SIZE".
        SaveSetting("nordaLixT", "SIZE", "ViewXpV", ViewXpV)
        SaveSetting("nordaLixT", "SIZE", "ViewYpV", ViewYpV)
        SaveSetting("nordaLixT", "SIZE", "ViewXFV", ViewXFV)
        SaveSetting("nordaLixT", "SIZE", "ViewYFV", ViewYFV)

        ' Any Resize raised while closing now hits the XX = 0 exit in frmJohoV_Paint.
        XX = 0  '再表示を行わない様にフラグセット。
    End Sub

    ''' <summary>
    ''' Opens the detail form for a class tile. The sender's Tag holds the entity number that
    ''' frmJohoV_Paint set.
    ''' </summary>
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' isBusy is static, so it persists between calls. It blocks a second double-click while a
        ' form is being opened, since DoEvents can let further events run.
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)

        If isBusy Then Exit Sub
        isBusy = True                                'ビジー
        Err.Clear()

        ' gintCNO is set before either branch, so it is set whether an existing form is reused or
        ' a new one is made.
        gintCNO = lngNO
        Me.WindowState = 0
        ' Looks for an open frmClassS showing this number. The nested If makes sure lblClass is
        ' read only on forms with that name. Under Option Strict Off, late-bound member access on
        ' other forms would fail.
        For Each objForm As Object In mdi2019.MdiChildren                 '子フォームオブジェクトの設定
            If "frmClassS" = objForm.Name Then
                If Val(objForm.lblClass.Text) = lngNO Then
                    objForm.Show()                    '表示
                    objForm.WindowState = 0          '元のサイズに戻す
                    objForm.BringToFront()              '前面に表示
                    isBusy = False
                    Exit Sub
                End If
            End If
        Next

        ' When no open form matches, a new instance is shown.
        Dim frm As New frmClassS
        frm.Show()                      '表示
        frm.BringToFront()              '前面に表示
        isBusy = False

        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        ' Records display option 1 with SaveSetting under "OPTION", shows frmTenav3, then closes
        ' this form.
        gintSPv3 = 1                                '表示方法    
        frmTenav3.Show()                            '表示
        frmTenav3.BringToFront()                    '前面に表示    
        SaveSetting("nordaLixT", "OPTION", "SPv3", gintSPv3)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one class tile: a name line with any warning text, then a gintDay by gintHour grid of
    ''' symbols taken from ClsO.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)
        Dim ix As Integer
        Dim jx As Integer
        Dim KNO As Integer
        Dim wkX1 As Single
        Dim dx As Integer
        Dim dxs As Integer
        Dim wkY2 As Single
        Dim wkF As Single
        Dim wkF1 As Single

        ' Numbers above gintClass are outside the array ReDim'd in frmJohoV_Paint.
        If lngNO > gintClass Then Exit Sub                  '自分の存在している構造体の位置だけ表示というルール

        On Error Resume Next
        ' From here on, On Error Resume Next means a failing statement is skipped and drawing goes
        ' on.
        If Picture1(lngNO).Visible = False Or fonSZ = 0 Then Exit Sub               '手抜き、たぶん表示されていない

        If isBusy Then Exit Sub
        isBusy = True                                'ビジー

        ' ClsP runs on the box before Graphics.FromImage reads the box's Image.
        ClsP(Picture1(lngNO))                       'クリア

        Dim objGraphicClass As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(lngNO).Image)  'オブジェクトの場所を指定する

        ' With the colour flag set, the text uses the entity's own OLE colour; otherwise it uses
        ' colour 0.
        If gintCColorFlg > 0 Then
            Picture1(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(lngNO).lngColor)                    '文字色変更
        Else
            Picture1(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)       '文字色変更
        End If
        Dim msg As String = ""
        Dim wkGRGR As Integer
        Dim wkss1 As Integer, wkKK1 As Integer, wkss2 As Integer, wkKK2 As Integer
        ' The sign of fCJcheck's result picks the state. Positive gives one warning colour with a
        ' too-many-lessons message. Negative gives another colour with a free-time message. Zero
        ' gives plain grey with no message.
        wkGRGR = fCJcheck(lngNO, wkss1, wkss2, wkKK1, wkKK2)
        If wkGRGR > 0 Then
            Picture1(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)         '背景色
            msg = "　授業過多"
            Me.ToolTip1.SetToolTip(Picture1(lngNO), "授業可能な時間数より登録されている授業が多くあります")
        Else
            If wkGRGR < 0 Then
                Picture1(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)         '背景色
                msg = "　空き時間あり"
                Me.ToolTip1.SetToolTip(Picture1(lngNO), "授業の登録数が授業可能な時間数より少なくなっています")
            Else
                Picture1(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)     '背景色
            End If
        End If

        Picture1(lngNO).Font = CFontSize(Picture1(lngNO).Font, fonSZ)

        'コマ内部
        wkF = 0
        wkF1 = 0
        PSTRMaker(wkF, wkF1, Picture1(lngNO).Font, Picture1(lngNO).ForeColor, objGraphicClass, Trim(Class_Renamed(lngNO).strName) & msg)        'コマ内部の文字


        ' This tooltip replaces any set above, because SetToolTip keeps one text per control.
        If wkss1 < 5 And wkKK1 > 20 Then
            Me.ToolTip1.SetToolTip(Picture1(lngNO), "選択・合同・展開・ＴＴ授業の割合が多いため入りにくくなっています")
        End If

        If pXX > pYY Then
            dx = pYY / 3
            dxs = dx / 2
        Else
            dx = pXX / 3
            dxs = dx / 2
        End If
        If dxs < 1 Then dxs = 1    'Y      '時間割の時限の間隔   ポイントの集まった所
        If dx < 2 Then dx = 2       'X      '時間割の曜日数   ポイントの集まった所

        ' Each day is a column of cells and each hour a row, with rows starting below the name
        ' band.
        For ix = 1 To gintDay                               'ｘ軸
            ' Class tiles indent each column by 10% of the pitch. The other painters start at
            ' pXX*(ix-1).
            wkX1 = pXX * (ix - 1) + pXX * 0.1
            For jx = 1 To gintHour
                wkY2 = pYY * (jx - 1) + fonSZW * 1.333                          'コマの表示位置 y軸
                ' The cell's symbol defaults to the entity's iNM value, and intHOPT(1) may
                ' override it below.
                KNO = Class_Renamed(lngNO).iOPT.iNM(ix, jx)                     '初期化
                ' Override table: 0 to 3 and any value not listed keep the default. 10, 20, 30 and
                ' 40 map to 2, 6, 3 and 4. 11-13, 21-23, 31-33 and 41-43 map to 58, 62, 59 and 60.
                ' 90/91 maps to 41 and 99 to 49. Example: 22 gives KNO 62, so ClsO(62) is drawn.
                Select Case InClass2(lngNO).DDHH(ix, jx).intHOPT(1)
                    Case 0, 1, 2, 3
                        'なにもしない
                    Case 10
                        KNO = 2
                    Case 11, 12, 13
                        KNO = 58
                    Case 20
                        KNO = 6
                    Case 21, 22, 23
                        KNO = 62
                    Case 30
                        KNO = 3
                    Case 31, 32, 33
                        KNO = 59
                    Case 40
                        KNO = 4
                    Case 41, 42, 43
                        KNO = 60
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                End Select
                ' Draws the chosen ClsO symbol at the cell's origin, sized pX by pY.
                PRcaMaker(ClsO(KNO), objGraphicClass, wkX1, wkY2, pX, pY)    '基本図の表示
            Next
        Next
        ' The Graphics from FromImage is released before the busy flag clears.
        objGraphicClass.Dispose()
        isBusy = False                                'ビジー解除
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the detail form for a room tile, the same way as the class tile, using gintRNO,
    ''' frmRoomS and lblRoom.
    ''' </summary>
    Private Sub Picture2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)

        If isBusy Then Exit Sub
        isBusy = True
        Err.Clear()

        ' gintRNO is set before either branch.
        gintRNO = lngNO
        Me.WindowState = 0
        For Each objForm As Object In mdi2019.MdiChildren                 '子フォームオブジェクトの設定
            If "frmRoomS" = objForm.Name Then
                If Val(objForm.lblRoom.Text) = lngNO Then
                    objForm.Show()                    '表示
                    objForm.WindowState = 0          '元のサイズに戻す
                    objForm.BringToFront()              '前面に表示
                    isBusy = False
                    Exit Sub
                End If
            End If
        Next

        ' When no open frmRoomS shows this number, a new one is opened.
        Dim frm As New frmRoomS
        frm.Show()                      '表示
        frm.BringToFront()              '前面に表示
        isBusy = False

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Draws a room tile. Unlike the class tile, only a positive check result is flagged, and
    ''' columns have no 10% indent.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)
        Dim ix As Integer
        Dim jx As Integer
        Dim KNO As Integer
        Dim dx As Integer
        Dim dxs As Integer
        Dim wkGRGR As Integer
        Dim wkss1 As Integer, wkKK1 As Integer, wkss2 As Integer, wkKK2 As Integer

        ' Numbers above gintRoom are outside the array.
        If lngNO > gintRoom Then Exit Sub                  '自分の存在している構造体の位置だけ表示というルール

        On Error Resume Next
        If Picture2(lngNO).Visible = False Or fonSZ = 0 Then Exit Sub               '手抜き、たぶん表示されていない

        ClsP(Picture2(lngNO))                       'クリア

        Dim objGraphicRoom As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture2(lngNO).Image)  'オブジェクトの場所を指定する

        If gintRColorFlg > 0 Then
            Picture2(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(lngNO).lngColor)                     '文字色変更
        Else
            Picture2(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)       '文字色変更
        End If
        Dim msg As String = ""
        ' Only a positive result changes the colour and adds the message; zero and negative both
        ' give grey.
        wkGRGR = fRJcheck(lngNO, wkss1, wkKK2, wkKK1, wkss2)
        If wkGRGR > 0 Then
            Picture2(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)         '背景色
            msg = "　授業過多"
            Me.ToolTip1.SetToolTip(Picture2(lngNO), "配置可能な時間数より登録されている授業が多くあります")
        Else
            Picture2(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)         '背景色
        End If

        Picture2(lngNO).Font = CFontSize(Picture2(lngNO).Font, fonSZ)

        'コマ内部
        Dim wkF As Single = 0
        Dim wkF1 As Single = 0
        PSTRMaker(wkF, wkF1, Picture2(lngNO).Font, Picture2(lngNO).ForeColor, objGraphicRoom, Trim(Room(lngNO).strName) & msg)        'コマ内部の文字

        If pXX > pYY Then
            dx = pYY / 3
            dxs = dx / 2
        Else
            dx = pXX / 3
            dxs = dx / 2
        End If
        If dxs < 1 Then dxs = 1    'Y      '時間割の時限の間隔（定数化）   ポイントの集まった所
        If dx < 2 Then dx = 2       'X      '時間割の曜日数   ポイントの集まった所

        For ix = 1 To gintDay                               'ｘ軸
            For jx = 1 To gintHour
                ' Same default and override table as the class tile, read from Room and InRoom2.
                KNO = Room(lngNO).iOPT.iNM(ix, jx)          '初期化
                Select Case InRoom2(lngNO).DDHH(ix, jx).intHOPT(1)
                    Case 0, 1, 2, 3
                        'なにもしない
                    Case 10
                        KNO = 2
                    Case 11, 12, 13
                        KNO = 58
                    Case 20
                        KNO = 6
                    Case 21, 22, 23
                        KNO = 62
                    Case 30
                        KNO = 3
                    Case 31, 32, 33
                        KNO = 59
                    Case 40
                        KNO = 4
                    Case 41, 42, 43
                        KNO = 60
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                End Select
                ' The y offset adds the name band height, fonSZW * 1.333 pixels.
                PRcaMaker(ClsO(KNO), objGraphicRoom, pXX * (ix - 1), pYY * (jx - 1) + fonSZW * 1.333F, pX, pY)       '基本図の表示
            Next
        Next
        objGraphicRoom.Dispose()

        isBusy = False                                'ビジー解除
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the detail form for a teacher tile, using gintTNO, frmTeachS and LblTeach. Errors jump
    ''' to L0.
    ''' </summary>
    Private Sub Picture3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)
        On Error GoTo L0

        If isBusy Then Exit Sub
        isBusy = True
        Err.Clear()

        ' gintTNO is set before either branch.
        gintTNO = lngNO
        Me.WindowState = 0
        For Each objForm As Object In mdi2019.MdiChildren                 '子フォームオブジェクトの設定
            If "frmTeachS" = objForm.Name Then
                If Val(objForm.LblTeach.Text) = lngNO Then
                    objForm.Show()                    '表示
                    objForm.WindowState = 0          '元のサイズに戻す
                    objForm.BringToFront()              '前面に表示
                    isBusy = False
                    Exit Sub
                End If
            End If
        Next

        ' When no open frmTeachS shows this number, a new one is opened.
        Dim frm As New frmTeachS
        frm.Show()                      '表示
        frm.BringToFront()              '前面に表示
        isBusy = False

        Err.Clear()
        System.Windows.Forms.Application.DoEvents()

        Exit Sub
' Error path: clears the busy flag so later double-clicks work, then reports low memory or disk
' space.
L0:
        isBusy = False
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()                                     'エラーをクリア
        ' Resume ends the error state and continues at L1, where the message box is shown.
        Resume L1
L1:
        MsgBox("メモリまたはディスク容量が不足してきました", , "システムリソース不足")
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Draws a teacher tile. Number 0 is skipped along with anything above gintTeach.
    ''' </summary>
    Private Sub Picture3_Paint(ByVal eventSender As System.Object)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)
        Dim ix As Integer
        Dim jx As Integer
        Dim KNO As Integer
        Dim dx As Integer
        Dim dxs As Integer
        Dim wkss1 As Integer, wkKK1 As Integer, wkss2 As Integer, wkKK2 As Integer
        If lngNO > gintTeach Or lngNO = 0 Then Exit Sub                  '自分の存在している構造体の位置だけ表示というルール

        On Error Resume Next

        If Picture3(lngNO).Visible = False Or fonSZ = 0 Then Exit Sub

        If isBusy Then Exit Sub
        isBusy = True

        ClsP(Picture3(lngNO))                       'クリア

        Dim objGraphicTeach As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture3(lngNO).Image)  'オブジェクトの場所を指定する

        If gintTColorFlg > 0 Then
            Picture3(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(lngNO).lngColor)                    '文字色変更
        Else
            Picture3(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)                      '文字色変更
        End If
        Dim msg As String = ""
        Dim wkGRGR As Integer = fTJcheck(lngNO, wkss1, wkss2, wkKK1, wkKK2)
        ' The warning colour appears when the check result is above -gintDay and its negation does
        ' not exceed Int(wkKK1/gintHour + 0.9). Example: gintDay 5, gintHour 6, wkKK1 14 gives a
        ' limit of Int(3.23) = 3. A result of -4 stays grey, -2 or any positive value is flagged,
        ' and -5 is grey.
        If wkGRGR > (-1) * gintDay Then
            If -wkGRGR > Int(wkKK1 / gintHour + 0.9) Then
                Picture3(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)         '背景色
            Else
                Picture3(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)         '背景色
                msg = "　持ち時間多い"
                Me.ToolTip1.SetToolTip(Picture3(lngNO), "授業の持ち時間が多いため入りにくくなっています")
            End If
        Else
            Picture3(lngNO).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)         '背景色
        End If

        Picture3(lngNO).Font = CFontSize(Picture3(lngNO).Font, fonSZ)

        'コマ内部
        Dim wkF As Single = 0
        Dim wkF1 As Single = 0
        PSTRMaker(wkF, wkF1, Picture3(lngNO).Font, Picture3(lngNO).ForeColor, objGraphicTeach, Trim(Teach(lngNO).strName) & msg)        'コマ内部の文字

        ' Later tooltips replace earlier ones, so the last matching condition decides the text.
        If wkss1 < 5 And wkKK1 > 20 Then
            Me.ToolTip1.SetToolTip(Picture3(lngNO), "選択・合同・展開・ＴＴ授業の割合が多いため入りにくくなっています")
        End If
        ' The combined message applies when wkss1 is at most 5 and the result is between -gintDay
        ' and 0.
        If wkss1 <= 5 And wkGRGR <= 0 And Math.Abs(wkGRGR) <= gintDay Then
            Me.ToolTip1.SetToolTip(Picture3(lngNO), "選択・合同・展開・ＴＴ授業の割合が多く、授業の持ち時間が多いために入りにくくなっています。")
        End If

        If pXX > pYY Then
            dx = pYY / 3
            dxs = dx / 2
        Else
            dx = pXX / 3
            dxs = dx / 2
        End If
        If dxs < 1 Then dxs = 1    'Y      '時間割の時限の間隔   ポイントの集まった所
        If dx < 2 Then dx = 2       'X      '時間割の曜日数   ポイントの集まった所

        For ix = 1 To gintDay                               'ｘ軸
            For jx = 1 To gintHour
                ' The teacher's own iNM values 90/91 and 99 are first mapped to 41 and 49, and
                ' others are used as they are. The intHOPT(1) table below can still override them.
                Select Case Teach(lngNO).iOPT.iNM(ix, jx)
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                    Case Else
                        KNO = Teach(lngNO).iOPT.iNM(ix, jx)     '初期化
                End Select
                Select Case InTeach2(lngNO).DDHH(ix, jx).intHOPT(1)
                    Case 0, 1, 2, 3
                        'なにもしない
                    Case 10
                        KNO = 2
                    Case 11, 12, 13
                        KNO = 58
                    Case 20
                        KNO = 6
                    Case 21, 22, 23
                        KNO = 62
                    Case 30
                        KNO = 3
                    Case 31, 32, 33
                        KNO = 59
                    Case 40
                        KNO = 4
                    Case 41, 42, 43
                        KNO = 60
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                End Select
                ' The position formula is the same as for room tiles.
                PRcaMaker(ClsO(KNO), objGraphicTeach, pXX * (ix - 1), pYY * (jx - 1) + fonSZW * 1.333F, pX, pY)      '基本図の表示
            Next jx
        Next ix
        objGraphicTeach.Dispose()
        isBusy = False                                'ビジー解除
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the detail form for a lesson tile, using gintLNO, frmLessonS and lblLesson.
    ''' </summary>
    Private Sub Picture4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)

        If isBusy Then Exit Sub
        isBusy = True
        Err.Clear()

        ' gintLNO is set before either branch.
        gintLNO = lngNO
        Me.WindowState = 0
        For Each objForm As Object In mdi2019.MdiChildren                 '子フォームオブジェクトの設定
            If "frmLessonS" = objForm.Name Then
                If Val(objForm.lblLesson.Text) = lngNO Then
                    objForm.Show()                    '表示
                    objForm.WindowState = 0          '元のサイズに戻す
                    objForm.BringToFront()              '前面に表示
                    isBusy = False
                    Exit Sub
                End If
            End If
        Next

        ' When no open frmLessonS shows this number, a new one is opened.
        Dim frm As New frmLessonS
        frm.Show()                      '表示
        frm.BringToFront()              '前面に表示
        isBusy = False

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Draws a lesson tile. It has no check call, so there is no warning colour, message or
    ''' tooltip. Number 0 and numbers above gintLesson are skipped.
    ''' </summary>
    Private Sub Picture4_Paint(ByVal eventSender As System.Object)
        Static isBusy As Boolean
        Dim lngNO As Integer = CType(eventSender.Tag, Integer)
        Dim ix As Integer
        Dim jx As Integer
        Dim KNO As Integer
        Dim dx As Integer
        Dim dxs As Integer
        If lngNO > gintLesson Or lngNO = 0 Then Exit Sub                  '自分の存在している構造体の位置だけ表示というルール

        On Error Resume Next
        If Picture4(lngNO).Visible = False Or fonSZ = 0 Then Exit Sub

        If isBusy Then Exit Sub
        isBusy = True

        ClsP(Picture4(lngNO))                       'クリア

        Dim objGraphiclesson As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture4(lngNO).Image)  'オブジェクトの場所を指定する
        If gintLColorFlg > 0 Then
            Picture4(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lngNO).lngColor)                    '文字色変更
        Else
            Picture4(lngNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)                     '文字色変更
        End If

        Picture4(lngNO).Font = CFontSize(Picture4(lngNO).Font, fonSZ)

        'コマ内部
        Dim wkF As Single = 0
        Dim wkF1 As Single = 0
        PSTRMaker(wkF, wkF1, Picture4(lngNO).Font, Picture4(lngNO).ForeColor, objGraphiclesson, Trim(Lesson(lngNO).strName))        'コマ内部の文字

        If pXX > pYY Then
            dx = pYY / 3
            dxs = dx / 2
        Else
            dx = pXX / 3
            dxs = dx / 2
        End If
        If dxs < 1 Then dxs = 1    'Y      '時間割の時限の間隔   ポイントの集まった所
        If dx < 2 Then dx = 2       'X      '時間割の曜日数   ポイントの集まった所

        For ix = 1 To gintDay                               'ｘ軸
            For jx = 1 To gintHour
                ' Like teachers, the lesson's iNM values 90/91 and 99 become 41 and 49 before the
                ' intHOPT(1) override.
                Select Case Lesson(lngNO).iOPT.iNM(ix, jx)
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                    Case Else
                        KNO = Lesson(lngNO).iOPT.iNM(ix, jx)     '初期化
                End Select
                Select Case InLesson2(lngNO).DDHH(ix, jx).intHOPT(1)
                    Case 0, 1, 2, 3
                        'なにもしない
                    Case 10
                        KNO = 2
                    Case 11, 12, 13
                        KNO = 58
                    Case 20
                        KNO = 6
                    Case 21, 22, 23
                        KNO = 62
                    Case 30
                        KNO = 3
                    Case 31, 32, 33
                        KNO = 59
                    Case 40
                        KNO = 4
                    Case 41, 42, 43
                        KNO = 60
                    Case 90, 91
                        KNO = 41
                    Case 99
                        KNO = 49
                End Select
                ' Draws each cell at the same offsets the room and teacher tiles use.
                PRcaMaker(ClsO(KNO), objGraphiclesson, pXX * (ix - 1), pYY * (jx - 1) + fonSZW * 1.333F, pX, pY)       '基本図の表示
            Next jx
        Next ix
        objGraphiclesson.Dispose()
        isBusy = False                                'ビジー解除
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes the boxes still on the form once it has closed.
    ''' </summary>
    Private Sub frmJohoV_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'ピクチャーボックスの削除
        Array.ForEach(Picture1, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture2, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture3, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
        Array.ForEach(Picture4, Sub(pbox) If Me.Contains(pbox) Then pbox.Dispose())
    End Sub
End Class
