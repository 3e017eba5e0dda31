' Loads, lays out and redraws a scrolling grid window. Its rows are counted by gintTeach,
' gintClass or vRoomNo(0,0), depending on the Option1 choice, and it has up to Narabi columns;
' Pic1 holds the grid, Pic2 sits under Hbar, and Disp0 fills a list paged by Hbar2. Load reads the
' per-size settings from the registry under "SIZE" plus the selected Option2 index (sAA), numbers
' the time slots, builds the vRoomNo index, sizes the controls and draws once, then sets sFin.
' ReDesigner does nothing while sFin is False. After that, resizes and Option1 changes go through
' ReDesigner, which calls XYDiffReSize for cell sizes and scroll ranges, redraws each cell with
' Disp1 and saves the layout through SaveREG. Sizes and positions are stored at 15 units per pixel
' and divided by 15 when read back.
Partial Class frmTenall2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set while frmTenall2_Paint runs, so that a nested call made during Application.DoEvents
    ''' returns at once.
    ''' </summary>
    Private paintRunning As Boolean
#Region "Windows Form デザイナで生成されたコード "
    Private Sub frmTenall2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ReDim Preserve Option1(2)
        Option1(0) = _Option1_0
        Option1(1) = _Option1_1
        Option1(2) = _Option1_2

        ReDim Preserve Option2(4)
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2
        Option2(3) = _Option2_3
        Option2(4) = _Option2_4

        sNarabiSET()

        Dim y As Integer, x As Integer, NO, o, d As Integer
        ' Numbers every (day, hour) slot whose gintKihon.iNM entry is positive, in day-major
        ' order. For example, with 2 days × 3 hours and only (1,2) and (2,1) positive,
        ' gintobiNum(1,2)=1 and gintobiNum(2,1)=2, gintObiMax ends at 2, and the other slots stay
        ' 0 from the Clear.
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)

        gintObiMax = 0
        y = gintDay
        For x = 1 To y
            o = gintHour
            For NO = 1 To o

                d = 定義.gintKihon.iNM(x, NO)

                If d > 0 Then
                    '時間帯区分名が存在する
                    gintObiMax = gintObiMax + 1
                    gintobiNum(x, NO) = gintObiMax
                End If
            Next NO
        Next x

        '********************************************** 
        'ユーザー設定のタイトル変更
        '***********************************************
        For i As Integer = 1 To 4
            ' Loads a user-chosen caption for each of Option2(1..4) from the "SIZE1".."SIZE4"
            ' sections; an empty setting keeps the designer caption.
            sAA = Trim(CStr(i))
            gstrItiranSettei(i) = GetSetting(gconstRegName, "SIZE" & sAA, "SetteiName", "")
            If gstrItiranSettei(i) <> "" Then
                Option2(i).Text = gstrItiranSettei(i)
                With Option2(i)
                    ' The length tests yield 0 or -1 each, but their sum is multiplied by 0, so
                    ' the size passed is always 8.
                    .Font = FandS.CFontSize(.Font, 8 + ((Len(Trim(gstrItiranSettei(i))) > 4) + (Len(Trim(gstrItiranSettei(i))) > 6) + (Len(Trim(gstrItiranSettei(i))) > 7)) * 0)
                End With
            End If
        Next
        '********************************************

        iSizeSEL = CShort(GetSetting(gconstRegName, "SIZE", "iSizeSEL", 1))
        Option2(iSizeSEL).Enabled = False
        Option2(iSizeSEL).Checked = True
        Option2(iSizeSEL).Enabled = True

        sAA = Trim(CStr(iSizeSEL))
        iYOKOFLG = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "iYokoFLG", 0))
        BSFLG = CBool(GetSetting(gconstRegName, "SIZE" & sAA, "BSFLG", True))
        YMAX = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "YMAX", 8))
        ' Fallbacks for bad stored values: YMAX needs at least 4 rows, XMAX at least 1 column, and
        ' Hiritu falls back to 8, although its default when missing is 4.
        If YMAX <= 3 Then YMAX = 8
        XMAX = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "XMAX", 12))
        If XMAX <= 0 Then XMAX = 12
        Hiritu = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Hiritu", 4))
        If Hiritu <= 0 Then Hiritu = 8

        ' Stored bounds are 15 × pixels; multiplying by 1/15 turns them back, e.g. the default
        ' 14820 gives a width of 988.
        Me.Height = 0.06666666666666667 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE" & sAA, "TenaHei", CStr(7830))))
        Me.Width = 0.06666666666666667 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE" & sAA, "Tenawid", CStr(14820))))
        Me.Top = 0.06666666666666667 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE", "ATOP", CStr(240))))
        Me.Left = 0.06666666666666667 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE", "ALEFT", CStr(240))))
        _Check1_0.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk10", CStr(1)))
        _Check1_1.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk11", CStr(1)))
        _Check1_2.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk12", CStr(0)))
        _Check1_3.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk13", CStr(0)))
        ' Floors the restored size: a stored height of 2450 or less (about 163 px) becomes 521,
        ' and a width of 5120 or less (about 341 px) becomes 988.
        If 15 * Me.Height <= 2450 Then Me.Height = 521
        If 15 * Me.Width <= 5120 Then Me.Width = 988
        ' Ydiff here still holds its earlier value, because it is only read from the registry a
        ' few lines below.
        Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 2380 - Ydiff)
        Pic1.Width = 0.06666666666666667 * (15 * Me.Width - 650)

        Nstart = 1
        ' Flattens every room's entries into columns 1..n. Row 0 is the running sequence, row 1
        ' the room number and row 2 the entry's position in that room. vRoomNo(0,0) holds the
        ' total, e.g. rooms with intLEN 2 and 3 give columns 1..5 and (0,0)=5; it is only written
        ' when at least one entry exists.
        ReDim vRoomNo(2, 1)
        x = 0
        For y = 1 To 定義.gintRoom
            ReDim Preserve vRoomNo(2, x + 定義.Room(y).intLEN + 1)
            For NO = 1 To 定義.Room(y).intLEN
                x = x + 1
                vRoomNo(0, x) = x 'データのある部屋のためのシーケンス
                vRoomNo(1, x) = y 'データのある部屋のための部屋順序
                vRoomNo(2, x) = NO 'データのある部屋のための講師、クラス順序
                vRoomNo(0, 0) = x
            Next NO
        Next y
        ' Sums the four CheckState values, which is the count of ticked label boxes (0..4) when
        ' none is indeterminate; it divides the row height when fonts are sized.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        ' The default row height splits Pic1's client height into YMAX+1 rows, e.g. 400 / (8+1)
        ' gives 44.
        Ydiff = CInt(GetSetting(gconstRegName, "SIZE" & sAA, "Ydiff", CStr(Pic1.ClientSize.Height / (YMAX + 1.0F))))
        Xdiff = CInt(GetSetting(gconstRegName, "SIZE" & sAA, "Xdiff", CStr(Ydiff * Hiritu / 5)))
        If XMAX <= 0 Then XMAX = 1
        If XMAX > Narabi Then XMAX = Narabi
        ' Recomputes Ydiff from the client area when the stored value leaves no room in Pic1, is 2
        ' or less, or makes four rows taller than the form.
        If (15 * Me.Height - 2380) - Ydiff <= 0 Or Ydiff <= 2 Or (Ydiff * 4) > Me.Height Then
            Ydiff = ((Me.ClientRectangle.Height - 159) / (YMAX + 1.0F))
        End If

        aida = (Ydiff * 0.04)
        ' Replaces the stored Xdiff with the width split over XMAX+1 columns less a 650/15 margin.
        ' For example, width 988 with XMAX 12 gives (14820−650)/13/15 ≈ 72.7. Hiritu is then
        ' re-derived as 5 × Xdiff/Ydiff.
        Xdiff = ((15 * (Me.Width) - 650) / (XMAX + 1)) / 15
        Hiritu = Xdiff / Ydiff * 5

        Xstart = 1
        Ystart = 1
        ' Font size from row height and label count, e.g. Ydiff 44 with iLcnt 2: 44/2.5×10/12 ≈
        ' 14.7.
        Pic1.Font = FandS.CFontSize(Pic1.Font, (Ydiff / (0.5 + iLcnt) * 10) / 12)
        ' These stay disabled through layout and the first Disp0 draw and are enabled again right
        ' after it.
        Vbar.Enabled = False
        Hbar.Enabled = False
        Hbar2.Enabled = False
        Slider1.Enabled = False

        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height

        Vbar.Minimum = 1
        Vbar.Value = 1
        NewLargeChange = YMAX
        ' A scrollbar can reach Maximum − LargeChange + 1. Shifting Maximum by the change in
        ' LargeChange before setting it keeps that reachable top unchanged.
        Vbar.Maximum = Vbar.Maximum + NewLargeChange - Vbar.LargeChange
        Vbar.LargeChange = NewLargeChange

        If _Option1_0.Checked = True Then
            ' Lets the last page end on the last row: with 30 rows and YMAX 8, Maximum is 30 and
            ' Value can reach 23, showing rows 23..30.
            Vbar.Maximum = gintTeach - YMAX + Vbar.LargeChange
        ElseIf _Option1_1.Checked = True Then
            Vbar.Maximum = gintClass - YMAX + Vbar.LargeChange
        Else
            Vbar.Maximum = vRoomNo(0, 0) - YMAX + Vbar.LargeChange
        End If

        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        Hbar.Height = 17

        Hbar.Minimum = 1
        Hbar.Value = 1
        NewLargeChange = XMAX
        Hbar.Maximum = Hbar.Maximum + NewLargeChange - Hbar.LargeChange
        Hbar.LargeChange = NewLargeChange

        '19981241->20000125
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        Pic2.Height = Ydiff
        Pic2.Width = Pic1.Width

        Slider1.Minimum = 1

        iNokoriDisp = 10
        Hbar2.Top = 0.06666666666666667 * (15 * Pic3.Top + 15 * Pic3.Height + 2)
        Hbar2.Left = Pic3.Left
        Hbar2.Width = Pic3.Width
        Hbar2.Minimum = 1
        Hbar2.Value = 1
        NewLargeChange = iNokoriDisp
        Hbar2.Maximum = Hbar2.Maximum + NewLargeChange - Hbar2.LargeChange
        Hbar2.LargeChange = NewLargeChange
        ' The list shows iNokoriDisp (10) entries per page; with 25 entries Value can reach 16.
        ' With 10 or fewer, the range collapses to 1 and the bar is disabled.
        If (NOKORI(0).intNum > iNokoriDisp) Then
            Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1 'NOKORI(0).intNum
            Hbar2.Enabled = True
        Else
            Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = False
        End If

        ' Pic3 is hidden while Disp0(1) fills it and is then shown again.
        Pic3.Visible = False
        Call Disp0(1)
        Pic3.Visible = True
        Pic2.Visible = False
        Pic2.Visible = True
        Vbar.Enabled = True
        Hbar.Enabled = True
        Hbar2.Enabled = True
        Slider1.Enabled = True
        Me.Enabled = True

        ' Restores the saved Option1 choice (0..2, default 1). If sFin is still False, the
        ' CheckedChanged handler this raises returns without doing anything.
        Dim iSize As Integer = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "AOption", CStr(1)))
        Option1(iSize).Checked = True

        ' The slider spans every row of the current mode, and YMAX is cut to that count so a page
        ' never exceeds the data.
        If _Option1_0.Checked = True Then
            Slider1.Maximum = gintTeach
            If YMAX > gintTeach Then YMAX = gintTeach
        ElseIf _Option1_1.Checked = True Then
            Slider1.Maximum = gintClass
            If YMAX > gintClass Then YMAX = gintClass
        Else
            Slider1.Maximum = vRoomNo(0, 0)
            If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
        End If

        If Slider1.Maximum < 1 Then Slider1.Maximum = 1

        Slider1.Enabled = False
        ' Starts the slider one page from the end, e.g. Maximum 30 and YMAX 8 give 23; Math.Min
        ' keeps it in range when YMAX is 0.
        Slider1.Value = Math.Min(Slider1.Maximum, Slider1.Maximum - YMAX + Slider1.Minimum)
        Slider1.Enabled = True

        ' When every row fits on one page, the whole-view state is taken: BSFLG is True, all
        ' Narabi columns are shown and the button offers the partial view. Otherwise BSFLG is
        ' False and the button offers the whole view.
        If _Option1_0.Checked = True Then
            If YMAX = gintTeach Then
                BSFLG = True
                XMAX = Narabi
                Hiritu = Xdiff / Ydiff * 5
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
                BSFLG = False
            End If
        ElseIf _Option1_1.Checked = True Then
            If YMAX = gintClass Then
                BSFLG = True
                XMAX = Narabi
                Hiritu = Xdiff / Ydiff * 5
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
                BSFLG = False
            End If
        Else
            If YMAX = vRoomNo(0, 0) Then
                BSFLG = True
                XMAX = Narabi
                Hiritu = Xdiff / Ydiff * 5
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
                BSFLG = False
            End If
        End If

        ' ReDesigner returns at once unless sFin was already True, since it is only set on the
        ' next line.
        Call ReDesigner()
        sFin = True
        Pic1MSI = Cursors.Default 'あらかじめMouseActionされるようセットする
        Me.Enabled = True

        ' Raises Activated directly so its handlers run once the layout is complete.
        OnActivated(New EventArgs())

    End Sub

    Sub frmTenall2_Paint(ByVal sender As Object)

        Dim X, y As Integer

        ' The test reads as (ThreadState = Stopped) = False, so painting is skipped while
        ' Timer1Thr exists and has not stopped.
        If Timer1Thr Is Nothing Then
        ElseIf Timer1Thr.ThreadState = Threading.ThreadState.Stopped = False Then
            Exit Sub
        End If

        ' The DoEvents below can let another paint run. paintRunning makes that nested call return at once.
        If paintRunning = True Then Exit Sub
        paintRunning = True

        ' Rebuilds vRoomNo the same way Load does, so room entry counts that changed since loading
        ' are reflected before drawing.
        ReDim vRoomNo(2, 1)

        Dim o As Integer = 0
        For X = 1 To 定義.gintRoom
            If 定義.Room(X).intLEN <= 0 Then Application.DoEvents()
            ReDim Preserve vRoomNo(2, o + 定義.Room(X).intLEN + 1)
            For y = 1 To 定義.Room(X).intLEN
                o = o + 1
                vRoomNo(0, o) = o 'データのある部屋のためのシーケンス
                vRoomNo(1, o) = X 'データのある部屋のための部屋順序
                vRoomNo(2, o) = y 'データのある部屋のための講師、クラス順序
                vRoomNo(0, 0) = o
            Next y
        Next X

        FandS.ClsP(Pic1)

        With Pic1

            ' Draws straight into Pic1's Image bitmap, one Disp1 call per cell including row and
            ' column 0, e.g. XMAX 12 and YMAX 8 give 13 × 9 = 117 calls.
            Dim picGraphics As Drawing.Graphics = Drawing.Graphics.FromImage(.Image)

            For X = 0 To XMAX
                For y = 0 To YMAX
                    Call Disp1(X, y, picGraphics)
                Next y
            Next X
            picGraphics.Dispose()

            Call Disp0(0)
            Call subSDisp(0)

            ' Re-derives the list paging range for the current NOKORI count; unlike Load, the bar
            ' is not disabled when all entries fit.
            If (NOKORI(0).intNum > iNokoriDisp) Then
                Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1 'NOKORI(0).intNum
                Hbar2.Enabled = True
            Else
                Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
            End If
        End With

        paintRunning = False
        Err.Clear()
        GC.Collect()

    End Sub

    Private Sub frmTenall2_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Resize
        Call ReDesigner()
    End Sub

    Private Sub ReDesigner()
        ' Does nothing until Load has finished and set sFin.
        If sFin = False Then Exit Sub

        ' Runs only when Pic1 is visible and the form is both enabled and visible; with no label
        ' boxes ticked, nothing is drawn.
        If Not ((Not Pic1.Visible Or Not Me.Enabled) Or Not Me.Visible) Then
            iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
            If iLcnt = 0 Then Exit Sub
            sFin = True

            ' While minimized, sizing and redrawing are skipped, but the scrollbars are still
            ' re-enabled and Disp0(0) still runs.
            If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
                ' Passing iYOKOFLG ByRef lets XYDiffReSize switch it to 1 in whole-view mode, and
                ' that change stays for later calls.
                Call XYDiffReSize(iYOKOFLG, BSFLG)
                FandS.ClsP(Pic1)

                Dim x, y As Integer
                Dim o As Integer
                o = XMAX
                '////////////////////////////////////////////////
                With Pic1
                    Dim picGraphics As Drawing.Graphics = Drawing.Graphics.FromImage(.Image)
                    picGraphics.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bilinear
                    For x = 0 To o
                        For y = 0 To YMAX
                            Call Disp1(x, y, picGraphics)
                        Next y
                    Next x
                    picGraphics.Dispose()
                End With
                '////////////////////////////////////////////////
                If NOKORI(0).intNum < Hbar2.Value Then
                    If (NOKORI(0).intNum > iNokoriDisp) Then
                        Hbar2.Value = NOKORI(0).intNum - iNokoriDisp + 1
                    Else
                        Hbar2.Value = 1
                    End If
                End If

                If (NOKORI(0).intNum > iNokoriDisp) Then
                    Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1 'NOKORI(0).intNum
                    Hbar2.Enabled = True
                Else
                    Hbar2.Maximum = 1 + Hbar2.LargeChange - 1 'NOKORI(0).intNum
                    Hbar2.Enabled = True
                End If

                FandS.ClsP(Pic2)

                ' Clears iCTN(0..8) before subSDisp redraws the title strip.
                For x = 0 To 8
                    iCTN(x) = 0
                Next x
                Call subSDisp(0)
            End If
            Vbar.Enabled = True
            Hbar.Enabled = True
            Hbar2.Enabled = True
            Slider1.Enabled = True
            Me.Enabled = True

            Err.Clear()
            Call Disp0(0)

        End If

    End Sub

    ''' <summary>
    ''' Recomputes cell sizes and scroll ranges for the current mode. Yoko=1 shows all Narabi
    ''' columns, and with BSF also all rows; otherwise XMAX is kept. It saves the result through
    ''' SaveREG.
    ''' </summary>
    Private Sub XYDiffReSize(ByRef Yoko As Integer, ByVal BSF As Boolean)
        If BSF = True Then
            If Yoko = 0 Then Yoko = 1
        End If

        ' Leaves about 43 px for the vertical bar and borders, matching the 650/15 margin used in
        ' Load.
        Pic1.Width = Me.Width - 43

        ' Clamps YMAX to the row count of the selected mode, and negative values to that count
        ' too.
        If _Option1_0.Checked = True Then
            If YMAX > gintTeach OrElse YMAX < 0 Then YMAX = gintTeach
        ElseIf _Option1_1.Checked = True Then
            If YMAX > gintClass OrElse YMAX < 0 Then YMAX = gintClass
        Else
            If YMAX > vRoomNo(0, 0) OrElse YMAX < 0 Then YMAX = vRoomNo(0, 0)
        End If

        If Yoko = 1 Then
            'Then Landscape [ＡＢ→一行→Ｃ（Ｙ軸が短い)]
            XMAX = Narabi
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)

            If BSF = True Then
                If _Option1_0.Checked = True Then
                    YMAX = gintTeach
                ElseIf _Option1_1.Checked = True Then
                    YMAX = gintClass
                Else
                    YMAX = vRoomNo(0, 0)
                End If
            End If

            ' Here Vbar.Maximum is the row count itself, so the reachable top is count − YMAX + 1.
            Vbar.LargeChange = YMAX
            If _Option1_0.Checked = True Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked = True Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If

        Else
            'Then Portrate    [普通　Ａ→Ｂ→Ｃ　→という向き]
            Vbar.LargeChange = YMAX
            If _Option1_0.Checked = True Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked = True Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        End If

        ' Keeps the scroll range at least 1 when the mode has no rows.
        If Vbar.Maximum <= 0 Then Vbar.Maximum = 1

        ' Splits the height left below TableLayoutPanel2 over YMAX+2 rows: YMAX+1 for Pic1 and one
        ' for Pic2. For example, client 600, Hbar 17 and panel bottom 60 give 513/10 ≈ 51, and
        ' Pic1 is about 51 × 9 tall.
        Ydiff = ((ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / (YMAX + 2))
        Pic1.Height = Ydiff * (YMAX + 1)

        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height


        If YMAX > 0 Then
            NewLargeChange = YMAX
        Else
            NewLargeChange = 1
        End If


        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        Hbar.Height = 17
        NewLargeChange = XMAX
        Hbar.Maximum = Hbar.Maximum + NewLargeChange - Hbar.LargeChange
        Hbar.LargeChange = NewLargeChange
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        Pic2.Height = Ydiff + 4
        Pic2.Width = Pic1.Width
        Pic2.Visible = True

        ' Font divisor per label count: True is −1, so one label gives 0.3+0.7+1 = 2, while two
        ' give 0.6+2 = 2.6. With Ydiff 51 that is 51/2×10/13.33 ≈ 19.1 or 51/2.6×10/13.33 ≈ 14.7.
        P1FS = ((Ydiff / ((0.3 * iLcnt) - ((iLcnt = 1) * 0.7) + CSng(iLcnt))) * 10) / 13.33F

        ' Moves Vbar back so a full page still fits after YMAX or the range changed, and Ystart
        ' follows the adjusted value.
        If Vbar.LargeChange + Vbar.Value > Vbar.Maximum Then
            Vbar.Value = Vbar.Maximum - Vbar.LargeChange + 1
        End If
        Ystart = Vbar.Value
        Call SaveREG()
    End Sub

    '１９９８／１０／８を以て凍結せよ！
    Private Sub frmTenall2_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        ' Restores the normal window state first so SaveREG records the normal bounds rather than
        ' the minimized ones.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If

        Call SaveREG()
        mdi2010.menuITIRAN.Checked = False
        ' Clears the TeDDS fields sCC, sTT and sTC when the window closes.
        TENAOSI.TeDDS.sCC = 0 : TENAOSI.TeDDS.sTT = 0 : TENAOSI.TeDDS.sTC = 0
    End Sub
    ''' <summary>
    ''' Writes per-size values under "SIZE" plus sAA. Window position goes under plain "SIZE", so it
    ''' is shared by all four sizes. Bounds are stored at 15 × pixels to match the 1/15 factor used
    ''' in Load.
    ''' </summary>
    Private Sub SaveREG()
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "YMAX", CStr(YMAX))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "XMAX", CStr(XMAX))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Hiritu", CStr(Hiritu))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Ydiff", CStr(Ydiff))
        Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Xdiff", CStr(Xdiff))
        Call SaveSetting(定義.gconstRegName, "SIZE", "ATOP", CStr(15 * Me.Top))
        Call SaveSetting(定義.gconstRegName, "SIZE", "ALEFT", CStr(15 * Me.Left))
    End Sub

    '------------------------------------------------
    '教室・教師の表示用水平スクロールバーの処理
    '------------------------------------------------
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        ' ScrollBarのプロパティ値とその時点での Forms の倍率、Resource 数から
        ' 描画範囲と位置を計算し Line の X 座標値を再設定する。
        '-- X 座標予約情報表示
        Call subXDisp()
        '-- 講師・部屋　年度名（タイトル）表示
        Call subSDisp(0)
    End Sub

    ''' <summary>
    ''' Escape sets gintCHUDAN to 1 only while gintDAME is 1; the key is passed on unchanged, and a
    ''' zero character is marked handled.
    ''' </summary>
    Private Sub Hbar_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Hbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Hbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    '------------------------------------------------
    '予約人数・設定名の表示用垂直スクロールバーの処理
    '------------------------------------------------
    Private Sub Hbar2_Change(ByVal newScrollValue As Integer)
        '-- Y 座標予約情報（人数等）表示
        Call Disp0(newScrollValue)
    End Sub

    ''' <summary>
    ''' Same Escape handling as Hbar_KeyPress.
    ''' </summary>
    Private Sub Hbar2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '------------------------------------------------
    'Option1(0,1,2)イベントプロシージャ
    '------------------------------------------------
    Private Sub Option1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _Option1_2.CheckedChanged, _Option1_0.CheckedChanged, _Option1_1.CheckedChanged
        ' CheckedChanged also fires for the button being unchecked; only the newly checked one
        ' goes on. Its Tag supplies the index saved as AOption.
        If sFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            ' Each mode relabels the first and fourth label boxes and returns to the first row.
            If _Option1_0.Checked = True Then
                'CLASS
                Vbar.Value = 1
                _Check1_0.Text = "クラス名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_1.Checked = True Then
                'TEAC
                Vbar.Value = 1
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_2.Checked = True Then
                'ROOM
                Vbar.Value = 1
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "クラス名"
            End If

            ' Saves the mode and the label box states under the current size section so Load
            ' restores them.
            Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "AOption", CStr(Index))
            Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Chk10", CStr(_Check1_0.CheckState))
            Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Chk11", CStr(_Check1_1.CheckState))
            Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Chk12", CStr(_Check1_2.CheckState))
            Call SaveSetting(定義.gconstRegName, "SIZE" & sAA, "Chk13", CStr(_Check1_3.CheckState))

            ' Rebuilds the layout for the new mode through the Resize handler, but only once the
            ' form is enabled.
            If Me.Enabled Then
                Call frmTenall2_Resize(Me, New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Escape handling as Hbar_KeyPress; the Index read from Tag is not used further.
    ''' </summary>
    Private Sub Option1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles _Option1_2.KeyPress, _Option1_0.KeyPress, _Option1_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

#End Region
End Class
