' Shows every class as a tile in a paged grid, tinting each tile by whether its scheduled hours
' are too many, too few or balanced, and printing its name and total hours. Load sizes the form
' and tiles from the shared ViewXFC2/ViewYFC2 and ViewXpC2/ViewYpC2 values, which are kept at 15
' units per pixel, and then calls frmClassJA_Paint. Resize and the page and zoom buttons also call
' that method, which recomputes columns, rows and font size before laying out and drawing the
' tiles of the current page. Double-clicking a tile opens or reuses a frmClassJS window for that
' class, and right-clicking opens a shared popup menu. Closing stores the sizes with SaveSetting
' and sets XX to 0 so that later repaint requests do nothing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Friend Class frmClassJA
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of tile columns that fit the form width; 0 also marks a closed form, which makes
    ''' frmClassJA_Paint return at once.
    ''' </summary>
    Private XX As Integer
	''' <summary>
	''' Tiles per page, equal to XX * yy after each layout pass.
	''' </summary>
	Private Pcount As Integer
	Private yy As Integer
	''' <summary>
	''' 1-based class number of the first tile on the current page; frmClassJA_Paint snaps it to a
	''' page boundary.
	''' </summary>
	Private CurPoint As Integer
	Private modeFLG As Integer
	Private updateFLG As Integer
	Private popupMODE As Integer
	''' <summary>
	''' Font size derived from the tile size as the smaller of ViewXpC2/155 and ViewYpC2/50; each
	''' zoom step changes it by one.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single
	Private pX As Single
	Private pY As Single
	Private pXX As Single
	Private pYY As Single
	Private busy As Integer
	''' <summary>
	''' Tile array; the layout loop uses slots 1 to gintClass, and the handlers use each tile's Tag
	''' as its index into this array.
	''' </summary>
	Public Picture1() As System.Windows.Forms.PictureBox

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
        Close()
	End Sub

	''' <summary>
	''' Shared handler for four buttons, told apart by Tag: 0 is next page, 1 is previous page, 2
	''' zooms in and 3 zooms out, and each ends with a full frmClassJA_Paint.
	''' </summary>
	Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim index As Integer = eventSender.Tag
		Dim mess As Object
		Select Case index
			Case 0 '次
				' Moves forward only when a class lies beyond the current page; with 10 classes
				' and Pcount 4, CurPoint 5 moves to 9, but at 9 it stays because 13 > 10.
				If CurPoint + Pcount > gintClass Then Exit Sub
				
				If gintClass > 0 And gintClass > Pcount Then
                    For Each mess In Picture1
                    Next
                End If
                CurPoint = CurPoint + Pcount 
                frmClassJA_Paint(Me)
			Case 1 '前
				If CurPoint <= 1 Then Exit Sub
				
				If gintClass > 0 And gintClass > Pcount Then
                    For Each mess In Picture1
                    Next
                End If
                CurPoint = CurPoint - Pcount 
                ' Clamps to the first page; CurPoint 3 with Pcount 4 gives -1, which is reset to
                ' 1.
                If CurPoint < 1 Then CurPoint = 1
                frmClassJA_Paint(Me)
			Case 2 '拡大
				' Refuses to zoom once the tile width plus 100 reaches the MDI parent's width in
				' the same 15-per-pixel units.
				If ViewXpC2 + 100 >= 15 * mdi2019.Width Then Exit Sub
				
				' Scales both tile sides by (fonSZ+1)/fonSZ so the derived font grows by one:
				' 1100x380 gives fonSZ about 7.10, a factor about 1.141, about 1255x434, and
				' 1255/155 is about 8.10.
				ViewXpC2 = ViewXpC2 * (fonSZ + 1) / fonSZ
				ViewYpC2 = ViewYpC2 * (fonSZ + 1) / fonSZ
                fonSZ = ViewXpC2 / 155 
                If fonSZ > ViewYpC2 / 50 Then fonSZ = ViewYpC2 / 50 
                fonSZW = fonSZ + 1
                frmClassJA_Paint(Me)
			Case 3 '縮小
				' Stops at a font size of 2, which keeps the factor (fonSZ-1)/fonSZ above one
				' half.
				If fonSZ <= 2 Then Exit Sub
				
				ViewXpC2 = ViewXpC2 * (fonSZ - 1) / fonSZ
				ViewYpC2 = ViewYpC2 * (fonSZ - 1) / fonSZ
                fonSZ = ViewXpC2 / 155 
                If fonSZ > ViewYpC2 / 50 Then fonSZ = ViewYpC2 / 50 
                fonSZW = fonSZ + 1
                frmClassJA_Paint(Me)
		End Select
	End Sub
	
	''' <summary>
	''' Keeps the form disabled while tiles are built and laid out, then re-enables it; its error
	''' handler retries out-of-memory failures.
	''' </summary>
	Private Sub frmClassJA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ss As Integer

        Enabled = False
        ss = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1


        ' Removing before adding leaves each button with exactly one Click subscription to the
        ' shared handler.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click

        Call sfrmEnableALLnMe(Me, False)

        Call CntMake.PictureBoxARM(Picture1, gintClass, False)
		
		Call sJSSETALL(False)

        On Error GoTo LoadIMG1_Err

        ' A zero ViewXFC2 means no stored form size, so a default scaled by GSngSysFntHRatio is
        ' used; otherwise the stored size is divided by 15.
        If ViewXFC2 = 0 Then
            Width = 5920 / 15 / GSngSysFntHRatio
            Height = 4068 / 15 / GSngSysFntHRatio
        Else
            Me.Width = (1 / 15) * ViewXFC2
            Me.Height = (1 / 15) * ViewYFC2
        End If

        If ViewXpC2 = 0 Then
            ViewXpC2 = 1100
            ViewYpC2 = 380
        End If


        ' Columns and rows fit the form less fixed margins, each tile taking 1.05 times its size;
        ' for a 395x271 form with ratio 1, (5925-100)/1155 gives 5 columns and (4065-920)/399
        ' gives 7 rows, so 35 tiles per page.
        XX = VB.Int((15 * Width - 100 / GSngSysFntHRatio) / (ViewXpC2 * 1.05))
        yy = VB.Int((15 * Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05))
        ' Forces at least one column and one row so Pcount is not 0 before the first paint.
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1

        Pcount = XX * yy


        Call frmClassJA_Paint(Me)


        Call sfrmEnableALLnMe(Me, True) '20130514

        Enabled = True

        ' If the four window flags sum to more than 4, this one is forced to 2; only a 0 flag
        ' shows the guide, which says light blue marks too few hours and pink too many, and the
        ' flag then becomes 1 so this check no longer shows it.
        If MESfrmClassJA + MESfrmLessonJA + MESfrmRoomJA + MESfrmTeachJA > 4 Then MESfrmClassJA = 2
        If MESfrmClassJA = 0 Then
            gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の合計時数を一覧出来ます。" & vbCr & vbCr & _
                              "背景の色が水色は「不足」、ピンク色は「過剰」を示します。" & vbCr & vbCr & _
                              "名称をダブルクリックして詳細ウインドウを開き内訳の明細を確認し編集を行います。"

            gintGuideFLG = 1 '20060717
            frmAutoReport.Visible = True '20060717

            gintGuideNum = 0
            MESfrmClassJA = 1
        End If
        Exit Sub
