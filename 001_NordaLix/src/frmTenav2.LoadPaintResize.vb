' Sets up and lays out a scrolling grid window that lists placed lessons by teacher, class or
' room, and keeps its layout in the per-user settings store under "nordaLixT", mostly in a section
' named "v2SIZE" plus the selected slot number. The Shown handler runs once: it numbers the used
' day/hour slots, builds the room-seat table vRoomNo and restores the slot's saved settings. It
' then sets SFin and calls OnResize, so the Resize handler does the real layout. Resize derives
' cell sizes from YMAX, XMAX and Hiritu, resets the scroll bars and slider, redraws every cell
' through Disp1 and saves the layout again. The public paint method and closing save the same
' keys, and the shared flags paintRunning, resizeRunning and SFin stop nested or early runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging


Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Re-entry guards: paintRunning is held while frmTenav2_Paint draws, and resizeRunning while
    ''' frmTenav2_Resize lays out and draws.
    ''' </summary>
    Private paintRunning, resizeRunning As Boolean
#Disable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Disable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Disable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Disable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Disable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
    Private Sub frmTenav2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        ' Runs once: Mono raises Shown again when Visible is set back to True below.
        Static bShown As Boolean
        If bShown Then Exit Sub
        bShown = True

        ' The arrays are indexed by each button's numeric suffix, so unused indexes hold Nothing;
        ' Option4 is indexed directly by the font ratio values 7, 10 and 12.
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}
        Option2 = New System.Windows.Forms.RadioButton() {Nothing, _Option2_1, _Option2_2, _Option2_3, _Option2_4}
        Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, _Option4_12}

        ' As in frmTenall2: Mono records the menu's SourceControl only through this property.
        Pic1.ContextMenuStrip = mdi2019.popITIRAN
        mdi2019.menuITIRAN.Checked = True
        sNarabiSET()

        ' From here on a failing statement is skipped and the next one runs, so a bad saved value
        ' leaves the affected property unchanged instead of stopping the load.
        On Error Resume Next

        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)
        gintObiMax = 0

        Dim i, j, s, T, H As Integer
        ' Gives each day/hour slot whose gintKihon.iNM count is above zero a running 1-based
        ' number in day-then-hour order, and gintObiMax ends as the count. Example: if only (1,2)
        ' and (2,1) are used, they get 1 and 2, and gintObiMax is 2.
        For s = 1 To gintDay
            For T = 1 To gintHour
                If gintKihon.iNM(s, T) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(s, T) = gintObiMax
                End If
            Next
        Next

        ' The form stays hidden while its size and controls are restored; Resize also exits while
        ' Visible is False.
        Visible = False

        For i = 1 To 4
            sAA = Trim(i)
            gstrItiranSetteiv2(i) = GetSetting("nordaLixT", "v2SIZE" & sAA, "SetteiName", "")
            If gstrItiranSetteiv2(i) <> "" Then
                Option2(i).Text = gstrItiranSetteiv2(i)
                ' In Visual Basic a True comparison counts as -1, so names of up to 3 characters
                ' get size 8, 4 characters get 7, and 5 or more get 6.
                Option2(i).Font = CFontSize(Option2(i).Font, 8 + (Len(Trim(gstrItiranSetteiv2(i))) > 3) + (Len(Trim(gstrItiranSetteiv2(i))) > 4) + ((Len(Trim(gstrItiranSetteiv2(i))) > 5) * 0))
            End If
        Next i
        iSizeSEL = GetSetting("nordaLixT", "v2SIZE", "iSizeSEL", 1)
        Option2(iSizeSEL).Enabled = False
        Option2(iSizeSEL).Checked = True
        Option2(iSizeSEL).Enabled = True
        sAA = Trim(iSizeSEL)

        ' Per-slot values come from section "v2SIZE" plus the slot number, e.g. "v2SIZE2" for slot
        ' 2, while the window position further down uses the plain "v2SIZE" section shared by all
        ' slots.
        iYOKOFLG = GetSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", 0)
        BSFLG = GetSetting("nordaLixT", "v2SIZE" & sAA, "BSFLG", True)

        YMAX = GetSetting("nordaLixT", "v2SIZE" & sAA, "YMAX", 8)
        If YMAX <= 0 Then YMAX = 8
        XMAX = GetSetting("nordaLixT", "v2SIZE" & sAA, "XMAX", 12)
        If XMAX <= 0 Then XMAX = 12
        Hiritu = GetSetting("nordaLixT", "v2SIZE" & sAA, "Hiritu", 4)
        If Hiritu <= 0 Then Hiritu = 8
        gintFontRatiov2 = GetSetting("nordaLixT", "SIZE" & sAA, "FontRatiov2", 10)
        If (gintFontRatiov2 = 12) Or (gintFontRatiov2 = 10) Or (gintFontRatiov2 = 7) Then
            Option4(gintFontRatiov2).Checked = True
        End If

        ' Saved sizes are in twips and 15 twips make one pixel here, so the default 7830 gives 522
        ' pixels of height and 14820 gives 988 pixels of width.
        Height = 1 / 15 * Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE" & sAA, "TenaHei", 7830)))
        Width = 1 / 15 * Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE" & sAA, "Tenawid", 14820)))

        Top = 1 / 15 * Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE", "ATOP", 240)))
        Left = 1 / 15 * Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE", "ALEFT", 240)))

        _Check1_0.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk10", 1))
        _Check1_1.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk11", 1))
        _Check1_2.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk12", 0))
        _Check1_3.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk13", 0))

        ' A saved height of at most 2450 twips (about 163 pixels) is replaced by 521 pixels, and a
        ' width of at most 5120 twips by 988 pixels.
        If (15 * Me.Height) <= 2450 Then Me.Height = 521
        If (15 * Me.Width) <= 5120 Then Me.Width = 988

        Timer1.Enabled = True

        Visible = True

        Nstart = 1
        ' vRoomNo gets one column per room seat: row 0 is the running number, row 1 the room index
        ' and row 2 the seat within that room, and vRoomNo(0,0) holds the total. ReDim Preserve
        ' can only grow the last dimension, which is why the count is the second index. Example:
        ' rooms of length 2 and 1 give columns (1,1,1), (2,1,2), (3,2,1) and a total of 3.
        ReDim vRoomNo(2, 1)
        j = 0
        For i = 1 To gintRoom
            ReDim Preserve vRoomNo(2, j + Room(i).intLEN + 1)
            For s = 1 To Room(i).intLEN
                j = j + 1
                vRoomNo(0, j) = j
                vRoomNo(1, j) = i
                vRoomNo(2, j) = s
                vRoomNo(0, 0) = j
            Next s
        Next i

        ' Each checked box counts 1, so iLcnt is the number of text lines shown per cell, from 0
        ' to 4.
        iLcnt = (_Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState)
        Ydiff = CInt(GetSetting("nordaLixT", "v2SIZE" & sAA, "Ydiff", ((15 * Me.Height - 1620) / (YMAX + 2)) / 15))
        Xdiff = CInt(GetSetting("nordaLixT", "v2SIZE" & sAA, "Xdiff", Ydiff * Hiritu / 5))
        If XMAX <= 0 Then XMAX = 7
        If XMAX > Narabi Then XMAX = Narabi

        If (Me.Height - 138 / GSngSysFntHRatio) > 0 Then
            Pic1.Height = Me.Height - 138 / GSngSysFntHRatio
        End If

        ' The font shrinks as the row height Ydiff is shared among more lines (divided by 0.5 plus
        ' iLcnt) and scales with the ratio 7, 10 or 12 over 10.
        Pic1.Font = CFontSize(Pic1.Font, CSng((Ydiff / (0.5 + CDbl(iLcnt))) / 21 * gintFontRatiov2 / 10))
        aida = Ydiff * 0.04

        Pic1.Width = 1 / 15 * (15 * Me.Width - 650 / GSngSysFntHRatio)


        ' The saved Ydiff and Xdiff are replaced by sizes that split Pic1's client area into
        ' YMAX+1 rows and XMAX+1 columns.
        Ydiff = CSng((Pic1.ClientRectangle.Height) / (YMAX + 1))



        Xdiff = CSng((Pic1.ClientRectangle.Width) / (XMAX + 1))

        ' Hiritu is the cell width-to-height ratio times 5, so 5 means square cells; Resize turns
        ' it back with Xdiff = Ydiff * Hiritu / 5.
        Hiritu = Xdiff / Ydiff * 5
        Xstart = 1
        Ystart = 1

        ' The bars and slider stay disabled while their ranges and values are rewritten, and are
        ' enabled again once the setup is done.
        Vbar.Enabled = False
        Hbar.Enabled = False
        Slider1.Enabled = False

        Vbar.Left = 1 / 15 * (15 * Pic1.Left + 15 * Pic1.Width + 1)
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height


        Vbar.Minimum = 1
        Vbar.Value = 1
        i = YMAX
        Vbar.Maximum = Vbar.Maximum + i
        Vbar.LargeChange = i
        ' The vertical range is one row per teacher, class or room seat, depending on which
        ' Option1 button is selected.
        If _Option1_0.Checked = True Then
            Vbar.Maximum = gintTeach
        Else
            If _Option1_1.Checked = True Then
                Vbar.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
            End If
        End If


        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        Hbar.Height = 17


        Hbar.Minimum = 1
        Hbar.Value = 1
        i = XMAX
        Hbar.Maximum = Hbar.Maximum + i - Hbar.LargeChange
        Hbar.LargeChange = i
        ' Maximum works out to Narabi. Because a scroll bar value only reaches Maximum -
        ' LargeChange + 1, the last start column is Narabi - XMAX + 1; for example, with Narabi 30
        ' and XMAX 12 the value can reach 19.
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

        Slider1.Minimum = 1
        If _Option1_0.Checked = True Then
            Slider1.Maximum = gintTeach + 1
            ' YMAX is capped at the number of rows available, so a short list is never laid out
            ' with empty pages.
            If YMAX > gintTeach Then YMAX = gintTeach
        Else
            If _Option1_1.Checked = True Then
                Slider1.Maximum = gintClass + 1
                If YMAX > gintClass Then YMAX = gintClass
            Else
                Slider1.Maximum = vRoomNo(0, 0) + 1
                If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
            End If
        End If
        If Slider1.Maximum < 1 Then Slider1.Maximum = 1
        Slider1.Enabled = False
        ' With no lessons placed the slider sits at its minimum; otherwise it is set to Maximum -
        ' YMAX + Minimum. For example, 20 teachers with YMAX 8 give Maximum 21 and value 14.
        If (gintJyugyo = 0) And (gintSJyugyo = 0) Then
            Slider1.Value = Slider1.Minimum
        Else
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        End If

        iNokoriDisp = GetSetting("nordaLixT", "v2SIZE" & sAA, "iNokoriDisp", 10)
        Vbar.Enabled = True
        Hbar.Enabled = True
        Slider1.Enabled = True

        H = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "AOption", 1))

        ' The restored view type may differ from the one used for the ranges above; the OnResize
        ' call at the end recomputes the slider and vertical ranges for the selected view.
        Option1(H).Checked = True

        ' When every row fits (YMAX equals the total), BSFLG is set, all Narabi columns are shown
        ' and the button offers the partial view ("部分表示"); otherwise it offers the whole view
        ' ("全体表示").
        If gintSINTYOK > 0 And gintDAME > 0 Then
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
            Else
                If _Option1_1.Checked = True Then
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
            End If
        End If

        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)

        ' The guide text is shown only the first time, because MESfrmTenav2 is set to 1
        ' afterwards.
        If MESfrmTenav2 = 0 Then
            gstrGuideMES(1) = "ＡＩ一覧表示の補助表示です。配置された授業を先生・クラス・教室で一覧出来ます。" & vbCr & vbCr &
                           "この補助表示を見ながら、ＡＩ一覧表示でコマの配置調整を行います"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmTenav2 = 1
        End If
        ' Resize does nothing until SFin is True, so the size changes made above did not lay out
        ' the grid; this call runs that layout once, with the restored settings.
        SFin = True
        OnResize(New System.EventArgs())

    End Sub

    Private Sub frmTenav2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.LostFocus
        On Error Resume Next
        ' The same three TeDDS fields are cleared when the form closes.
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        TeDDS.sTC = 0
        Err.Clear()
    End Sub
    ''' <summary>
    ''' This is an ordinary method and is not wired to the Paint event; callers use it to redraw the
    ''' grid.
    ''' </summary>
    Public Overloads Sub frmTenav2_Paint(ByVal eventSender As System.Object)

        On Error Resume Next
        ' paintRunning blocks a nested call while drawing is in progress.
        If paintRunning = True Then Exit Sub
        paintRunning = True
        ' The grid is cleared and then every cell from index 0 to XMAX across and 0 to YMAX down
        ' is drawn through Disp1 onto Pic1's backing image.
        ClsP(Pic1)
        Dim t, h As Integer
        Dim g As Graphics
        g = Graphics.FromImage(Pic1.Image)

        For t = 0 To XMAX
            For h = 0 To YMAX
                Disp1(t, h, 0, g)
            Next

        Next

        g.Dispose()
        ' The flag is released before the settings are saved, and because errors are skipped it is
        ' released even when a Disp1 call fails.
        paintRunning = False
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "YMAX", CStr(YMAX))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "XMAX", CStr(XMAX))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Hiritu", CStr(Hiritu))

        SaveSetting("nordaLixT", "v2SIZE" & sAA, "TenaHei", CStr((15 * Me.Height)))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Tenawid", CStr((15 * Me.Width)))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Ydiff", CStr(Ydiff))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Xdiff", CStr(Xdiff))

        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))

        Err.Clear()

    End Sub
    Public Overloads Sub frmTenav2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' SFin is set only at the end of the Shown handler, so resizes during loading are ignored.
        If SFin = False Then Exit Sub

        ' resizeRunning stops re-entry, since setting Height or Width below raises Resize again.
        If resizeRunning Or Me.Enabled = False Or Me.Visible = False Then
            Exit Sub
        End If

        resizeRunning = True

        Vbar.Enabled = False
        Hbar.Enabled = False
        Slider1.Enabled = False

        On Error Resume Next


        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then

            ' The minimum is 2450 by 5120 twips scaled by GSngSysFntHRatio; with a ratio of 1 that
            ' is about 163 by 341 pixels.
            If (15 * Me.Height) < 2450 Then Me.Height = 2450 / 15 / GSngSysFntHRatio
            If (15 * Me.Width) < 5120 Then Me.Width = 5120 / 15 / GSngSysFntHRatio

            Dim i As Integer

            iLcnt = (_Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState)
            ' With no lines checked there is nothing to lay out, so the bars are re-enabled and resizeRunning
            ' is released before leaving.
            If iLcnt = 0 Then
                Vbar.Enabled = True
                Hbar.Enabled = True
                Slider1.Enabled = True
                resizeRunning = False
                Exit Sub
            End If
            Err.Clear()

            If _Option1_0.Checked = True Then
                Slider1.Maximum = gintTeach + 1
                If YMAX > gintTeach Then YMAX = gintTeach
            Else
                If _Option1_1.Checked = True Then
                    Slider1.Maximum = gintClass + 1
                    If YMAX > gintClass Then YMAX = gintClass
                Else
                    Slider1.Maximum = vRoomNo(0, 0) + 1
                    If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
                End If
            End If
            ' Rows share Pic1's client height evenly, and the column width follows from the kept
            ' aspect value Hiritu.
            Ydiff = (Pic1.ClientRectangle.Height) / (YMAX + 1)
            If Hiritu <= 0 Then Hiritu = 1
            Xdiff = Ydiff * Hiritu / 5.0
            ' The number of columns is the client width over the cell width, rounded, minus 1.
            ' Example: width 780 with Xdiff 60 gives Int(13.5) - 1 = 12.
            XMAX = (Int(Pic1.ClientRectangle.Width / Xdiff + 0.5) - 1)
            If XMAX <= 0 Then XMAX = 1
            ' A nonzero iYOKOFLG forces all Narabi columns, whatever their width.
            If (XMAX > Narabi) Or iYOKOFLG Then XMAX = Narabi

            If (Me.Height - 138 / GSngSysFntHRatio) > 0 Then
                Pic1.Height = Me.Height - 138 / GSngSysFntHRatio
            End If

            Pic1.Font = CFontSize(Pic1.Font, CSng((Ydiff / (0.5 + CDbl(iLcnt))) / 21 * gintFontRatiov2 / 10))
            aida = Ydiff * 0.04
            ' The gap aida is 4% of the row height; any value above 20 becomes 21.
            If aida > 20 Then aida = 21
            Hiritu = Xdiff / Ydiff * 5
            ' When cells are no wider than a fifth of their height, or no columns are left,
            ' _Command2_0 is disabled and Hiritu is held at 1.
            If (Hiritu <= 1) Or (XMAX = 0) Then
                _Command2_0.Enabled = False
                Hiritu = 1
            Else
                _Command2_0.Enabled = True
            End If

            Pic1.Width = 1 / 15 * (15 * Me.Width - 650 / GSngSysFntHRatio)
            ' After Pic1 is resized, Xdiff is stretched so exactly XMAX+1 columns fill the width;
            ' the Hiritu saved below is still the ratio from before this stretch.
            Xdiff = (Pic1.ClientRectangle.Width) / (XMAX + 1)

            Vbar.Left = 1 / 15 * (15 * Pic1.Left + 15 * Pic1.Width + 1)
            Vbar.Top = Pic1.Top
            Vbar.Width = 17
            Vbar.Height = Pic1.Height
            i = YMAX
            Vbar.Maximum = Vbar.Maximum + i
            Vbar.LargeChange = i
            If _Option1_0.Checked = True Then
                Vbar.Maximum = gintTeach
            Else
                If _Option1_1.Checked = True Then
                    Vbar.Maximum = gintClass
                Else
                    Vbar.Maximum = vRoomNo(0, 0)
                End If
            End If
            Hbar.Left = Pic1.Left
            Hbar.Top = Pic1.Bottom + 1
            Hbar.Width = Pic1.Width
            Hbar.Height = 17
            i = XMAX
            Hbar.Maximum = Hbar.Maximum + i - Hbar.LargeChange
            Hbar.LargeChange = i
            Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

            P1FS = Ydiff / (0.5F + iLcnt) * gintFontRatio / 13.33F
            ' This keeps the last page full of columns. Example: with Narabi 30, XMAX 12 and
            ' Xstart 25, the sum 37 exceeds 30, so Xstart and the bar move to 19.
            If (Xstart + XMAX) > Narabi Then
                If XMAX <= Narabi Then
                    Xstart = (Narabi - XMAX + 1)
                    Hbar.Value = Xstart
                End If
            End If
            Dim t, h As Integer
            Dim g As Graphics
            ClsP(Pic1)
            g = Graphics.FromImage(Pic1.Image)

            For t = 0 To XMAX
                For h = 0 To YMAX
                    Disp1(t, h, 0, g)
                Next
            Next
            g.Dispose()
            ' The nine iCTN counters are cleared before subSDisp(0) runs after the redraw.
            For i = 0 To 8
                iCTN(i) = 0
            Next
            subSDisp(0)

            SaveSetting("nordaLixT", "v2SIZE" & sAA, "YMAX", CStr(YMAX))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "XMAX", CStr(XMAX))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "Hiritu", CStr(Hiritu))

            SaveSetting("nordaLixT", "v2SIZE" & sAA, "TenaHei", CStr((15 * Me.Height)))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "Tenawid", CStr((15 * Me.Width)))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "Ydiff", CStr(Ydiff))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "Xdiff", CStr(Xdiff))

            SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
            SaveSetting("nordaLixT", "v2SIZE" & sAA, "BSFLG", BSFLG)

        End If

        Vbar.Enabled = True
        Hbar.Enabled = True
        Slider1.Enabled = True

        ' When rows were removed and the view runs past the last row, it jumps to the last full page.
        If Vbar.Value + Vbar.LargeChange - 1 > Vbar.Maximum Then
            ' The jump happens only when the last full page starts above Minimum. Example: with
            ' Maximum 20, LargeChange 8 and Value 16, the last row 23 is past 20, so the view
            ' scrolls to 13.
            If Vbar.Maximum - Vbar.LargeChange + 1 > Vbar.Minimum Then
                Vbar_Scroll(Vbar, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.SmallIncrement, Vbar.Maximum - Vbar.LargeChange + 1))
            End If
        End If

        Err.Clear()
        resizeRunning = False
    End Sub
    Private Sub frmTenav2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next

        ' Restoring a minimized window first means the size and position saved below are those of
        ' the normal window.
        If (Me.WindowState = System.Windows.Forms.FormWindowState.Minimized) Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If

        SaveSetting("nordaLixT", "v2SIZE" & sAA, "YMAX", CStr(YMAX))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "XMAX", CStr(XMAX))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Hiritu", CStr(Hiritu))


        SaveSetting("nordaLixT", "v2SIZE" & sAA, "TenaHei", CStr((15 * Me.Height)))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Tenawid", CStr((15 * Me.Width)))

        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Ydiff", CStr(Ydiff))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "Xdiff", CStr(Xdiff))
        ' The window position is stored in the shared "v2SIZE" section, so every slot opens at the
        ' same place.
        SaveSetting("nordaLixT", "v2SIZE", "ATOP", CStr((15 * Me.Top)))
        SaveSetting("nordaLixT", "v2SIZE", "ALEFT", CStr((15 * Me.Left)))


        SaveSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("nordaLixT", "v2SIZE" & sAA, "BSFLG", BSFLG)

        TeDDS.sCC = 0
        TeDDS.sTT = 0
        TeDDS.sTC = 0

    End Sub
    ''' <summary>
    ''' Clears only sCC and sTT of TeDDS, leaving sTC as it is.
    ''' </summary>
    Private Sub Frame1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub
    ''' <summary>
    ''' A horizontal move runs subXDisp first and then the same subSDisp(0) call that Resize makes
    ''' after redrawing.
    ''' </summary>
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        subXDisp()
        subSDisp(0)
    End Sub
#Enable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Enable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Enable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Enable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
#Enable Warning BC42105 ' 関数はすべてのパスで値を返すとは限りません
End Class
