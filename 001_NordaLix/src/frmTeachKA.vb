' Shows one tile per teacher, pages through the tiles and toggles each teacher's forbidden
' half-days. Load, Resize and frmTeachKA_Paint share one layout calculation: XX columns by yy rows
' fit in the form, Pcount = XX*yy tiles form a page, and CurPoint is the first teacher on that
' page. Picture1_Paint draws a tile with the teacher name and, for each day, a morning and an
' afternoon rectangle coloured from the Teach and InTeach2 data. A left click on a rectangle calls
' sKinseiCHG to flip that half-day, then repaints. Any other click on a tile opens the detail
' form. Closing saves the tile and form sizes.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports system.diagnostics
Friend Class frmTeachKA
    Inherits System.Windows.Forms.Form
    Dim XX As Integer 'リサイズ用スクロール単位
    ''' <summary>
    ''' Number of tiles shown per page, always XX * yy after a layout pass.
    ''' </summary>
    Dim Pcount As Integer
    ''' <summary>
    ''' Number of tile rows that fit in the form height; it is forced to at least 1.
    ''' </summary>
    Dim yy As Integer
    ''' <summary>
    ''' One-based index of the first teacher on the current page. Layout passes snap it to a page
    ''' boundary (1, Pcount+1, 2*Pcount+1, ...).
    ''' </summary>
    Private CurPoint As Integer
    Private modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Font size for the tile name. The derived sizes below are computed from it, and zooming
    ''' changes it by whole steps.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' Name row height. The day rectangles are drawn below this offset, and clicks are hit-tested
    ''' below it.
    ''' </summary>
    Dim fonSZW As Single
    ''' <summary>
    ''' Width and height of each drawn half-day rectangle. These are 82% of the cell pitch held in
    ''' pXX and pYY, which leaves a gap between cells.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    ''' <summary>
    ''' Horizontal pitch of one day column and vertical pitch of one half-day row, in tile pixels.
    ''' </summary>
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer
    ''' <summary>
    ''' Becomes True only at the end of Load, so Resize does no tile layout while Load is still
    ''' building the controls.
    ''' </summary>
    Private sFin As Boolean = False

    ''' <summary>
    ''' Toggles the forbidden mark (value 90) for hours iST..iED of day iD for teacher TT. If any
    ''' hour in the range is already 90, the whole range is reset to the default values in
    ''' gintKihon. Otherwise every hour is set to 90. The exception is an hour where InTeach shows
    ''' an assigned entry (intNum(0) &gt; 0): that hour is marked only when Check1 is checked, and
    ''' then TsjOut is also called for it.
    ''' </summary>
    Private Sub sKinseiCHG(ByRef iST As Integer, ByRef iED As Integer, _
    ByRef TT As Integer, ByRef iD As Integer)
        Dim clrFLG As Integer
        Dim i As Integer
        clrFLG = 0
        ' The first pass only checks whether the range already holds a mark. That result decides
        ' between setting and clearing, so a partly marked half-day is cleared rather than
        ' completed.
        For i = iST To iED
            If Teach(TT).iOPT.iNM(iD, i) = 90 Then
                clrFLG = 1: Exit For
            End If
        Next i
        If clrFLG = 0 Then
            For i = iST To iED
                If InTeach(TT).DDHH(iD, i).intNum(0) > 0 Then
                    If Check1.CheckState = CheckState.Checked Then
                        Teach(TT).iOPT.iNM(iD, i) = 90
                        TsjOut(TT, iD, i, 2)
                    End If
                Else
                    Teach(TT).iOPT.iNM(iD, i) = 90
                End If
            Next i
        Else
            For i = iST To iED
                Teach(TT).iOPT.iNM(iD, i) = gintKihon.iNM(iD, i)
            Next i
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        '閉じるコマンドボタン クリックイベント
        On Error Resume Next
        Me.Close()

    End Sub

    ''' <summary>
    ''' Handles the four paging and zoom buttons; the button index comes from its Tag. 0 moves
    ''' forward one page, 1 moves back one page, 3 shrinks the tiles and 2 enlarges them. Each
    ''' branch finishes with frmTeachKA_Paint, which lays the tiles out again.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Command3_0.Click, _Command3_1.Click, _Command3_2.Click, _Command3_3.Click
        Dim Index As Integer = eventSender.Tag
        Dim pp As Object
        On Error Resume Next
        Select Case Index
            Case 0
                ' Moves forward only while the next page would still start at or before the last
                ' teacher.
                If CurPoint + Pcount <= gintTeach Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each pp In Picture1
                        Next
                    End If
                    CurPoint = CurPoint + Pcount
                    frmTeachKA_Paint(Me)
                End If

            Case 1
                If CurPoint > 1 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each pp In Picture1
                        Next
                    End If
                    CurPoint = CurPoint - Pcount
                    ' Stepping back is clamped to the first page. Paint then snaps CurPoint to a
                    ' page boundary anyway.
                    If CurPoint < 1 Then CurPoint = 1
                    frmTeachKA_Paint(Me)
                End If
            Case 3 '縮小
                ' The tile size is rebuilt from fonSZ: width = gintDay*20*fonSZ and height =
                ' 60*fonSZ. Paint then derives fonSZ back from these values, so it comes out
                ' unchanged. For example, gintDay=5 and fonSZ=6 give 600 by 360, and 600/20/5 = 6.
                If fonSZ > 2 Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each pp In Picture1
                        Next
                    End If
                    fonSZ = fonSZ - 1
                    ViewXpTK = gintDay * 20 * fonSZ
                    ViewYpTK = 40 * fonSZ + 20 * fonSZ
                    frmTeachKA_Paint(Me)
                End If
            Case 2 '拡大
                ' Enlarging is allowed only while the new tile width stays below the main window
                ' width on the same times-15 scale.
                If gintDay * 20 * (fonSZ + 2) < 15 * mdi2019.Width Then
                    If gintTeach > 0 And gintTeach > Pcount Then
                        For Each pp In Picture1
                        Next
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpTK = gintDay * 20 * fonSZ
                    ViewYpTK = 40 * fonSZ + 20 * fonSZ
                    frmTeachKA_Paint(Me)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Creates the control arrays, restores the saved sizes, computes the layout and places the
    ''' tiles of the first page. It then registers the click handlers and shows the one-time guide
    ''' text. The form stays disabled until all of this is done.
    ''' </summary>
    Private Sub frmTeachKA_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim Cnt As Integer
        Cnt = 0
        Command3 = New Button() {_Command3_0, _Command3_1, _Command3_2, _Command3_3}
        Picture1 = New PictureBox() {_Picture1_0}
        Picture1(0).Visible = False
        Me.Enabled = False
        Me.Height = 386.6666666666667 / GSngSysFntHRatio
        Me.Width = 540.0 / GSngSysFntHRatio
        ' From here on the code uses Picture1(1)..Picture1(gintTeach), with Picture1(0) kept
        ' hidden. The handlers set up below read each box's Tag as the teacher index.
        PictureBoxARM(Picture1, gintTeach, False)
        gTeachAFLG = 1
        modeFLG = 0 : updateFLG = 0 : popupMODE = 0
        CurPoint = 1
        sfrmEnableALLnMe(Me, False)
        Picture1(0).Refresh()
        On Error GoTo ERR_Renamed
        ' Saved sizes are stored 15 times larger than control pixels, and multiplying by 0.0666…
        ' (1/15) converts them back. A zero means nothing was saved, so the default 540 by 386.67
        ' size is used.
        If ViewXFTK = 0 Then
            Me.Height = 386.6666666666667 / GSngSysFntHRatio
            Me.Width = 540.0 / GSngSysFntHRatio
        Else
            Me.Width = 0.06666666666666667 * ViewXFTK
            Me.Height = 0.06666666666666667 * ViewYFTK
        End If
        ' Default tile size when none was saved: 130 per day wide and 410 high, on the same
        ' times-15 scale.
        If ViewXpTK = 0 Then ViewXpTK = gintDay * 130 : ViewYpTK = 410
        ' Columns = whole tiles (each with a 5% gap) that fit in the client width after a margin.
        ' For example, Width 540 at ratio 1 gives 8100, and (8100-60)/(650*1.05) = 11.78, which
        ' becomes 11 columns for 5 days. The rows use an 820 top margin here, but Paint and Resize
        ' use 1120.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 822)
            yy = 1
        End If
        ' The font size is limited by both width (20 units per day) and height (two lines of 20).
        ' For a 650 by 410 tile with 5 days that is min(6.5, 10.25) = 6.5. So fonSZW = 7.5, pXX =
        ' (650-80)/5/15 = 7.6 and pX = 6.232.
        fonSZ = ViewXpTK / 20 / gintDay
        If fonSZ > ViewYpTK / 20 / 2 Then fonSZ = ViewYpTK / 20 / 2
        fonSZW = fonSZ + 1
        pX = (ViewXpTK - 80) / gintDay * 0.82 / 15
        pXX = (ViewXpTK - 80) / gintDay / 15
        pY = ((ViewYpTK - fonSZW * 15 - 80) / 2) * 0.82 / 15
        pYY = ((ViewYpTK - fonSZW * 15 - 80) / 2) / 15
        Pcount = (XX * yy)
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                ' Only the first page and one more box are sized here. Tiles beyond that get their
                ' size later, in Paint or Resize.
                If i > Pcount + 1 Then GoTo r1
                Picture1(i).Width = 0.06666666666666667 * (ViewXpTK)
                Picture1(i).Height = 0.06666666666666667 * (ViewYpTK)
                If i >= CurPoint And i < CurPoint + Pcount Then
                    ' Tile i sits in column (i-1) Mod XX and row (i-1)\XX. For example, with XX =
                    ' 11, tile 13 is in column 1, row 1, which gives Left (682.5+10)/15 ≈ 46 and
                    ' Top (430.5+780)/15 ≈ 81.
                    Picture1(i).Left = 0.06666666666666667 * (((i - 1) Mod XX) * ViewXpTK * 1.05 + 10)
                    Picture1(i).Top = 0.06666666666666667 * (Int((i - 1) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(i).Visible = True : Call Picture1_Paint(Picture1(i))
                Else
                    Picture1(i).Visible = False
                End If
r1:         Next i
        End If
        PicHelp_Paint()
        Controls.AddRange(Picture1)

        Handlers.ControlDoubleClick(Picture1, AddressOf Picture1_DoubleClick)
        Handlers.ControlMouseUp(Picture1, AddressOf Picture1_MouseUp)

        sfrmEnableALLnMe(Me, True)
        Me.Enabled = True
        ' The guide text is shown only the first time the form opens, because MESfrmTeachKA is set
        ' to 1 afterwards.
        If MESfrmTeachKA = 0 Then
            gstrGuideMES(1) = "先生の禁制時間を半日あるいは一日単位で設定、変更します。" & vbCr & vbCr & "タイル表示の明細部分をクリックして修正したり、" & vbCr & "名称をダブルクリックして詳細設定のウインドウを開いて編集できます"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmTeachKA = 1
        End If
        sFin = True
        Exit Sub

ERR_Renamed:
        Select Case Err.Number
            ' Error 7 is the runtime's out-of-memory error. Resume retries the same statement, up
            ' to six times; on the seventh failure the form shows a message and closes.
            Case 7 '' メモリーエラーの場合
                If Cnt > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                Cnt += 1
                Err.Clear()
                Resume
            Case Else
        End Select

        ' Any other load error is reported and skipped, and loading continues with the next
        ' statement.
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub

    ''' <summary>
    ''' Recomputes the whole layout from the current form size and tile size, hides every box, then
    ''' places and redraws only the tiles of the current page. It is called directly after paging
    ''' and zooming. It does nothing once FormClosing has set XX to 0, and nothing while the form is
    ''' minimized.
    ''' </summary>
    Public Sub frmTeachKA_Paint(ByVal eventSender As Object)
        Dim i As Integer
        Dim pp As Object

        'クライアント領域を再描画
        'ドキュメントが非表示の場合は処理を行わない
        If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then Exit Sub
        '=============================================
        'メニューとツールバーを使用不可にし, レイアウト変更前の準備を行う
        sfrmEnableALLnMe(Me, False)
        '=============================================
        If gintDAME = 0 Then gintDAME = 2
        ' Same calculation as in Load, but with a 1120 top margin. If not even one tile fits, the
        ' form is grown to fit one, so XX and yy are never 0 afterwards.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
        yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 1120)
            yy = 1
        End If
        fonSZ = ViewXpTK / 20 / gintDay
        If fonSZ > ViewYpTK / 20 / 2 Then fonSZ = ViewYpTK / 20 / 2
        fonSZW = fonSZ + 1
        pX = (ViewXpTK - 80) / gintDay * 0.82 / 15
        pXX = (ViewXpTK - 80) / gintDay / 15
        pY = ((ViewYpTK - fonSZW * 15 - 80) / 2) * 0.82 / 15
        pYY = ((ViewYpTK - fonSZW * 15 - 80) / 2) / 15
        Pcount = (XX * yy)
        ' Snaps CurPoint to the start of its page. For example, Pcount = 6 and CurPoint = 10 give
        ' Int(9/6)*6+1 = 7.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        ' After a zoom-out the page can start past the last teacher; the form then returns to the
        ' first page.
        If CurPoint > gintTeach Then CurPoint = 1
        If gintTeach > 0 Then
            For Each pp In Picture1
                pp.Visible = False
            Next
        End If
        On Error GoTo ERR_Renamed
        If gintTeach > 0 Then
            For i = 1 To gintTeach
                If i >= CurPoint And i < CurPoint + Pcount Then
                    Picture1(i).Width = 0.06666666666666667 * (ViewXpTK)
                    Picture1(i).Height = 0.06666666666666667 * (ViewYpTK)
                    Picture1(i).Left = 0.06666666666666667 * (((i - 1) Mod XX) * ViewXpTK * 1.05 + 10)
                    ' Taking the row from (i-1) Mod Pcount puts every page's first tile in the top
                    ' row.
                    Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                    Picture1(i).Visible = True : Call Picture1_Paint(Picture1(i))
                Else
                    Picture1(i).Visible = False
                End If
            Next i
        End If
        PicHelp_Paint()
        Err.Clear()
        On Error Resume Next
        sfrmEnableALLnMe(Me, True)
        ' gintDAME is cleared only if this call set it, so a value of 2 set elsewhere before the
        ' call is not lost.
        If gintDAME = 2 Then gintDAME = 0
        Exit Sub
ERR_Renamed:
        If Err.Number = 340 Then Resume Next
        Resume Next
    End Sub

    ''' <summary>
    ''' Stretches the legend frame with the form, then repeats the layout pass. Only tiles that have
    ''' no image yet are redrawn; the others are just moved, which keeps resizing cheap.
    ''' </summary>
    Private Sub frmTeachKA_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        Dim i As Integer
        If 15 * Me.Width > 3200 Then
            Frame1.Width = 0.06666666666666667 * (15 * Me.Width - 2820)
        End If
        If sFin = True Then
            XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpTK * 1.05))
            yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpTK * 1.05))
            If XX = 0 Then
                Me.Width = 0.06666666666666667 * (ViewXpTK * 1.05)
                XX = 1
            End If
            If yy = 0 Then
                Me.Height = 0.06666666666666667 * (ViewYpTK * 1.05 + 1120)
                yy = 1
            End If
            Pcount = (XX * yy)
            If Pcount > 1 Then
                CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
            End If
            If CurPoint > gintTeach Then CurPoint = 1
            If gintTeach > 0 Then
                For i = 1 To gintTeach
                    If i >= CurPoint And i < CurPoint + Pcount Then
                        Picture1(i).Width = 0.06666666666666667 * (ViewXpTK)
                        Picture1(i).Height = 0.06666666666666667 * (ViewYpTK)
                        Picture1(i).Left = 0.06666666666666667 * (((i - 1) Mod XX) * ViewXpTK * 1.05 + 10)
                        Picture1(i).Top = 0.06666666666666667 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpTK * 1.05 + 780 / GSngSysFntHRatio)
                        Picture1(i).Visible = True
                        If Picture1(i).Image Is Nothing Then
                            Call Picture1_Paint(Picture1(i))
                        End If
                    Else
                        Picture1(i).Visible = False
                    End If
                Next i
            End If
            PicHelp_Paint()
        End If
    End Sub


    Private Sub frmTeachKA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '×ボタンでウィンドウを閉じようとする前に発生する
        On Error Resume Next
        ' The window is put back to normal first, so the size saved below is the normal size and
        ' not the minimized or maximized one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        gTeachAFLG = 0
        Dim pp As Object
        On Error Resume Next
        ' Detail windows left open for this form are closed together with it.
        For Each pp In mdi2019.MdiChildren
            If "frmTeachS" = pp.Name Then
                pp.Close()
            End If
        Next
        Err.Clear()
        ViewXFTK = 15 * Me.Width : ViewYFTK = 15 * Me.Height
        ' The tile and form sizes are kept with SaveSetting under the application key "nordaLixT",
        ' section "SIZE". Load reads them back through ViewXpTK and the related values.
        SaveSetting("nordaLixT", "SIZE", "ViewXpTK", ViewXpTK)
        SaveSetting("nordaLixT", "SIZE", "ViewYpTK", ViewYpTK)
        SaveSetting("nordaLixT", "SIZE", "ViewXFTK", ViewXFTK)
        SaveSetting("nordaLixT", "SIZE", "ViewYFTK", ViewYFTK)
        ' XX = 0 makes any later frmTeachKA_Paint call exit at once.
        XX = 0
    End Sub

    ''' <summary>
    ''' Draws the legend on PicHelp: three lines of text and the colour swatches, using the same
    ''' ClsO colour indexes the tiles use.
    ''' </summary>
    Private Sub PicHelp_Paint()
        Dim fY As Single, fX As Single
        PicHelp.Width = 0.06666666666666667 * (15 * Frame1.Width - 110)
        ClsP(PicHelp)


        With PicHelp
            Dim strHelp As String
            Dim myG As Graphics = Graphics.FromImage(.BackgroundImage)
            Dim kEIphb As Single
            ' The swatch size is taken from the font size before the next line switches the font
            ' to 9 points. So the first call uses the designer font, and later calls use 9 points.
            kEIphb = PicHelp.Font.SizeInPoints * 1.333! / GSngSysFntHRatio
            PicHelp.Font = New Font(PicHelp.Font.FontFamily, 9.0!)
            fY = 2.6666667
            fX = 1.0
            strHelp = "上段＝午前" & "　" & "下段＝午後"
            Call PSTRMaker(fY, fX, .Font, .ForeColor, myG, strHelp)
            fY = 15 / 2.25 / GSngSysFntHRatio
            fX = PicHelp.Font.SizeInPoints * 1.5! / GSngSysFntHRatio
            strHelp = "　　" & "=空き " & "　　" & "=授業あり " & "　　" & "=確定あり" & "　　　　　　" & "=一部禁制 " & "　　" & "=全禁制"
            Call PSTRMaker(fY, fX, .Font, .ForeColor, myG, strHelp)
            fY = 15 / 2.25 / GSngSysFntHRatio
            fX = PicHelp.Font.SizeInPoints * 2.9! / GSngSysFntHRatio
            strHelp = "☆ 先生名クリックで詳細表示、午前・午後クリックで禁制の設定／解除"
            Call PSTRMaker(fY, fX, .Font, .ForeColor, myG, strHelp)
            ' The swatches are placed in this order along the legend line: 1, 2, 6, then 41, 42,
            ' 46 together, then 4. This matches the order of the labels drawn above.
            Call PRcaMaker(ClsO(1), myG, 9.333333333333334 / GSngSysFntHRatio, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(2), myG, 8.666666666666666 / GSngSysFntHRatio + kEIphb * 4, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(6), myG, 5.333333333333333 / GSngSysFntHRatio + kEIphb * 10, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(41), myG, 3.3333333333333335 / GSngSysFntHRatio + kEIphb * 16, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(42), myG, 4.333333333333333 / GSngSysFntHRatio + kEIphb * 17, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(46), myG, 5.866666666666666 / GSngSysFntHRatio + kEIphb * 18, kEIphb * 1.1, kEIphb, kEIphb)
            Call PRcaMaker(ClsO(4), myG, 11.333333333333334 / GSngSysFntHRatio + kEIphb * 24, kEIphb * 1.1, kEIphb, kEIphb)
            myG.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Opens the detail form for the clicked teacher. If a detail window already shows that teacher
    ''' number, it is brought to the front instead. The static busy flag ignores clicks that arrive
    ''' while a form is still being opened.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs)
        Dim Index As Integer = eventSender.Tag
        Dim ppp As Object
        Static busy As Boolean
        On Error GoTo ERR_Renamed
        If busy Then
            Exit Sub
        Else
            busy = True
        End If
        Err.Clear()
        ' gintTNO is set to the teacher index before frmTeachS is created.
        gintTNO = Index
        Me.WindowState = FormWindowState.Normal
        On Error GoTo ERR_Renamed
        For Each ppp In mdi2019.MdiChildren
            If "frmTeachS" = ppp.Name Then
                If Val(ppp.LblTeach.Text) = Index Then
                    ppp.Show()
                    ppp.WindowState = 0
                    ppp.BringToFront()
                    busy = False
                    Exit Sub
                End If
            End If
        Next

        Dim frmS As New frmTeachS()
        frmS.Show()
        frmS.BringToFront()
        busy = False
        Err.Clear()
        Exit Sub
' Any error releases the busy flag and reports a resource shortage.
ERR_Renamed:
        Err.Clear()
        Resume L1
L1:
        busy = False
        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OkOnly, "システムリソース不足")
    End Sub

    ''' <summary>
    ''' The right button opens the popup menu with this tile and page recorded in popupDEF1. The
    ''' left button toggles a half-day if the click falls inside the day grid. Otherwise, for
    ''' example on the name, the left button opens the detail form.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs)
        ' Integer division by &H100000 maps MouseButtons.Left to 1 and MouseButtons.Right to 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag
        Dim ii As Integer
        Dim xs As Integer
        Dim j As Integer
        If Button = 2 Then
            popupDEF1.popTINDEX = Index
            popupDEF1.gcurPoint = CurPoint
            mdi2019.popupTeach.Show(eventSender, X, Y)
        ElseIf Button = 1 And fonSZ > 0 Then
            Dim iXX As Integer = 0
            ' The hit area runs from the bottom of the name row down to the bottom of the
            ' afternoon rectangle. Clicks in the gap below it fall through to the detail form.
            If X >= 0 And X <= pXX * gintDay + 0 And Y >= 0 + fonSZW And Y <= pYY + pY + fonSZW Then
                TesuCNT += 1
                ItteCount += 1 : sItteT(Index)
                ' The day column comes from the pitch. For example, pXX = 7.6 and X = 20 give
                ' Int(2.63)+1 = day 3.
                xs = Int((X - 0) / pXX) + 1
                ' The lower row covers hours after the lunch break, gintHiruyasumi+1..gintHour.
                ' The upper row covers 1..gintHiruyasumi, or the whole day when gintHiruyasumi is
                ' 0.
                If Y >= pYY + fonSZW Then
                    sKinseiCHG(gintHiruyasumi + 1, gintHour, Index, xs)
                Else
                    If gintHiruyasumi > 0 Then
                        sKinseiCHG(1, gintHiruyasumi, Index, xs)
                    Else
                        sKinseiCHG(1, gintHour, Index, xs)
                    End If
                End If
                ' All open views are repainted, because the change is visible in other windows
                ' too.
                sfrmPaintALL()
            Else
                Picture1_DoubleClick(Picture1(Index), eventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one tile. It skips tiles that are hidden, out of range, or arrive while another tile
    ''' is being drawn (static sBusy). The local pX and pY here are drawing positions; the rectangle
    ''' size comes from the fields Me.pX and Me.pY.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As Object)
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim ic As Integer
        Dim pY As Single, pX As Single
        Dim CCC As Integer
        Dim CCCAM As Integer
        Dim CCCPM As Integer
        Dim optAM As Integer
        Dim optPM As Integer
        Dim cykAM As Integer
        Dim cykPM As Integer
        Dim Bon As Integer
        Dim BonY As Integer
        Static sBusy As Boolean

        If Index > gintTeach Then Exit Sub
        On Error Resume Next
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub
        If sBusy Then Exit Sub
        sBusy = True
        ClsP(Picture1(Index))
        With Picture1(Index)
            Dim myG As Graphics = Graphics.FromImage(.Image)

            If gintTColorFlg > 0 Then
                Picture1(Index).ForeColor = ColorTranslator.FromOle(Teach(Index).lngColor)
            Else
                Picture1(Index).ForeColor = ColorTranslator.FromOle(0)
            End If
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 1.333!)

            Dim fY As Single = 1.0
            Dim fX As Single = 0.0
            Dim s As String = Trim(Teach(Index).strName)
            Call PSTRMaker(fY, fX, .Font, .ForeColor, myG, s)

            ' For each day, flags are collected separately for the morning and the afternoon. The
            ' forbidden flag is set for values 90 or 91. The option flag is set for any value
            ' other than 0, 90, 91 and 99. The InTeach2 flags are set for codes in the 10s, 20s,
            ' 30s and 40s, and Bon or BonY only for the 20s and 40s.
            For j = 1 To gintDay
                pX = pXX * (j - 1) + pXX * 0.1
                CCCAM = 0 : CCCPM = 0
                optAM = 0 : optPM = 0
                cykAM = 0 : cykPM = 0
                Bon = 0 : BonY = 0
                For i = 1 To gintHour
                    CCC = Teach(Index).iOPT.iNM(j, i)
                    Select Case CCC
                        Case 0
                        ' An hour belongs to the afternoon when it is later than gintHiruyasumi.
                        ' With gintHiruyasumi = 0, every hour counts as afternoon.
                        Case 90, 91
                            If gintHiruyasumi < i Then
                                CCCPM = 1
                            Else
                                CCCAM = 1
                            End If
                        Case 99
                        Case Else
                            If gintHiruyasumi < i Then
                                optPM = 1
                            Else
                                optAM = 1
                            End If
                    End Select
                    Select Case InTeach2(Index).DDHH(j, i).intHOPT(1)
                        Case 0, 1, 2, 3
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            If gintHiruyasumi < i Then
                                cykPM = 1
                            Else
                                cykAM = 1
                            End If
                        Case 20, 21, 22, 23
                            If gintHiruyasumi < i Then
                                cykPM = 1 : BonY = 1
                            Else
                                cykAM = 1 : Bon = 1
                            End If
                        Case 40, 41, 42, 43
                            If gintHiruyasumi < i Then
                                cykPM = 1 : BonY = 1
                            Else
                                cykAM = 1 : Bon = 1
                            End If
                        Case Else
                    End Select
                Next i

                ' Colour choice: 0 for nothing, 1 for an option only, 4 for forbidden only, and 41
                ' for both. Later tests refine 1 and 41. Bon is tested before cykAM, and it leaves
                ' ic as 6 or 46, so the 2 and 42 tests no longer match. For example, an option
                ' hour with code 21 gives 6, and one with code 11 gives 2.
                pY = 1 + fonSZW
                ic = 1
                If CCCAM = 0 And optAM = 0 Then ic = 0
                If CCCAM = 0 And optAM = 1 Then ic = 1
                If CCCAM = 1 And optAM = 0 Then ic = 4
                If CCCAM = 1 And optAM = 1 Then ic = 41
                If ic = 1 And Bon = 1 Then ic = 6
                If ic = 1 And cykAM = 1 Then ic = 2
                If ic = 41 And Bon = 1 Then ic = 46
                If ic = 41 And cykAM = 1 Then ic = 42
                Call PRcaMaker(ClsO(ic), myG, pX, pY, Me.pX, Me.pY)

                ' The afternoon rectangle is one half-day pitch (pYY) below the morning one.
                pY = pYY + fonSZW + 1
                ic = 1
                If CCCPM = 0 And optPM = 0 Then ic = 0
                If CCCPM = 0 And optPM = 1 Then ic = 1
                If CCCPM = 1 And optPM = 0 Then ic = 4
                If CCCPM = 1 And optPM = 1 Then ic = 41
                If ic = 1 And BonY = 1 Then ic = 6
                If ic = 1 And cykPM = 1 Then ic = 2
                If ic = 41 And BonY = 1 Then ic = 46
                If ic = 41 And cykPM = 1 Then ic = 42
                Call PRcaMaker(ClsO(ic), myG, pX, pY, Me.pX, Me.pY)
            Next j
            myG.Dispose()
        End With
        ' updateFLG is cleared once a tile has been drawn.
        updateFLG = 0
        sBusy = False
    End Sub

    Private Sub frmTeachKA_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Running a resize pass once the form is shown lays out the tiles at the form's final
        ' size, since sFin is already True by then.
        OnResize(New EventArgs)
    End Sub

    Private Sub frmTeachKA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Each picture box in the control array is disposed when the form is closed.
        Array.ForEach(Picture1, Sub(pbox) pbox.Dispose())
    End Sub
End Class