LoadIMG1_Err:
        Select Case Err.Number
            ' Error 7 is out of memory: the failing statement is retried up to six times with
            ' DoEvents between tries, and on the seventh failure the form reports the error and
            ' closes.
            Case 7
                If ss > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                ss = ss + 1
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
                Resume
        End Select
        ' Any other error is reported and execution resumes after the failing statement.
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next

    End Sub

    ''' <summary>
    ''' Recomputes the grid from the current form and tile sizes on every call, so the same pass
    ''' serves loading, resizing, paging and zooming.
    ''' </summary>
    Public Sub frmClassJA_Paint(ByVal eventSender As System.Object)
        SuspendLayout()

        ' A closed form (XX 0) or a minimized one skips layout; ResumeLayout still balances the
        ' SuspendLayout above.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            ResumeLayout(False)
            Exit Sub
        End If

        XX = VB.Int((15 * Width - 100 / GSngSysFntHRatio) / (ViewXpC2 * 1.05))
        yy = VB.Int((15 * Height - 920 / GSngSysFntHRatio) / (ViewYpC2 * 1.05))
        ' If not even one tile fits, the form grows to one tile's width, or one tile's height plus
        ' 822/ratio, and the grid uses a single column or row.
        If XX = 0 Then
            Width = (1 / 15) * (ViewXpC2 * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Height = (1 / 15) * (ViewYpC2 * 1.05 + 822 / GSngSysFntHRatio)
            yy = 1
        End If

        Pcount = XX * yy

        fonSZ = ViewXpC2 / 155
        If fonSZ > ViewYpC2 / 50 Then fonSZ = ViewYpC2 / 50
        fonSZW = fonSZ + 1
        Dim intPL As Integer
        If Pcount > 1 Then
            ' Moves CurPoint to the start of the page that holds it, because the page size may
            ' have changed. For example, CurPoint 7 with Pcount 4 gives Int(1.5) * 4 + 1 = 5.
            CurPoint = VB.Int((CurPoint - 1) / Pcount) * Pcount + 1
        End If
        ' A page start past the last class falls back to the first page.
        If CurPoint > gintClass Then CurPoint = 1 '20130507
        If gintClass >= 0 Then
            ' Rebuilds the tile array when its upper bound no longer equals the class count.
            If Picture1.Length - 1 <> gintClass Then
                Call CntMake.PrePictureBox(Me, Picture1, gintClass)
            End If
        End If
        If gintClass > 0 Then
            For intPL = 1 To gintClass
                ' Only classes CurPoint to CurPoint+Pcount-1 are sized, shown and drawn; every
                ' other tile is hidden.
                If intPL >= CurPoint And intPL < CurPoint + Pcount Then
                    Picture1(intPL).Font = CFontSize(Picture1(intPL).Font, fonSZ)
                    Picture1(intPL).Enabled = True
                    Picture1(intPL).Width = (1 / 15) * ViewXpC2
                    Picture1(intPL).Height = (1 / 15) * ViewYpC2
                    Picture1(intPL).Visible = True
                    Call Picture1_Paint(Picture1(intPL))
                    ' Position within the page: with XX 5 and Pcount 35, class 12 gives column 11
                    ' Mod 5 = 1 and row Int(11/5) = 2, with 1.05 spacing plus margins of 10 on the
                    ' left and 480/ratio on top.
                    Picture1(intPL).Left = (1 / 15) * (((intPL - 1) Mod XX) * ViewXpC2 * 1.05 + 10)
                    Picture1(intPL).Top = (1 / 15) * (VB.Int(((intPL - 1) Mod Pcount) / XX) * ViewYpC2 * 1.05 + 480 / GSngSysFntHRatio)
                    ' This runs on every paint, so removing first keeps one handler per event on
                    ' each tile.
                    RemoveHandler Picture1(intPL).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(intPL).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(intPL).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(intPL).MouseUp, AddressOf Picture1_MouseUp

                Else

                    Picture1(intPL).Visible = False

                End If
            Next
        End If
        ' A tile is added to the form's Controls only when it is visible, and only once.
        System.Array.ForEach(Picture1, Sub(pbox As PictureBox)
                                           If Not Controls.Contains(pbox) AndAlso pbox.Visible Then
                                               Controls.Add(pbox)
                                           End If
                                       End Sub)
        ResumeLayout(False)
    End Sub

    Private Sub frmClassJA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        frmClassJA_Paint(Me)
    End Sub

    Private Sub frmClassJA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim frm As Object

        System.Windows.Forms.Application.DoEvents()

        On Error Resume Next

        ' Restoring Normal first makes the saved Width and Height the restored size rather than a
        ' maximized or minimized one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        On Error Resume Next
        ' Closes any open frmClassJS detail windows along with this form.
        For Each frm In mdi2019.MdiChildren
            If "frmClassJS" = frm.Name Then
                frm.Close()
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
        ' Stores the form size at 15 units per pixel, the scale Load divides by, and persists both
        ' the tile and the form sizes with SaveSetting.
        ViewXFC2 = 15 * Me.Width '.Left
        ViewYFC2 = 15 * Me.Height '.Top
        Call SaveSetting("nordaLixT", "SIZE", "ViewXpC2", ViewXpC2)
        Call SaveSetting("nordaLixT", "SIZE", "ViewYpC2", ViewYpC2)
        Call SaveSetting("nordaLixT", "SIZE", "ViewXFC2", ViewXFC2)
        Call SaveSetting("nordaLixT", "SIZE", "ViewYFC2", ViewYFC2)
        ' Marks the form closed so any Paint triggered while closing returns at once.
        XX = 0

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets gintCNO to the tile's class, then brings forward an open frmClassJS for that class or
    ''' creates a new one.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim index As Short = eventSender.Tag
        If Not IsNumeric(eventSender.Tag) Then Exit Sub

        ' isRunning ignores further double-clicks while one is still opening a window.
        Static isRunning As Boolean '20130517

        Dim xfrm As Object
        Dim ftext As Object

        If isRunning = True Then Exit Sub
        isRunning = True
        Err.Clear()

        gintCNO = index


        mdi2019.Show()


        mdi2019.WindowState = System.Windows.Forms.FormWindowState.Normal


        For Each xfrm In mdi2019.MdiChildren
            If "frmClassJS" = xfrm.Name Then
                ' Matches an existing window by the numeric value of its lblClass text, and the
                ' first match is reused.
                If Val(CStr(xfrm.lblClass.Text)) = index Then
                    xfrm.Show()
                    xfrm.WindowState = System.Windows.Forms.FormWindowState.Normal
                    xfrm.BringToFront()
                    ' The guard must also be cleared on this early exit, or every later
                    ' double-click would be ignored.
                    isRunning = False
                    Exit Sub
                End If
            End If
        Next xfrm

        ftext = New frmClassJS
        ftext.Show()

        ftext.BringToFront()

        isRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000 and Left is &H100000, so integer division gives 2 only
        ' for a right click.
        Dim actado As Integer = eventArgs.Button \ &H100000 'System.Windows.Forms.MouseButtons.Right
        Dim shlfMK As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim pX As Single = eventArgs.X
        Dim pY As Single = eventArgs.Y
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = eventSender.Tag


        If actado = 2 Then

            ' Records the class and the current page start for the popup, shows only items 1, 5, 6
            ' and 7 of menuClassJM, then opens popupClassJ at the click point inside the tile.
            popupDEF1.popCINDEX = index 'publicで処理される
            gintCNO = index
            popupDEF1.gcurPoint = CurPoint

            mdi2019.menuClassJM(1).Visible = True
            mdi2019.menuClassJM(2).Visible = False
            mdi2019.menuClassJM(3).Visible = False
            mdi2019.menuClassJM(4).Visible = False
            mdi2019.menuClassJM(5).Visible = True
            mdi2019.menuClassJM(6).Visible = True
            mdi2019.menuClassJM(7).Visible = True
            mdi2019.menuClassJM(8).Visible = False
            mdi2019.menuClassJM(9).Visible = False
            mdi2019.menuClassJM(10).Visible = False

            mdi2019.popupClassJ.Show(CType(eventSender, System.Windows.Forms.Control), CInt(pX), CInt(pY))
        End If
    End Sub

    ''' <summary>
    ''' Draws one tile into its Image: the background and tooltip follow the sign from fCJcheck,
    ''' followed by the class name and total hours.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        If Not IsNumeric(eventSender.Tag) Then Exit Sub
        Dim index As Integer = eventSender.Tag

        ' Hidden tiles are skipped, and so is every tile while fonSZ is still 0 before the first
        ' layout.
        If Picture1(index).Visible = False Or fonSZ = 0 Then Exit Sub

        ClsP(Picture1(index))

        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(Picture1(index).Image)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias


        Dim XRatio As Single
        Dim pXRatio As Single
        Dim chk As Integer
        Dim tXX As Integer, tT As Integer, tK As Integer, tY As Integer
        ' fCJcheck returns a sign and fills four ByRef values; only tK, shown as the total, is
        ' used here, and a positive sign means too many hours while a negative one means too few.
        chk = fCJcheck(index, tXX, tT, tK, tY)
        If chk > 0 Then
            ' OLE colors are BGR, so &HCCCCFF is pink for excess, &HFFCCCC is light blue for
            ' shortage and &HE0E0E0 is grey for balanced.
            Picture1(index).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(&HCCCCFF))
            Me.ToolTip1.SetToolTip(Picture1(index), "授業時数が多すぎます。授業時数を減らしてください。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        ElseIf chk < 0 Then
            Picture1(index).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(&HFFCCCC))
            Me.ToolTip1.SetToolTip(Picture1(index), "授業時数が少なく、クラスに空き時間が生じます。ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示します。")
        Else
            Picture1(index).BackColor = System.Drawing.ColorTranslator.FromOle(CInt(&HE0E0E0))
            Me.ToolTip1.SetToolTip(Picture1(index), "ﾀﾞﾌﾞﾙｸﾘｯｸで授業内容を詳細表示、右クリックでメニュー選択")
        End If

        XRatio = 0
        pXRatio = 0
        XRatio = 0
        ' Both strings get values that scale with fonSZ: for fonSZ 7.1, the name gets 0 and about
        ' 0.95, and the total gets 7.1 and about 11.36.
        pXRatio = fonSZ * 1.333F * 0.1
        ' The name uses the class's own color only when gintCColorFlg is positive; ForeColor is
        ' reset to black before the total line.
        If gintCColorFlg > 0 Then
            Picture1(index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(index).lngColor)
        Else
            Picture1(index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        End If
        Call PSTRMaker(XRatio, pXRatio, Picture1(index).Font, Picture1(index).ForeColor, g, Trim(Class_Renamed(index).strName) & " クラス")
        Picture1(index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        XRatio = fonSZ * 1
        pXRatio = fonSZ * 1.333F * 1.2F
        Call PSTRMaker(XRatio, pXRatio, Picture1(index).Font, Picture1(index).ForeColor, g, "合計: " & CStr(tK) & " 時間")
        g.Dispose()


    End Sub


End Class
