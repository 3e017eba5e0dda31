' Handles the button, key, load, paint, resize and close events of a form that draws a grid of
' cells into Pic1, with a vertical and a horizontal scroll bar. Load reads saved sizes and options
' from the settings store under "v3SIZE" & sAA and builds lookup arrays. It then sets sFin and
' calls frmTenav3_Resize, which derives YMAX, XMAX, Ydiff, Xdiff and Hiritu from the window size,
' resets the scroll ranges and redraws every cell through Disp1. The zoom, view-toggle and reset
' buttons only change those shared fields and call Resize again, so layout is derived in one
' place. FormClosing and Deactivate write the layout back to the settings store.
Option Strict Off
Option Explicit On

Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One flag per handler, set on entry and cleared on exit, so a second call reached through
    ''' Resize or DoEvents returns at once instead of running the handler twice.
    ''' </summary>
    Private command2Running, command6Running, command7Running, command8Running, command9Running, paintRunning, resizeRunning As Boolean

    ''' <summary>
    ''' The sender's Tag selects the direction: 1 raises Hiritu so cells get wider and fewer columns
    ''' fit, 0 lowers it. Resize then derives the real layout from the new Hiritu.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        Dim i, h, j As Integer
        ' command2Running blocks re-entry while Resize and DoEvents run.
        If command2Running Then Exit Sub
        command2Running = True

        Err.Clear()

        ' The setting is written before the change and again in case 1, so the stored flag follows
        ' the value in memory.
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        h = Ydiff
        Select Case Index
            Case 1 'ｘ横を拡大
                '横幅と時間の関係
                iYOKOFLG = 0
                SaveSetting("nordaLixT", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
                Hiritu = Hiritu + 1

                ' Hiritu keeps stepping until the column count given by the window width differs
                ' from XMAX, so each click changes the view. Example with Width 1000 and h 40:
                ' Hiritu 8 gives j 64 and Int((14350/64 + 0.5)/15 - 1) = 13; if XMAX is 13, Hiritu
                ' 9 gives j 72 and 12, and the loop stops.
                j = h * Hiritu / 5
                Do While XMAX = Int(0.06666666666666667 * ((15 * Me.Width - 650) / j + 0.5) - 1)
                    Hiritu = Hiritu + 1
                    j = h * Hiritu / 5
                Loop
                ' Hiritu is capped at 20, and the widen button is disabled at the cap.
                If Hiritu >= 20 Then Command2(1).Enabled = False : Hiritu = 20
                Command2(0).Enabled = True
            Case 0 'ｘ横を縮小
                Hiritu = Hiritu - 1
                j = h * Hiritu / 5
                Do While XMAX = Int(0.06666666666666667 * ((15 * Me.Width - 650) / j + 0.5) - 1)
                    Hiritu = Hiritu - 1
                    j = h * Hiritu / 5
                Loop

                ' The lower bound is 1. Narrowing is also disabled once XMAX is 0, or below when
                ' the column count would exceed gintDay * 8.
                If Hiritu <= 1 Or XMAX = 0 Then Command2(0).Enabled = False : Hiritu = 1
                If Int(0.06666666666666667 * ((15 * Me.Width - 650) / j + 0.5) - 1) > gintDay * 8 Then
                    Command2(0).Enabled = False
                End If

                Command2(1).Enabled = True
                ' The test uses the old XMAX. Resize then sets the new XMAX, and Xstart is pulled
                ' back so column Narabi is the last one shown. For example, Narabi 30 and a new
                ' XMAX of 12 give Xstart 19, which shows columns 19 to 30.
                If Xstart + XMAX > Narabi AndAlso XMAX <= Narabi Then
                    frmTenav3_Resize(Me, New System.EventArgs())
                    Xstart = Narabi - XMAX + 1
                    Hbar.Value = Xstart
                End If
        End Select
        ' Resize replaces Hiritu with the ratio that actually fits Pic1, so the stored value after
        ' a click may differ from the stepped one.
        frmTenav3_Resize(Me, New System.EventArgs())

        command2Running = False
        ' Pending messages are processed only after command2Running is released.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clears TeDDS.sCC and TeDDS.sTT, the same reset done by Form_DragDrop and FormClosing.
    ''' </summary>
    Private Sub Command2_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0 : TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Escape (27) while gintDAME is 1 sets gintCHUDAN to 1. The key is passed on unchanged, and a
    ''' zero code is marked handled. The other KeyPress handlers in this form repeat this pattern.
    ''' </summary>
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Command2_1.KeyPress, _Command2_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)

        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        If command6Running = True Then Exit Sub
        ' Refused while gintDAME is above 0; command6Running blocks a second click during the call.
        If gintDAME > 0 Then Exit Sub
        command6Running = True

        sItteModosi()

        command6Running = False
    End Sub

    ''' <summary>
    ''' Toggles BSFLG between a fixed partial view and a view of all Narabi columns, and the button
    ''' shows the name of the other view.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        If command7Running = True Then Exit Sub
        command7Running = True

        Err.Clear()
        Xstart = 1
        ' Resize replaces YMAX with TenatblVICnt and derives XMAX from Hiritu, so Hiritu 8 is what
        ' fixes the partial view's column width.
        If BSFLG Then
            iYOKOFLG = 0
            YMAX = 10
            XMAX = 18
            Hiritu = 8
            Command7.Text = "全体表示"
            BSFLG = False
        Else
            ' With iYOKOFLG at 1, Resize keeps XMAX at Narabi. Hiritu here is only a starting
            ' value, because Resize recomputes it from Pic1's width.
            iYOKOFLG = 1
            XMAX = Narabi
            Hiritu = XMAX / YMAX / 5

            Command7.Text = "部分表示"
            BSFLG = True
        End If
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)

        frmTenav3_Resize(Me, New System.EventArgs())

        command7Running = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command7.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        If command8Running = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        command8Running = True

        sItteModosiUndo()

        command8Running = False
    End Sub

    ''' <summary>
    ''' Shows all Narabi columns, scrolls both bars to the start and leaves BSFLG False.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        If command9Running = True Then Exit Sub
        command9Running = True

        Err.Clear()
        iYOKOFLG = 1
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        Command7.Text = "全体表示"
        BSFLG = False
        XMAX = Narabi
        ' Splits Pic1's client width evenly over XMAX + 1 slots; a width of 620 with Narabi 30
        ' gives Xdiff 20. Hiritu 5 makes Ydiff equal to Xdiff until Resize recomputes both.
        Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1.0F)
        Hiritu = 5
        Ydiff = Xdiff * 5 / Hiritu
        Vbar.Value = 1
        Hbar.Value = 1
        Xstart = 1
        frmTenav3_Resize(Me, New System.EventArgs())

        command9Running = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0 : TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets Pic1DGI to PictIcnMou while something is dragged over the form.
    ''' </summary>
    Private Sub Form_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)

        Pic1DGI = PictIcnMou

    End Sub

    Private Sub frmTenav3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Public Sub frmTenav3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, h, j As Integer

        ' Builds the control arrays indexed by number. Option4's slots 7, 10 and 12 hold the three
        ' buttons, so Option4(gintFontRatiov2) picks the matching one directly.
        Check1 = New System.Windows.Forms.CheckBox() {_Check1_0, _Check1_1, _Check1_2, _Check1_3}
        Com1 = New System.Windows.Forms.Button() {_Com1_0}
        Command2 = New System.Windows.Forms.Button() {_Command2_0, _Command2_1}
        Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, _Option4_12}
        If Me.Visible = False Then Me.Visible = True

        'ハンド用配列
        TenatblVICnt = TenatblVCnt
        ' TenatblVI receives a Clones() copy of each TenatblV entry from 0 to TenatblVCnt.
        ReDim TenatblVI(TenatblVICnt + 1)
        For j = 0 To TenatblVICnt
            TenatblVI(j) = TenatblV(j).Clones()
        Next
        mdi2019.menuITIRAN.Checked = True

        Call sNarabiSET()

        ' From here on, errors in Load are ignored.
        On Error Resume Next
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)
        gintObiMax = 0
        ' Gives each (day, hour) pair with iNM above 0 a running number in row order. For example,
        ' pairs (1,2), (1,5) and (2,1) get 1, 2 and 3, and gintObiMax ends as the count.
        For i = 1 To gintDay
            For h = 1 To gintHour
                If gintKihon.iNM(i, h) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(i, h) = gintObiMax
                End If
            Next
        Next

        ' Zero or negative stored values are replaced by fixed defaults before they are used as
        ' divisors.
        iYOKOFLG = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "iYokoFLG", 0))
        YMAX = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "YMAX", 8))
        If YMAX <= 0 Then YMAX = 1
        XMAX = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "XMAX", 12))
        If XMAX <= 0 Then XMAX = 12
        Hiritu = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "Hiritu", 4))
        If Hiritu <= 0 Then Hiritu = 8
        gintFontRatiov2 = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "FontRatiov2", 10))
        If gintFontRatiov2 = 12 Or gintFontRatiov2 = 10 Or gintFontRatiov2 = 7 Then
            ' Setting Checked here raises Option4_CheckedChanged, which returns because sFin is
            ' still False.
            Option4(gintFontRatiov2).Checked = True
        End If

        Check1(0).CheckState = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "Chk10", 1))
        Check1(1).CheckState = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "Chk11", 1))
        Check1(2).CheckState = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "Chk12", 0))
        Check1(3).CheckState = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "Chk13", 0))
        ' Sizes are stored at 15 times their pixel value, so 14820 gives a width of 988. ATOP and
        ' ALEFT are stored without sAA, so every sAA shares one position.
        Me.Height = 0.06666666666666667 * Math.Abs(CInt(GetSetting("nordaLixT", "v3SIZE" & sAA, "TenaHei", 7830)))
        Me.Width = 0.06666666666666667 * Math.Abs(CInt(GetSetting("nordaLixT", "v3SIZE" & sAA, "Tenawid", 14820)))
        Me.Top = 0.06666666666666667 * Math.Abs(CInt(GetSetting("nordaLixT", "v3SIZE", "ATOP", 240)))
        Me.Left = 0.06666666666666667 * Math.Abs(CInt(GetSetting("nordaLixT", "v3SIZE", "ALEFT", 240)))
        Nstart = 1


        ' vRoomNo maps unit number j to room i and position h, and vRoomNo(0, 0) holds the total.
        ' Rooms with intLEN 2 and 3 give units 1 to 5, with unit 3 at room 2, position 1. Units
        ' run along the last dimension because ReDim Preserve can only grow that one.
        ReDim vRoomNo(2, 1)
        j = 0
        For i = 1 To gintRoom
            ReDim Preserve vRoomNo(2, j + Room(i).intLEN + 1)
            For h = 1 To Room(i).intLEN
                j = j + 1
                vRoomNo(0, j) = j 'jがユニット番号
                vRoomNo(1, j) = i
                vRoomNo(2, j) = h
                vRoomNo(0, 0) = j '表示個数を求めるため
            Next
        Next


        ' iLcnt counts the checked boxes. Resize skips drawing when it is 0, and it divides the
        ' cell height when sizing the font.
        iLcnt = Check1(0).CheckState + Check1(1).CheckState + Check1(2).CheckState + Check1(3).CheckState
        ' Without saved values, Ydiff comes from the form height and Xdiff from Ydiff and Hiritu.
        Ydiff = GetSetting("nordaLixT", "v3SIZE" & sAA, "Ydiff", 0.06666666666666667 * (15 * Me.Height - 1620) / (YMAX + 2))
        Xdiff = GetSetting("nordaLixT", "v3SIZE" & sAA, "Xdiff", Ydiff * Hiritu / 5)

        If XMAX <= 0 Then XMAX = 1
        If XMAX > Narabi Then XMAX = Narabi


        Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 1620 / GSngSysFntHRatio)


        Pic1.Font = CFontSize(Pic1.Font, Ydiff / (0.5 + iLcnt) / 21 * gintFontRatiov2 / 10 / 1.3F)
        aida = Ydiff * 0.04
        Pic1.Width = 0.06666666666666667 * (15 * Me.Width - 750 / GSngSysFntHRatio)
        ' A Ydiff that is 2 or less, or that leaves no height for the grid, is replaced by the
        ' height-based value.
        If 15 * Me.Height - 1620 - Ydiff <= 0 Or Ydiff <= 2 Then Ydiff = 0.06666666666666667 * (15 * Me.Height - 1620) / (YMAX + 2)
        Xdiff = (15 * Me.Width - 650) / (XMAX + 1) / 15
        ' Hiritu 5 means Xdiff equals Ydiff; Xdiff 40 with Ydiff 20 gives 10.
        Hiritu = Xdiff / Ydiff * 5
        Xstart = 1 '点の位置
        Ystart = 1

        Vbar.Enabled = False
        Hbar.Enabled = False

        Vbar.Left = Pic1.Right + 1
        Vbar.Top = Pic1.Top
        Vbar.Width = 17
        Vbar.Height = Pic1.Height
        Vbar.Minimum = 1
        Vbar.Value = 1 'ただし1始まり
        i = YMAX
        ' A ScrollBar's Value can reach Maximum - LargeChange + 1, so adding LargeChange - 1 lets
        ' Vbar reach TenatblVICnt + 1.
        Vbar.Maximum = Vbar.Maximum + i - Vbar.LargeChange
        Vbar.LargeChange = i
        Vbar.Maximum = TenatblVICnt + 1 + Vbar.LargeChange - 1  'maxの最後のアイテム + Vbar.LargeChange - 1


        Hbar.Left = Pic1.Left
        Hbar.Top = 0.06666666666666667 * (15 * Pic1.Top + 15 * Pic1.Height + 1)
        Hbar.Width = Pic1.Width
        Hbar.Height = 17
        Hbar.Minimum = 1
        Hbar.Value = 1 'ただし1始まり
        i = XMAX
        Hbar.Maximum = Hbar.Maximum + i - Hbar.LargeChange
        Hbar.LargeChange = i
        ' Likewise, Hbar can reach Narabi - XMAX + 1, the first start position that shows column
        ' Narabi.
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1
        iNokoriDisp = CShort(GetSetting("nordaLixT", "v3SIZE" & sAA, "iNokoriDisp", 10))

        Vbar.Enabled = True
        Hbar.Enabled = True

        ' Command6 needs ItteCount above 0. Command8 is off when ItteCountMAX is 0 or ItteCount
        ' has reached it. Paint and Resize repeat this check.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If

        Me.BringToFront()


        ' When gintSINTYOK and gintDAME are both above 0, the view is marked whole only if YMAX
        ' already equals TenatblVICnt.
        If gintSINTYOK > 0 And gintDAME > 0 Then
            If YMAX = TenatblVICnt Then
                BSFLG = True
                XMAX = Narabi
                Hiritu = Xdiff / Ydiff * 5
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
                BSFLG = False
            End If
        End If

        ' Enables Resize and the option handlers; the call that follows does the first full layout
        ' and draw.
        sFin = True
        frmTenav3_Resize(Me, New System.EventArgs())
        ' The guide text is shown only while MESfrmTenav3 is 0, and setting it to 1 stops it from
        ' repeating.
        If MESfrmTenav3 = 0 Then
            gstrGuideMES(1) = "ＡＩ一覧表示の関連情報表示です。配置された授業を先生・クラス・教室・科目をまとめて一覧出来ます。オプションの指定でタイル形式のグラフィック表示と切り替えられます。" & vbCr & vbCr & "この表示を見ながら、ＡＩ一覧表示でコマの配置調整を行います"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmTenav3 = 1
        End If

    End Sub

    Private Sub frmTenav3_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Saves the position only after Load has finished, scaled by 15 as Load expects.
        If sFin = False Then Exit Sub
        On Error Resume Next
        SaveSetting("nordaLixT", "v3SIZE", "ATOP", 15 * Me.Top)
        SaveSetting("nordaLixT", "v3SIZE", "ALEFT", 15 * Me.Left)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Runs Resize, which clears and draws the grid, then draws all XMAX + 1 by YMAX + 1 cells
    ''' again. The column index goes first to Disp1, as in Resize.
    ''' </summary>
    Public Sub frmTenav3_Paint(ByVal eventSender As System.Object)
        Dim y As Integer
        Dim x As Integer
        Dim P1 As System.Drawing.Graphics
        On Error Resume Next
        If paintRunning Then Exit Sub
        paintRunning = True
        frmTenav3_Resize(Me, New System.EventArgs())

        ' ClsP is called only when Pic1 has no image yet, so Graphics.FromImage has a bitmap to
        ' draw on.
        If Pic1.Image Is Nothing Then
            Call ClsP(Pic1)
        End If
        P1 = System.Drawing.Graphics.FromImage(Pic1.Image)

        For y = 0 To XMAX
            For x = 0 To YMAX
                Call Disp1(y, x, 0, P1)
            Next x
        Next y
        P1.Dispose()


        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If

        paintRunning = False
        Err.Clear()
    End Sub

    Public Sub frmTenav3_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Dim nX, nH As Integer
        Dim P1 As System.Drawing.Graphics

        ' sFin stays False until Load finishes, so resize events raised while Load sets sizes and
        ' fonts do nothing; resizeRunning blocks re-entry from nested calls.
        If sFin = False Then Exit Sub
        If resizeRunning = True Or Me.Enabled = False Or Me.Visible = False Then Exit Sub
        resizeRunning = True

        ' Both bars stay disabled while the layout changes and are enabled again on every exit
        ' after the guards, including the early one when no box is checked.
        Vbar.Enabled = False
        Hbar.Enabled = False
        On Error Resume Next

        ' A minimized window keeps its last layout.
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then

            iLcnt = Check1(0).CheckState + Check1(1).CheckState + Check1(2).CheckState + Check1(3).CheckState
            If iLcnt = 0 Then Vbar.Enabled = True : Hbar.Enabled = True : resizeRunning = False : Exit Sub

            Err.Clear()

            ' YMAX always becomes TenatblVICnt, so every row fits the height; a client height of
            ' 440 with TenatblVICnt 10 gives Ydiff 40.
            YMAX = TenatblVICnt
            Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 1920 / GSngSysFntHRatio)
            Pic1.Font = CFontSize(Pic1.Font, Ydiff / (0.5F + iLcnt) * gintFontRatiov2 / 10 / 1.3F)
            Pic1.Width = 0.06666666666666667 * (15 * Me.Width - 750 / GSngSysFntHRatio)

            Ydiff = Pic1.ClientRectangle.Height / (YMAX + 1.0F)
            If Hiritu <= 0 Then Hiritu = 1

            ' The requested cell width fixes how many columns fit. Ydiff 40 with Hiritu 8 gives
            ' Xdiff 64, and a width of 1000 then gives XMAX 13.
            Xdiff = Ydiff * Hiritu / 5.0
            XMAX = Int(0.06666666666666667 * ((15 * Me.Width - 650) / Xdiff + 0.5) - 1)

            If XMAX <= 0 Then XMAX = 1
            ' XMAX never exceeds Narabi and is forced to it while iYOKOFLG is 1.
            If XMAX > Narabi Or iYOKOFLG = 1 Then
                XMAX = Narabi
            End If
            If BSFLG Then
                If Xdiff / (Ydiff / (0.5 + iLcnt)) < 0.4 Then
                End If
            End If
            aida = Ydiff * 0.04
            If aida > 20 Then aida = 21
            ' Xdiff is recomputed so that XMAX + 1 columns fill Pic1 exactly, and Hiritu becomes
            ' the ratio that results; for example, 13 columns over a width of 980 give Xdiff 70
            ' and Hiritu 8.75.
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
            Hiritu = Xdiff / Ydiff * 5
            If Hiritu <= 1 Or XMAX = 0 Then Command2(0).Enabled = False : Hiritu = 1 Else Command2(0).Enabled = True
            ' P1FS uses gintFontRatio, while Pic1's font uses gintFontRatiov2.
            P1FS = Ydiff / (0.5F + iLcnt) * gintFontRatio / 13.33F

            Vbar.Left = 0.06666666666666667 * (15 * Pic1.Left + 15 * Pic1.Width + 1)
            Vbar.Top = Pic1.Top
            Vbar.Width = 17
            Vbar.Height = Pic1.Height
            Vbar.Maximum = Vbar.Maximum + YMAX - Vbar.LargeChange
            Vbar.LargeChange = YMAX

            ' Because YMAX equals TenatblVICnt, Vbar's reachable range shrinks to the single value
            ' 1.
            Vbar.Maximum = TenatblVICnt - YMAX + 1 + Vbar.LargeChange - 1

            Hbar.Left = Pic1.Left
            Hbar.Top = 0.06666666666666667 * (15 * Pic1.Top + 15 * Pic1.Height + 1)
            Hbar.Width = Pic1.Width
            Hbar.Height = 17
            Hbar.Maximum = Hbar.Maximum + XMAX - Hbar.LargeChange
            Hbar.LargeChange = XMAX
            Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1

            'あらかじめ消しとかないと表示で消される
            Call ClsP(Pic1)

            P1 = System.Drawing.Graphics.FromImage(Pic1.Image)

            For nX = 0 To XMAX
                For nH = 0 To YMAX
                    Call Disp1(nX, nH, 0, P1)
                Next nH
            Next nX
            P1.Dispose()
            ' iCTN(0) to iCTN(8) are zeroed after each full draw.
            For nX = 0 To 8
                iCTN(nX) = 0
            Next

            If ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If
        End If
        Vbar.Enabled = True
        Hbar.Enabled = True
        ' Once every column is visible, iYOKOFLG becomes 1 and later resizes keep all columns
        ' until Command2 widening clears it.
        If XMAX = Narabi Then iYOKOFLG = 1
        Err.Clear()
        resizeRunning = False

    End Sub

    Private Sub frmTenav3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        ' A minimized window is restored first so the saved sizes are those of the normal window.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            System.Windows.Forms.Application.DoEvents()
        End If
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "YMAX", YMAX)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "XMAX", XMAX)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "Hiritu", Hiritu)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "TenaHei", 15 * Me.Height)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "Tenawid", 15 * Me.Width)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "Ydiff", Ydiff)
        SaveSetting("nordaLixT", "v3SIZE" & sAA, "Xdiff", Xdiff)
        SaveSetting("nordaLixT", "v3SIZE", "ATOP", 15 * Me.Top)
        SaveSetting("nordaLixT", "v3SIZE", "ALEFT", 15 * Me.Left)
        TeDDS.sCC = 0 : TeDDS.sTT = 0 : TeDDS.sTC = 0 'Dragのときは、わたりの起動をしない
        TeBlue.sJJ = 0 '入れ替え候補のリストに戻す目印
    End Sub

    ''' <summary>
    ''' Redraws through subXDisp; newScrollValue is not used.
    ''' </summary>
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        Call subXDisp()
    End Sub

    Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Hbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    ''' <summary>
    ''' Takes the new font ratio from the checked button's Tag, saves it and runs Resize so Pic1's
    ''' font follows.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_12.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged

        ' Returns during Load, when Option4 is set from the stored ratio, so that value is not
        ' saved back or laid out twice.
        If sFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim t As Integer
            t = eventSender.Tag
            gintFontRatiov2 = t
            SaveSetting("nordaLixT", "SIZE" & sAA, "FontRatiov2", gintFontRatiov2)
            frmTenav3_Resize(Me, New System.EventArgs)
        End If
    End Sub

End Class
