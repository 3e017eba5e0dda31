''' <summary>
''' Shows one picture-box tile per class, numbered 1 to gintClass, laid out in a grid of XX columns
''' by yy rows so that Pcount tiles are on screen at once, starting at CurPoint. frmClassJA_Paint
''' works out the grid from the form size and the tile size ViewXpC2 by ViewYpC2, which are in twips
''' and divided by 15 for pixels. It also derives the font size, places the visible tiles and has
''' Picture1_Paint draw each tile's name, total hours and a status tint taken from fCJcheck. The
''' Command3 buttons page forward or back and grow or shrink the tiles, and both they and Resize
''' repaint. Double-click opens or raises a frmClassJS for the tile, right-click shows the mdi2010
''' class popup, and closing saves the sizes with SaveSetting.
''' </summary>
Friend Class frmClassJA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of tile columns that fit the form width. Zero means the form is closing, and Paint
    ''' then does nothing.
    ''' </summary>
    Dim XX As Integer
    ''' <summary>
    ''' Tiles per page, always XX * yy and at least 1.
    ''' </summary>
    Dim Pcount As Integer
    Dim yy As Integer
    ''' <summary>
    ''' 1-based class number shown in the first tile of the current page. Paint keeps it at a page
    ''' start, 1 + k * Pcount.
    ''' </summary>
    Dim CurPoint As Integer

    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer

    ''' <summary>
    ''' Font size for tile text, the smaller of ViewXpC2 / 155 and ViewYpC2 / 50.
    ''' </summary>
    Dim fonSZ As Single
    Dim fonSZW As Single
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim busy As Integer

    ''' <summary>
    ''' Tiles indexed by class number. Slot 0 is never laid out, so the array holds gintClass + 1
    ''' entries.
    ''' </summary>
    Public Picture1() As PictureBox

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The form lives inside mdi2010, so the parent is shown as well.
        MdiParent = mdi2010
        mdi2010.Show()

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared handler for the four Command3 buttons. The button's Tag selects the action: 0 next
    ''' page, 1 previous page, 2 enlarge, 3 shrink.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Get the Index for the control that was clicked.
        Dim Index As Integer = eventSender.tag

        Dim ICount As Object

        Select Case Index
            Case 0
                ' A page only advances if its first class would still exist. For example, with 10
                ' classes and Pcount 6, it moves from 1 to 7 but not from 7 to 13.
                If CurPoint + Pcount <= gintClass Then
                    If 0 < gintClass And gintClass > Pcount Then
                        For Each ICount In Picture1
                        Next
                    End If
                    CurPoint = CurPoint + Pcount
                    frmClassJA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    If 0 < gintClass And gintClass > Pcount Then
                        For Each ICount In Picture1
                        Next
                    End If
                    ' Stepping back is clamped at 1, and Paint realigns CurPoint to a page start
                    ' anyway.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then
                        CurPoint = 1
                    End If
                    frmClassJA_Paint(Me)
                End If
            Case 3
                ' Scaling by (fonSZ - 1) / fonSZ makes the new fonSZ about one smaller. With the
                ' default 1100 by 380 tile, fonSZ is about 7.10 and the tile becomes about 945 by
                ' 326. Nothing shrinks once fonSZ is 2 or less.
                If fonSZ > 2 Then
                    ViewXpC2 = ViewXpC2 * (fonSZ - 1) / fonSZ
                    ViewYpC2 = ViewYpC2 * (fonSZ - 1) / fonSZ
                    fonSZ = ViewXpC2 / 155
                    If fonSZ > ViewYpC2 / 50 Then
                        fonSZ = ViewYpC2 / 50
                    End If
                    fonSZW = fonSZ + 1
                    frmClassJA_Paint(Me)
                End If
            ' Grows the tile by (fonSZ + 1) / fonSZ, so the default 1100 wide becomes about 1255
            ' and fonSZ about 8.10. It only enlarges while the tile width in twips stays below the
            ' MDI parent's width in twips, less 100.
            Case 2
                '   拡大
                If ViewXpC2 + 100 < 15 * mdi2010.Width Then
                    ViewXpC2 = ViewXpC2 * (fonSZ + 1) / fonSZ
                    ViewYpC2 = ViewYpC2 * (fonSZ + 1) / fonSZ
                    fonSZ = ViewXpC2 / 155
                    If fonSZ > ViewYpC2 / 50 Then
                        fonSZ = ViewYpC2 / 50
                    End If
                    fonSZW = fonSZ + 1
                    frmClassJA_Paint(Me)
                End If
        End Select
    End Sub

    Private Sub frmClassJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The form stays disabled until the first layout is done. Event handlers are removed
        ' before being added so that a second Load cannot attach them twice.
        Me.Enabled = False

        Dim ShtCnt As Integer = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        ' The tile array is sized for gintClass before sJSSETALL runs and before error handling
        ' starts.
        PictureBoxARM(Picture1, gintClass, False)
        sJSSETALL()
        On Error GoTo Load_Error

        ' A zero saved size means nothing has been stored yet. The default form size in twips is
        ' then scaled by GSngSysFntHRatio.
        If ViewXFC2 = 0 Then
            Me.Width = 5920 / 15 / GSngSysFntHRatio
            Me.Height = 4068 / 15 / GSngSysFntHRatio
        Else
            Me.Width = ViewXFC2 / 15
            Me.Height = ViewYFC2 / 15
        End If

        If ViewXpC2 = 0 Then
            ViewXpC2 = 1100
            ViewYpC2 = 380
        End If

        ' Fits tiles with 5% spacing into the client area, less margins. For example, a
        ' 400-pixel-wide form with a ratio of 1 gives Int((6000 - 100) / 1155) = 5 columns.
        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpC2 * 1.05))
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy

        frmClassJA_Paint(Me)

        Me.Enabled = True
        Exit Sub

Load_Error:

        ' Error 7 (out of memory) is retried up to six times with Resume, letting pending messages
        ' run in between, before the form gives up and closes. Any other error is reported and
        ' skipped with Resume Next.
        Select Case Err.Number

            Case 7
                If ShtCnt > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", 16, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                Else
                    ShtCnt = ShtCnt + 1
                    Application.DoEvents()
                    Err.Clear()
                    Resume
                End If
            Case Else
                MsgBox("Load Error " & Str(Err.Number), 16, "Load Error")
                Err.Clear()
                Resume Next
        End Select
    End Sub

    Public Sub frmClassJA_Paint(ByVal eventSender As System.Object)
        Dim i As Integer

        ' XX is 0 before Load sets it and after FormClosing clears it, so repaints during those
        ' phases are ignored.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        Me.SuspendLayout()

        XX = Int((15 * Me.Width - 100 / GSngSysFntHRatio) / (ViewXpC2 * 1.05))
        yy = Int((15 * Me.Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05))
        ' If not even one tile fits, the form is resized to hold exactly one column or row.
        If XX = 0 Then
            Me.Width = ViewXpC2 * 1.05 / 15
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = (ViewYpC2 * 1.05 + 822 / GSngSysFntHRatio) / 15
            yy = 1
        End If
        Pcount = XX * yy
        fonSZ = ViewXpC2 / 155

        If fonSZ > ViewYpC2 / 50 Then
            fonSZ = ViewYpC2 / 50
        End If
        fonSZW = fonSZ + 1

        ' Snaps CurPoint to the start of its page after a resize changes Pcount. For example,
        ' CurPoint 8 with Pcount 6 gives Int(7 / 6) * 6 + 1 = 7.
        If Pcount > 1 Then
            CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If

        If CurPoint > gintClass Then
            CurPoint = 1
        End If

        If gintClass >= 0 Then
            ' Rebuilds the tile array only when its upper bound no longer matches the class count.
            If Picture1.Length - 1 <> gintClass Then PrePictureBox(Me, Picture1, gintClass)
        End If

        '  gintClassに基づいて、PictureBoxを作成
        If gintClass > 0 Then
            For i = 1 To gintClass
                ' Only classes from CurPoint to CurPoint + Pcount - 1 are shown and painted. All
                ' others are hidden.
                If i >= CurPoint And i < CurPoint + Pcount Then
                    Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)

                    Picture1(i).Enabled = True

                    Picture1(i).Width = ViewXpC2 / 15
                    Picture1(i).Height = ViewYpC2 / 15
                    Picture1(i).Visible = True
                    Picture1_Paint(Picture1(i))

                    ' Position depends on the tile's place within its page. With XX 3, Pcount 6
                    ' and i = 8, column is 7 Mod 3 = 1 and row is Int((7 Mod 6) / 3) = 0.
                    Picture1(i).Left = (((i - 1) Mod XX) * ViewXpC2 * 1.05 + 10) / 15
                    Picture1(i).Top = (Int(((i - 1) Mod Pcount) / XX) * ViewYpC2 * 1.05 + 480 / GSngSysFntHRatio) / 15


                    ' Handlers are detached first because this runs on every repaint and would
                    ' otherwise stack duplicates.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick

                    RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp

                Else
                    Picture1(i).Visible = False
                End If

            Next i
        End If

        ' Tiles join the form's controls the first time they are visible, so tiles from unvisited
        ' pages are never added.
        Array.ForEach(Picture1,
                      Sub(pbox)
                          If Me.Controls.Contains(pbox) = False AndAlso _
                              pbox.Visible Then
                              Me.Controls.Add(pbox)
                          End If
                      End Sub)


        Me.ResumeLayout(False)

    End Sub

    Private Sub frmClassJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        frmClassJA_Paint(Me)
    End Sub

    Private Sub frmClassJA_FormClosing(ByVal eventSender As System.Object, _
            ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Application.DoEvents()
        On Error Resume Next
        ' The window is restored first, so the saved ViewXFC2 and ViewYFC2 hold the normal size
        ' rather than a minimized or maximized one.
        Me.WindowState = 0

        On Error Resume Next

        Dim ua As Object
        ' Every open frmClassJS child is closed along with this form.
        For Each ua In mdi2010.MdiChildren
            If "frmClassJS" = ua.Name Then
                ua.Close()
                Application.DoEvents()
            End If
        Next

        Application.DoEvents()

        Err.Clear()
        ViewXFC2 = 15 * Me.Width
        ViewYFC2 = 15 * Me.Height
        SaveSetting(gconstRegName, "SIZE", "ViewXpC2", CStr(ViewXpC2))
        SaveSetting(gconstRegName, "SIZE", "ViewYpC2", CStr(ViewYpC2))
        SaveSetting(gconstRegName, "SIZE", "ViewXFC2", CStr(ViewXFC2))
        SaveSetting(gconstRegName, "SIZE", "ViewYFC2", CStr(ViewYFC2))

        ' Setting XX to 0 stops any later Paint, such as from Resize, from laying out a closing
        ' form.
        XX = 0

        Application.DoEvents()

    End Sub

    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer


        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Index = eventSender.Tag

        ' Static flag that ignores a double-click arriving while an earlier one is still opening a
        ' form. It is cleared on both exit paths.
        Static InUse As Boolean
        If InUse = True Then Exit Sub
        InUse = True

        Err.Clear()
        ' gintCNO carries the chosen class number for the frmClassJS being shown or created.
        gintCNO = Index

        WindowState = 0
        Dim ua As Object
        ' A frmClassJS already open whose lblClass matches this class is reused instead of
        ' creating a second one.
        For Each ua In mdi2010.MdiChildren
            If "frmClassJS" = ua.Name Then
                If Val(ua.lblClass.Text) = Index Then
                    ua.Show()
                    ua.WindowState = 0
                    ua.BringToFront()
                    InUse = False
                    Exit Sub
                End If
            End If
        Next
        Dim NewForm As frmClassJS
        NewForm = New frmClassJS
        NewForm.Show()
        NewForm.BringToFront()
        InUse = False
        Application.DoEvents()
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Dividing MouseButtons by &H100000 maps Left to 1 and Right to 2, so only a right-click
        ' opens the popup.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag

        If Button = 2 Then
            gintCNO = Index

            mdi2010._menuClassJM_1.Visible = True
            mdi2010._menuClassJM_2.Visible = False
            mdi2010._menuClassJM_3.Visible = False
            mdi2010._menuClassJM_4.Visible = False
            mdi2010._menuClassJM_5.Visible = True
            mdi2010._menuClassJM_6.Visible = True

            mdi2010.popupClassJ.Show(eventSender, X, Y)

        End If
    End Sub

    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim Index As Integer
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Index = eventSender.Tag

        ' Hidden tiles and a zero font size, before Paint has run, are skipped.
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub

        ClsP(Picture1(Index))

        Dim g As Graphics = Graphics.FromImage(Picture1(Index).Image)


        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


        Dim X As Single
        Dim Y As Single

        Dim i As Integer
        Dim No As Integer
        Dim Index2 As Integer
        Dim j As Integer

        ' fCJcheck's sign picks the tint and tooltip: positive means too many class hours,
        ' negative too few. No receives the total hours drawn below.
        i = fCJcheck(Index, Index2, j, No)

        If i > 0 Then

            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
            ToolTip1.SetToolTip(Picture1(Index), "授業時数が多すぎます。授業時数を減らしてください。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")

        ElseIf i < 0 Then
            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)
            ToolTip1.SetToolTip(Picture1(Index), "授業時数が少なく、クラスに空き時間が生じます。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")

        Else
            Picture1(Index).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
            ToolTip1.SetToolTip(Picture1(Index), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")

        End If


        X = 0
        Y = 0
        X = 0
        ' The name line starts a tenth of a line down. The total line is drawn one fonSZ in and
        ' 1.2 lines down.
        Y = fonSZ * 1.333F * 0.1

        ' When gintCColorFlg is set the name uses the class's own lngColor; otherwise it is black,
        ' and the total line is always black.
        If gintCColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If
        PSTRMaker(X, Y, Picture1(Index).Font, Picture1(Index).ForeColor, g, Trim(Class_Renamed(Index).strName) + " クラス")


        Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)

        X = (fonSZ) * 1
        Y = (fonSZ * 1.333F) * 1.2F
        PSTRMaker(X, Y, Picture1(Index).Font, Picture1(Index).ForeColor, g, "合計: " & CStr(No) & " 時間")
        g.Dispose()

    End Sub

End Class
