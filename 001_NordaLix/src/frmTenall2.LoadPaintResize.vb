' Restores the grid-listing window from saved settings, lays out its pictures and scroll bars, and
' keeps them redrawn. Load fills the control arrays and reads preset 1–4 from the "SIZE"&n
' settings sections. It then sizes the form and panels, builds the room map vRoomNo, sets the
' scroll ranges and draws once. Paint and ReDesigner (reached through Resize) each rebuild
' vRoomNo, redraw every Pic1 cell through Disp1, and refresh the lower panels through subSDisp and
' Disp0. ReDesigner does nothing until Load sets sFin, and all these routines share the
' module-level sizing globals XMAX, YMAX, Xdiff, Ydiff and iNokoriDisp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form
    ' Blocks a nested frmTenall2_Paint while one is drawing.
    Private paintRunning As Boolean

    ''' <summary>
    ''' Steps run in a set order: the control arrays are filled before anything indexes them, and
    ''' iSizeSEL is read before the preset section it selects. sFin is set near the end, so a Resize
    ''' raised by the size changes below cannot run ReDesigner partway through loading.
    ''' </summary>
    Private Sub frmTenall2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Option1 uses indexes 0–2, the same range as the "AOption" value restored near the end of
        ' Load.
        Array.Resize(Option1, 3)
        Option1(0) = _Option1_0
        Option1(1) = _Option1_1
        Option1(2) = _Option1_2

        ' Option2 starts at index 1, so each index equals a preset number, as used by the settings
        ' loop and by iSizeSEL.
        Array.Resize(Option2, 5)
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2
        Option2(3) = _Option2_3
        Option2(4) = _Option2_4

        Array.Resize(Option3, 4)
        Option3(0) = _Option3_0
        Option3(1) = _Option3_1
        Option3(2) = _Option3_2
        Option3(3) = _Option3_3

        ' The size of 13 lets the font ratios 7, 10 and 12 be used directly as indexes when
        ' gintFontRatio is matched further down.
        Array.Resize(Option4, 13)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(12) = _Option4_12
        Pic1.ContextMenuStrip = mdi2019.popITIRAN
        mdi2019.menuITIRAN.Checked = True
        Call sNarabiSET()

        ' From here on, a registry string that fails to convert leaves its target unchanged and
        ' execution continues.
        On Error Resume Next
        Dim i, j, w, ic As Integer

        ' Numbers every (day, hour) cell whose iNM is positive, day by day. For example, with only
        ' (1,2) and (2,1) positive, they get 1 and 2, and gintObiMax ends at 2.
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)
        gintObiMax = 0
        Dim tx, ty As Integer
        For tx = 1 To gintDay
            For ty = 1 To gintHour
                If gintKihon.iNM(tx, ty) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(tx, ty) = gintObiMax
                End If
            Next ty
        Next tx

        ' An empty stored name leaves that preset's radio button with its designer text.
        i = 1
        Do
            sAA = Trim(CStr(i))
            gstrItiranSettei(i) = GetSetting("nordaLixT", "SIZE" & sAA, "SetteiName", "")

            If gstrItiranSettei(i) <> "" Then
                Option2(i).Text = gstrItiranSettei(i)
                Option2(i).Font = CFontSize(Option2(i).Font, 8 + ((Len(Trim(gstrItiranSettei(i))) > 4) + (Len(Trim(gstrItiranSettei(i))) > 6) + (Len(Trim(gstrItiranSettei(i))) > 7)) * 0)
            End If
            i = i + 1
        Loop Until i > 4

        ' ATOP, ALEFT and iSizeSEL live in the plain "SIZE" section shared by all presets; every
        ' other value comes from "SIZE1" to "SIZE4" according to the chosen preset.
        iSizeSEL = GetSetting("nordaLixT", "SIZE", "iSizeSEL", CStr(1))
        Option2(iSizeSEL).Enabled = False
        Option2(iSizeSEL).Checked = True
        Option2(iSizeSEL).Enabled = True

        sAA = Trim(CStr(iSizeSEL))
        iYOKOFLG = GetSetting("nordaLixT", "SIZE" & sAA, "iYokoFLG", CStr(0))
        BSFLG = GetSetting("nordaLixT", "SIZE" & sAA, "BSFLG", CStr(True))

        ChkDisp2.Visible = True
        gintDisp2 = GetSetting("nordaLixT", "SIZE" & sAA, "DISP2", CStr(1))
        ChkDisp2.CheckState = CShort(gintDisp2)

        If gintUsers >= 5 Then
            Command11.Visible = True
        Else
            Command11.Visible = False
        End If

        ' Stored limits have floors. A YMAX of 3 or less falls back to 8, a non-positive XMAX to
        ' 12, and a non-positive Hiritu to 8.
        YMAX = GetSetting("nordaLixT", "SIZE" & sAA, "YMAX", CStr(8))
        If YMAX <= 3 Then YMAX = 8
        XMAX = GetSetting("nordaLixT", "SIZE" & sAA, "XMAX", CStr(12))
        If XMAX <= 0 Then XMAX = 12
        Hiritu = GetSetting("nordaLixT", "SIZE" & sAA, "Hiritu", CStr(4))
        If Hiritu <= 0 Then Hiritu = 8

        gintFontRatio = GetSetting("nordaLixT", "SIZE" & sAA, "FontRatio", CStr(10))
        ' Other stored ratios are kept, but no font button is checked for them.
        If gintFontRatio = 12 Or gintFontRatio = 10 Or gintFontRatio = 7 Then
            Option4(gintFontRatio).Checked = True
        End If

        ' Sizes are stored in twips; multiplying by 1/15 converts to pixels at 15 twips per pixel,
        ' and Math.Abs drops any sign. The default 7830 twips gives 522 pixels.
        Me.Height = 0.06666666666666667 * (Math.Abs(CInt(GetSetting("nordaLixT", "SIZE" & sAA, "TenaHei", CStr(7830)))))
        Me.Width = 0.06666666666666667 * (Math.Abs(CInt(GetSetting("nordaLixT", "SIZE" & sAA, "Tenawid", CStr(14820)))))
        Me.Top = 0.06666666666666667 * (Math.Abs(CInt(GetSetting("nordaLixT", "SIZE", "ATOP", CStr(240)))))
        Me.Left = 0.06666666666666667 * (Math.Abs(CInt(GetSetting("nordaLixT", "SIZE", "ALEFT", CStr(240)))))

        _Check1_0.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk10", CStr(1)))
        _Check1_1.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk11", CStr(1)))
        _Check1_2.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk12", CStr(0)))
        _Check1_3.CheckState = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "Chk13", CStr(0)))

        ' The form has a minimum size. A height of 2450 twips or less resets to 521 pixels, and a
        ' width of 5120 twips or less resets to 988.
        If 15 * Me.Height <= 2450 Then Me.Height = 521
        If 15 * Me.Width <= 5120 Then Me.Width = 988

        ' Pic1 gets the form height in twips minus a fixed margin and one row, minus three more
        ' rows when gintDisp2 is 1, converted back to pixels.
        Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 2380 - Ydiff - Ydiff * 3 * gintDisp2)
        Pic1.Width = 0.06666666666666667 * (15 * Me.Width - 650)

        Nstart = 1

        ' Flattens the rooms into numbered rows: entry j holds its row number, room number and
        ' position within the room, and (0,0) holds the total. Rooms with intLEN 2 and 1 give rows
        ' (1,1), (1,2), (2,1) and a total of 3. ReDim Preserve can only grow the last dimension,
        ' so the row is the second index.
        ReDim vRoomNo(2, 1)
        j = 0
        For i = 1 To gintRoom
            ReDim Preserve vRoomNo(2, j + Room(i).intLEN + 1)
            For w = 1 To Room(i).intLEN
                j = j + 1
                vRoomNo(0, j) = j
                vRoomNo(1, j) = i
                vRoomNo(2, j) = w
                vRoomNo(0, 0) = j
            Next w
        Next i

        ' Sums the four check states. The font size below allows 0.5 + iLcnt text lines per row.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState

        Ydiff = CInt(GetSetting("nordaLixT", "SIZE" & sAA, "Ydiff", CStr(Pic1.ClientSize.Height / (YMAX + 1.0F))))
        Xdiff = CInt(GetSetting("nordaLixT", "SIZE" & sAA, "Xdiff", CStr(Ydiff * Hiritu / 5)))

        ' Divides the client height, less a fixed 122, among YMAX rows plus spare rows: 5 spare
        ' rows when ChkDisp2 is checked, otherwise 2. With a client height of 522, YMAX 8 and the
        ' box unchecked, this gives 400 / 10 = 40.
        If ChkDisp2.Checked = True Then
            Ydiff = CSng((Me.ClientRectangle.Height - 122) / (YMAX + 5))
        Else
            Ydiff = CSng((Me.ClientRectangle.Height - 122) / (YMAX + 2))
        End If
        If XMAX <= 0 Then XMAX = 1
        ' Keeps XMAX within 1..Narabi.
        If XMAX > Narabi Then XMAX = Narabi

        ' Falls back to a plain split over YMAX+1 rows when the row height is not positive, is too
        ' small, or is over a quarter of the form height.
        If 15 * Me.Height - 2380 - Ydiff <= 0 Or Ydiff <= 2 Or Ydiff * (4) > Me.Height Then
            Ydiff = (Me.ClientRectangle.Height - 159) / (YMAX + 1.0F)
        End If
        ' aida is 4% of a row, for example 1.6 for a row height of 40.
        aida = Ydiff * 0.04
        ' For example, Width 988 gives (14820 − 650) / 13 / 15 ≈ 72.7 pixels per column when XMAX
        ' is 12.
        Xdiff = (15 * Me.Width - 650) / (XMAX + 1) / 15

        ' Stores the column-to-row ratio times 5, for example 72.7 / 40 × 5 ≈ 9.
        Hiritu = CInt(Xdiff / Ydiff * 5)
        Xstart = 1
        Ystart = 1
        ' For example, Ydiff 40, iLcnt 2 and ratio 10 give 40 / 2.5 × 10 / 12 ≈ 13.3.
        Pic1.Font = CFontSize(Pic1.Font, Ydiff / (0.5 + iLcnt) * gintFontRatio / 12)

        ' The scroll controls stay disabled while their ranges change and are re-enabled after the
        ' first draw.
        Vbar.Enabled = False
        Hbar.Enabled = False
        Hbar2.Enabled = False
        Slider1.Enabled = False

        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height
        ' A WinForms scroll bar can reach at most Maximum − LargeChange + 1, so each Maximum below
        ' adds LargeChange onto the last top position. Thirty teachers with YMAX 8, gintDisp2 0
        ' and LargeChange 8 give Maximum 30, so the top value 23 shows rows 23 to 30.
        Vbar.Minimum = 1
        Vbar.Value = Vbar.Minimum
        NewLargeChange = YMAX - gintDisp2 * 3
        Vbar.Maximum = Vbar.Maximum + NewLargeChange - Vbar.LargeChange
        Vbar.LargeChange = NewLargeChange
        If _Option1_0.Checked = True Then
            Vbar.Maximum = gintTeach - YMAX + gintDisp2 * 3 + Vbar.LargeChange
        Else
            If _Option1_1.Checked = True Then
                Vbar.Maximum = gintClass - YMAX + gintDisp2 * 3 + Vbar.LargeChange
            Else
                Vbar.Maximum = vRoomNo(0, 0) - YMAX + gintDisp2 * 3 + Vbar.LargeChange
            End If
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
        ' The last reachable column start is Narabi − XMAX + 1.
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        ' Pic2 holds one row, plus three more when gintDisp2 is 1.
        Pic2.Height = Ydiff + Ydiff * 3 * gintDisp2
        Pic2.Width = Pic1.Width

        Slider1.Minimum = 1
        ' Only 20, 30 and 40 select their own buttons; every other stored value falls to the first
        ' button.
        iNokoriDisp = GetSetting("nordaLixT", "SIZE" & sAA, "iNokoriDisp", CStr(10))
        If iNokoriDisp = 20 Then
            _Option3_1.Checked = True
        ElseIf iNokoriDisp = 30 Then
            _Option3_2.Checked = True
        ElseIf iNokoriDisp = 40 Then
            _Option3_3.Checked = True
        Else
            _Option3_0.Checked = True
        End If

        ' Pic3 height is Pic3.Width × 0.10817, divided by iNokoriDisp/10 and increased by
        ' iNokoriDisp/15 for 20, 30 or 40. It is capped at the TableLayoutPanel1 height left after
        ' Hbar2, Command4 and the margins. Width 800 with 20 gives 87 / 2 + 1.33 ≈ 45.
        Select Case iNokoriDisp
            Case 20, 30, 40
                If CInt(Pic3.Width * 0.10817) / (CDbl(iNokoriDisp) / 10) + CDbl(iNokoriDisp) / 15 < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = CInt(CInt(Pic3.Width * 0.10817) / (CDbl(iNokoriDisp) / 10) + CDbl(iNokoriDisp) / 15)
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
            Case Else
                If CInt(Pic3.Width * 0.10817) < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = CInt(Pic3.Width * 0.10817)
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
        End Select
        ' Converts Pic3's bottom edge to twips, adds 2 twips and converts back, so Hbar2 sits just
        ' under Pic3.
        Hbar2.Top = CInt(0.06666666666666667 * (15 * Pic3.Top + 15 * Pic3.Height + 2))
        Hbar2.Left = Pic3.Left
        Hbar2.Width = Pic3.Width
        Hbar2.Minimum = 1
        Hbar2.Value = 1
        NewLargeChange = iNokoriDisp
        Hbar2.Maximum = Hbar2.Maximum + NewLargeChange - Hbar2.LargeChange
        Hbar2.LargeChange = NewLargeChange
        ' Hbar2 pages through NOKORI(0).intNum items, iNokoriDisp at a time. When they all fit,
        ' the range collapses to a single position.
        If NOKORI(0).intNum > iNokoriDisp Then
            Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = True
        Else
            Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = False
        End If
        Pic3.Visible = False
        Call Disp0(1)
        Pic3.Visible = True
        Pic2.Visible = False
        Pic2.Visible = True
        ' Command6 needs ItteCount > 0, and Command10 also needs remaining items. Command8 is off
        ' when ItteCountMAX is 0 or has been reached. Paint and ReDesigner repeat the same rules.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCount > 0 And NOKORI(0).intNum > 0 Then
            Command10.Enabled = True
        Else
            Command10.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        Vbar.Enabled = True
        Hbar.Enabled = True
        Hbar2.Enabled = True
        Slider1.Enabled = True
        Me.Enabled = True
        ic = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "AOption", CStr(1)))
        Option1(ic).Checked = True

        ' Slider1 spans the row count of the selected listing, and YMAX is clamped to it. The
        ' value Maximum − YMAX + Minimum gives 23 for 30 teachers and YMAX 8.
        If _Option1_0.Checked = True Then
            '教師全体一覧のとき
            Slider1.Maximum = gintTeach
            If YMAX > gintTeach Then YMAX = gintTeach
        Else
            If _Option1_1.Checked = True Then
                'クラス全体一覧のとき
                Slider1.Maximum = gintClass
                If YMAX > gintClass Then YMAX = gintClass
            Else
                '教室全体一覧のとき
                Slider1.Maximum = vRoomNo(0, 0)
                If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
            End If
        End If
        If Slider1.Maximum < 1 Then Slider1.Maximum = 1
        Slider1.Enabled = False
        Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Slider1.Enabled = True
        ' When all rows fit (YMAX equals the listing's count), BSFLG becomes True, every column is
        ' shown, Hiritu is recomputed and Command7 gets the first caption. Otherwise BSFLG is
        ' False.
        If gintSINTYOK > 0 And gintDAME > 0 Then
            If _Option1_0.Checked = True Then
                '教師全体一覧のとき
                If YMAX = gintTeach Then
                    BSFLG = True
                    XMAX = Narabi
                    Hiritu = CInt(Xdiff / Ydiff * 5)
                    Command7.Text = "部分表示"
                Else
                    Command7.Text = "全体表示"
                    BSFLG = False
                End If
            Else
                If _Option1_1.Checked = True Then
                    'クラス全体一覧のとき
                    If YMAX = gintClass Then
                        BSFLG = True
                        XMAX = Narabi
                        Hiritu = CInt(Xdiff / Ydiff * 5)
                        Command7.Text = "部分表示"
                    Else
                        Command7.Text = "全体表示"
                        BSFLG = False
                    End If
                Else
                    '教室全体一覧のとき
                    If YMAX = vRoomNo(0, 0) Then
                        BSFLG = True
                        XMAX = Narabi
                        Hiritu = CInt(Xdiff / Ydiff * 5)
                        Command7.Text = "部分表示"
                    Else
                        Command7.Text = "全体表示"
                        BSFLG = False
                    End If
                End If
            End If
        End If

        ' The guide text is shown only while MESfrmTenall is 0; setting it to 1 stops it from
        ' appearing again.
        If MESfrmTenall = 0 And gintGuideMSG <> 0 Then
            gstrGuideMES(1) = "配置された授業を先生・クラス・教室で一覧出来ます。" & vbCr & vbCr & "配置された駒や残り駒を右クリックして振替提案などの調整を行えます。" & vbCr & vbCr & "駒をドラッグ＆ドロップすることで直接駒を動かせます。" & vbCr & vbCr & "現在のオプションを守って動きますので、必要に応じてオプションを変更してコマを動かします"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmTenall = 1
        End If

        ' ReDesigner returns at once unless sFin is already True, because sFin is set only on the
        ' next line.
        ReDesigner()

        sFin = True

        Pic1MSI = Cursors.Default
        Me.Enabled = True
        ' Raises the Activated handlers directly once loading is complete.
        Me.OnActivated(New EventArgs())

    End Sub

    '#############################################################################################################
    '#############################################################################################################
    Sub frmTenall2_Paint(ByVal eventSender As System.Object)

        ' Drawing is skipped whenever Timer1Thr exists and has not stopped; this routine has no
        ' Handles clause and runs only when called.
        If Timer1Thr Is Nothing Then
            'OK
        ElseIf Timer1Thr.ThreadState = Threading.ThreadState.Stopped Then
            'OK
        Else
            Exit Sub
        End If
        On Error Resume Next

        ' paintRunning blocks re-entry while this routine runs, for example through DoEvents. On Error
        ' Resume Next keeps later errors from skipping the reset to False below.
        If paintRunning = True Then Exit Sub

        paintRunning = True

        ' Rebuilds the room-row map exactly as Load does, so the row count matches the current
        ' Room data before drawing.
        ReDim vRoomNo(2, 1)
        Dim i, j, ctr As Integer
        ctr = 0
        For i = 1 To gintRoom
            If Room(i).intLEN <= 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
            ReDim Preserve vRoomNo(2, ctr + Room(i).intLEN + 1)
            For j = 1 To Room(i).intLEN
                ctr = ctr + 1
                vRoomNo(0, ctr) = ctr
                vRoomNo(1, ctr) = i
                vRoomNo(2, ctr) = j
                vRoomNo(0, 0) = ctr
            Next j
        Next i

        ' The bounds are inclusive, so XMAX 12 and YMAX 8 draw 13 × 9 = 117 cells into Pic1.Image
        ' through one Graphics, which is then disposed.
        Dim g As Graphics
        ClsP(Pic1)
        g = Graphics.FromImage(Pic1.Image)
        For i = 0 To XMAX
            For j = 0 To YMAX
                Disp1(i, j, 0, g)
            Next j
        Next i
        g.Dispose()
        Call Disp0(0)

        Call subSDisp(0) 'ここに限らず各所に同じルーティンあり。要注意。

        If NOKORI(0).intNum > iNokoriDisp Then
            Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = True
        Else
            Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
        End If

        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCount > 0 And NOKORI(0).intNum > 0 Then
            Command10.Enabled = True
        Else
            Command10.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If

        paintRunning = False

        ' Clears any error swallowed above, so callers that check Err see none.
        Err.Clear()
        GC.Collect()
    End Sub

    '#############################################################################################################
    '#############################################################################################################
    Private Sub frmTenall2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' All resize handling goes through ReDesigner, whose guards make it a no-op before Load
        ' finishes or while the form is hidden or disabled.
        Call ReDesigner()

    End Sub

    '#############################################################################################################
    ''画面の再デザイン
    Sub ReDesigner()
        ' Exits when sFin is unset, Pic1 or the form is hidden or disabled, or no Check1 box is
        ' checked. A minimized form skips drawing but still updates buttons and the Pic3 layout.
        Dim i, j, ctr As Integer

        If sFin = False Then Exit Sub

        If Pic1.Visible = False OrElse Me.Enabled = False Then Exit Sub
        If Me.Visible = False Then Exit Sub

        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            Exit Sub
        End If

        sFin = True
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            '表示部分なし
        Else
            On Error Resume Next

            ReDim vRoomNo(2, 1)
            ctr = 0
            For i = 1 To gintRoom
                If Room(i).intLEN <= 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                ReDim Preserve vRoomNo(2, ctr + Room(i).intLEN + 1)
                For j = 1 To Room(i).intLEN
                    ctr = ctr + 1
                    vRoomNo(0, ctr) = ctr
                    vRoomNo(1, ctr) = i
                    vRoomNo(2, ctr) = j
                    vRoomNo(0, 0) = ctr
                Next j
            Next i

            ' Runs before the drawing loop, so the cells are drawn with the XMAX, YMAX and sizes
            ' it leaves.
            Call XYDiffReSize(iYOKOFLG, BSFLG)

            Dim g As Graphics
            ClsP(Pic1)
            g = Graphics.FromImage(Pic1.Image)
            g.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
            For i = 0 To XMAX
                For j = 0 To YMAX
                    Disp1(i, j, 0, g)
                Next j
            Next i
            g.Dispose()

            ' Pulls Hbar2 back when the remaining count has shrunk below its position. For
            ' example, 25 items with 10 shown and a value of 30 gives 16, showing items 16 to 25.
            If NOKORI(0).intNum < Hbar2.Value Then
                If NOKORI(0).intNum > iNokoriDisp Then
                    Hbar2.Value = NOKORI(0).intNum - iNokoriDisp + 1
                Else
                    Hbar2.Value = 1
                End If
            End If

            If NOKORI(0).intNum > iNokoriDisp Then
                Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
                Hbar2.Enabled = True
            Else
                Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
                Hbar2.Enabled = True
            End If

            ' Pic2 is cleared and iCTN(0..8) zeroed before subSDisp(0) redraws them.
            ClsP(Pic2)
            For j = 0 To 8
                iCTN(j) = 0
            Next j
            Call subSDisp(0) 'ここに限らず各所に同じルーティンあり。要注意。
        End If

        If iNokoriDisp = 20 Then
            _Option3_1.Checked = True
        ElseIf iNokoriDisp = 30 Then
            _Option3_2.Checked = True
        ElseIf iNokoriDisp = 40 Then
            _Option3_3.Checked = True
        Else
            _Option3_0.Checked = True
        End If

        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCount > 0 And NOKORI(0).intNum > 0 Then
            Command10.Enabled = True
        Else
            Command10.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        ' Hbar2 and Pic3 follow the form width minus 490, and then Pic3 height is recomputed with
        ' the same rule Load uses.
        Hbar2.Width = Me.Width - 490
        Pic3.Width = Me.Width - 490
        Select Case iNokoriDisp
            Case 20, 30, 40
                If CInt(Pic3.Width * 0.10817) / (CDbl(iNokoriDisp) / 10) + CDbl(iNokoriDisp) / 15 < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = CInt(CInt(Pic3.Width * 0.10817) / (CDbl(iNokoriDisp) / 10) + CDbl(iNokoriDisp) / 15)
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
            Case Else
                If CInt(Pic3.Width * 0.10817) < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = CInt(Pic3.Width * 0.10817)
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
        End Select
        Vbar.Enabled = True
        Hbar.Enabled = True
        Hbar2.Enabled = True
        Slider1.Enabled = True
        Me.Enabled = True
        Err.Clear()

        ' Disp0(0) runs last, after Pic3 has its new size.
        Call Disp0(0)

    End Sub
End Class
