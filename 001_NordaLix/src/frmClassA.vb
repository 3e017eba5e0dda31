Option Strict Off
Option Explicit On

''' <summary>
''' Class tiles: one tile per class with its day x period grid or its attributes. A double-click
''' opens the class detail (frmClassS); the buttons add, sort, page and zoom.
''' </summary>
Friend Class frmClassA
    Inherits System.Windows.Forms.Form
    Private XX As Integer
    Private Pcount As Integer
    Private yy As Integer
    Private CurPoint As Integer
    Private fonSZ As Single
    Private fonSZW As Single
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    Public Picture1() As PictureBox
    Dim sFin As Boolean = False

    ''' <summary>
    ''' Check-box events raised while Load copies the saved flags into the boxes return here, so
    ''' loading does not repaint.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub
        ' The two views exclude each other: while the attribute view is on, the abbreviation box
        ' is disabled.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGC = 1
            CheckR.Enabled = False
        Else
            MojFLGC = 0
            CheckR.Enabled = True
        End If
        sfrmPaintALL()
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintCColorFlg = 1
            If gintClass > 0 Then
                Dim i, j As Integer
                j = 0
                ' j becomes 1 as soon as any class has a colour.
                For i = 1 To gintClass
                    If Class_Renamed(i).lngColor <> 0 Then
                        j = 1
                        Exit For
                    End If
                Next
                ' Colours are offered only while no class has one, as in frmColor: the grade
                ' colour first, then one table colour per run of names with the same initial.
                If j = 0 Then
                    If MsgBox("クラスのカラーを自動設定しますか", vbYesNo, "カラーの使用") = vbYes Then
                        For i = 1 To gintClass
                            ' The colour is cleared first, so a class whose grade matches none of
                            ' the 19 grade names ends with 0 and is coloured in the second pass.
                            Class_Renamed(i).lngColor = 0
                            If Trim(Class_Renamed(i).strZoku1) <> "" Then
                                For j = 1 To 19
                                    If Trim(Class_Renamed(i).strZoku1) = gstrNEN(j) Then
                                        Class_Renamed(i).lngColor = glngNENColor(j)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next i
                        Dim A1 As String = ""
                        j = 0
                        ' Each class still at 0 takes table colour j, and j moves on each time the
                        ' first character of the name differs from the one before. For example 1A,
                        ' 1B, 2A get colours 1, 1 and 2. After colour 32, j starts again at 1.
                        For i = 1 To gintClass
                            If Class_Renamed(i).lngColor = 0 Then
                                If Strings.Left(Class_Renamed(i).strName, 1) <> A1 Then
                                    A1 = Strings.Left(Class_Renamed(i).strName, 1)
                                    j = j + 1
                                    If j > 32 Then j = 1
                                End If
                                Class_Renamed(i).lngColor = glngColorTBL(j)
                            End If
                        Next
                    End If
                End If
            End If
        Else
            gintCColorFlg = 0
        End If
        sfrmPaintALL()
        Application.DoEvents()
    End Sub

    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGC = 1
        Else
            RyakFLGC = 0
        End If
        ' This form saves only this flag; the other two check boxes are not written out here.
        SaveSetting("nordaLixT", "SIZE", "RyakFLGC", CStr(RyakFLGC))
        sfrmPaintALL()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Public Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' The class is added at the end. The counters and the update flag are raised before the
        ' arrays grow, and sItteC gets the new index before gintClass counts it.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteC(gintClass + 1)
        gintClass = gintClass + 1
        ' All three arrays are kept one slot longer than gintClass, so that index gintClass is
        ' valid in each.
        ReDim Preserve Class_Renamed(gintClass)
        ReDim Preserve InClass(gintClass)
        ReDim Preserve InClass2(gintClass)

        On Error Resume Next
        Class_Renamed(gintClass) = New tblClass(gintKihon)
        Class_Renamed(gintClass).intNum = gintClass
        InClass(gintClass) = New tblIN(True)
        InClass2(gintClass) = New tblIN2(True)
        ' A new class beyond the current page moves the view to the page that holds it.
        If gintClass + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintClass - 1) / Pcount) * Pcount + 1
        End If
        frmClassA_Paint(Me)
        updateCJAJS()
    End Sub

    ''' <summary>
    ''' Shared by _Command3_0 to _Command3_3, chosen by Tag: 0 next page, 1 previous page, 2
    ''' enlarge, 3 shrink.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The Tag holds the button's number; Load attaches this one handler to all four buttons.
        Dim Index As Integer = eventSender.Tag
        On Error Resume Next
        Select Case Index
            Case 0 '次頁
                ' Moves only if the next page would start at an existing class, so the last page
                ' never goes blank.
                If CurPoint + Pcount <= gintClass Then
                    CurPoint = CurPoint + Pcount
                    frmClassA_Paint(Me)
                End If
            Case 1 '前頁
                If CurPoint > 1 Then
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmClassA_Paint(Me)
                End If
            Case 3 '縮小
                ' Shrinking stops at a font size of 2; each step takes 1 off and rebuilds the tile
                ' size with the same formula that Paint inverts.
                If fonSZ > 2 Then
                    fonSZ = fonSZ - 1
                    ViewXpC = gintDay * 20 * fonSZ
                    ViewYpC = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmClassA_Paint(Me)
                End If
            Case 2 '拡大
                ' Enlarging adds 2 to the font size as long as one more day column's width still
                ' keeps the tile narrower than the MDI window, in twips.
                If (ViewXpC + (gintDay * 20)) < (15 * mdi2019.Width) Then
                    fonSZ = fonSZ + 2
                    ViewXpC = gintDay * 20 * fonSZ
                    ViewYpC = gintHour * 20 * fonSZ + 20 * fonSZ
                    frmClassA_Paint(Me)
                End If
        End Select
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        frmCSort.ShowDialog(mdi2019)
        ' The sort dialog may reorder Class_Renamed, so the classes are renumbered and every open
        ' view is repainted.
        ReNumClass()
        sfrmPaintALL()
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Meisyou.Text = "クラス"
        frmMeisyoAdd.ShowDialog(mdi2019)
    End Sub

    Private Sub frmClassA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The form stays disabled while the tiles are built, and no clicks reach half-made boxes.
        Me.Enabled = False
        gClassAFLG = 1
        CurPoint = 1
        ' Removing before adding keeps a second Load from attaching the handler twice; Paint does
        ' the same for the tile events.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click
        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click
        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click
        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click
        ' The stored flags are 0 or 1, which map to Unchecked and Checked.
        Check1.CheckState = MojFLGC
        Check2.CheckState = gintCColorFlg
        CheckR.CheckState = RyakFLGC
        CheckR.Enabled = (MojFLGC = 0)

        ' Saved sizes are in twips; 0 means none was saved.
        If ViewXFC = 0 Then
            Me.Width = 386
            Me.Height = 271
        Else
            ' 0.0667 is 1/15 and turns twips into pixels. Every size and position on this form is
            ' worked out in twips and converted this way.
            Me.Width = 0.06666666666666667 * ViewXFC
            Me.Height = 0.06666666666666667 * ViewYFC
        End If
        If ViewXpC = 0 Then
            ' 130 per day is the zoom formula gintDay * 20 * fonSZ with fonSZ 6.5, so Paint
            ' recovers 6.5 from it.
            ViewXpC = gintDay * 130
            ViewYpC = gintHour * 130 + 130
        End If
        ' This is the column count: the usable width divided by a tile plus a 5% gap. For example,
        ' a 386-pixel form is 5790 twips; with a ratio of 1, 5730 / (650 * 1.05) = 8.39, which
        ' gives 8 columns for 5 days. Load allows 820 twips for the top controls, and Paint later
        ' allows 1120.
        XX = Int((15 * Me.Width - (60 / GSngSysFntHRatio)) / (ViewXpC * 1.05))
        yy = Int((15 * Me.Height - (820 / GSngSysFntHRatio)) / (ViewYpC * 1.05))
        ' A form too small for one tile still gets one column and one row. Without this, Pcount
        ' would be 0.
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1
        Pcount = XX * yy
        Call PictureBoxARM(Picture1, gintClass, False)
        Me.Enabled = True

        ' With no classes yet, MESfrmClassA stays 0, so the first-steps guide appears again on
        ' each open until a class exists.
        If MESfrmClassA = 0 Then
            If gintClass = 0 Then
                gstrGuideMES(1) = "クラスの登録や編集を行います。[追加]や[ファイルから追加取込]ボタンでクラスを登録します。" & vbCr &
                              vbCr & "[追加]ボタンを一度クリックすると末尾に「新規」の名称のクラスが登録されます。" & vbCr & vbCr & "これをダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。"
            Else
                gstrGuideMES(1) = "クラスの編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" & vbCr & vbCr & "タイルのように表示されているクラスをダブルクリックすると詳細設定のウインドウがひらきます。"
                MESfrmClassA = 1
            End If
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
        End If
    End Sub

    Public Sub frmClassA_Paint(ByVal eventSender As System.Object)
        ' XX is 0 before Load and after FormClosing, so a paint at those times does nothing.
        If (XX = 0 Or Me.WindowState = FormWindowState.Minimized) Then Exit Sub
        If gintDay = 0 Or gintHour = 0 Then Exit Sub
        Check2.CheckState = gintCColorFlg
        ' gintDAME is 2 only for the length of a paint that found it at 0. A nonzero value set
        ' elsewhere is left as it was.
        If gintDAME = 0 Then gintDAME = 2
        XX = Int((15 * Me.Width() - (60 / GSngSysFntHRatio)) / (ViewXpC * 1.05))
        yy = Int((15 * Me.Height() - (1120 / GSngSysFntHRatio)) / (ViewYpC * 1.05))
        If XX = 0 Then
            Me.Width = 0.06666666666666667 * (ViewXpC * 1.05)
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = 0.06666666666666667 * (ViewYpC * 1.05 + 1120)
            yy = 1
        End If
        Pcount = XX * yy
        ' The font size is recovered from the tile size, the inverse of the zoom formula.
        fonSZ = ViewXpC / 20 / gintDay
        If fonSZ > ViewYpC / 20 / gintHour Then fonSZ = ViewYpC / 20 / gintHour
        fonSZW = fonSZ * 1.333F
        ' A cell's step is the tile width less 80 twips, split over the days. The drawn cell is
        ' 80% of that step across, and 78% of the 86% vertical step down, which leaves gaps
        ' between cells.
        pX = 0.06666666666666667 * (ViewXpC - 80) / gintDay * 0.8
        pXX = 0.06666666666666667 * (ViewXpC - 80) / gintDay
        pY = 0.06666666666666667 * (ViewYpC - fonSZW - 80) / gintHour * 0.78F
        pYY = 0.06666666666666667 * (ViewYpC - fonSZW - 80) / gintHour * 0.86F

        ' Pages start at k * Pcount + 1.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        ' This runs after classes are deleted or the count drops, and returns the view to the
        ' first page.
        If CurPoint > gintClass Then CurPoint = 1
        Me.SuspendLayout()
        Dim a As Integer
        If gintClass >= 0 Then
            ' The box array has one slot per class plus slot 0. It is rebuilt only when that
            ' length no longer matches gintClass.
            If Picture1 Is Nothing OrElse (Picture1.Length - 1) <> gintClass Then
                If Picture1 Is Nothing Then Picture1 = New PictureBox() {}
                CntMake.PrePictureBox(Me, Picture1, gintClass)
            End If
        End If
        If gintClass > 0 Then
            For a = 1 To gintClass
                If a >= CurPoint And a < (CurPoint + Pcount) Then
                    Picture1(a).Width = 0.06666666666666667 * ViewXpC
                    Picture1(a).Height = 0.06666666666666667 * ViewYpC
                    ' Boxes fill row by row. For example, with XX 8, Pcount 24 and a = 30, (29 Mod
                    ' 24) / 8 gives row 0 and 29 Mod 8 gives column 5, so the tile is the sixth in
                    ' the first row of page two.
                    Picture1(a).Left = 0.06666666666666667 * (((a - 1) Mod XX) * ViewXpC * 1.05 + 10)
                    Picture1(a).Top = 0.06666666666666667 * (Int(((a - 1) Mod Pcount) / XX) * ViewYpC * 1.05 + (780 / GSngSysFntHRatio))
                    Picture1(a).Visible = True
                    Call Picture1_Paint(Picture1(a))
                    RemoveHandler Picture1(a).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(a).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(a).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(a).MouseUp, AddressOf Picture1_MouseUp
                Else
                    ' Tiles off the current page are hidden and taken out of the form's controls.
                    Picture1(a).Visible = False
                    Me.Controls.Remove(Picture1(a))
                End If
            Next
        End If
        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(False)
        If gintDAME = 2 Then gintDAME = 0
    End Sub

    Private Sub frmClassA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        frmClassA_Paint(Me)
    End Sub

    Private Sub frmClassA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        ' The size saved below is the normal-state size, even if the form is closed maximised or
        ' minimised.
        Me.WindowState = FormWindowState.Normal
        ' Detail windows close with the tiles.
        For Each i As Object In mdi2019.MdiChildren
            If "frmClassS" = i.Name Then i.Close()
        Next i
        Err.Clear()
        ' Sizes are saved in twips, which is what Load multiplies by 1/15 on the next open.
        ViewXFC = 15 * Me.Width
        ViewYFC = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewXpC", CStr(ViewXpC))
        SaveSetting("nordaLixT", "SIZE", "ViewYpC", CStr(ViewYpC))
        SaveSetting("nordaLixT", "SIZE", "ViewXFC", CStr(ViewXFC))
        SaveSetting("nordaLixT", "SIZE", "ViewYFC", CStr(ViewYFC))
        gClassAFLG = 0
        ' This stops any later paint call on the closed form.
        XX = 0
    End Sub

    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' A box whose Tag is not a number is ignored.
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        P1DblClick(CInt(eventSender.Tag))
    End Sub

    Private detailOpening As Boolean
    ''' <summary>
    ''' Opens the detail window of class Index, or brings forward the one that already shows it.
    ''' frmClassS takes its class from gintCNO.
    ''' </summary>
    Public Sub P1DblClick(ByVal Index As Integer)
        If Index <= 0 Or Index > gintClass Then Exit Sub
        ' This guard stops a second double-click from opening a second window while Show is still
        ' running.
        If detailOpening = True Then Exit Sub
        detailOpening = True
        gintCNO = Index
        Me.WindowState = FormWindowState.Normal
        For Each i As Object In mdi2019.MdiChildren
            If "frmClassS" = i.Name Then
                ' An open detail window keeps its class number in lblClass.
                If Val(i.lblClass.Text) = Index Then
                    i.Show()
                    i.WindowState = System.Windows.Forms.FormWindowState.Normal
                    i.BringToFront()
                    detailOpening = False
                    Exit Sub
                End If
            End If
        Next i
        ' The new window reads gintCNO, which was set above, in its own load.
        Dim myOB As New frmClassS
        myOB.Show()
        myOB.BringToFront()
        detailOpening = False
    End Sub

    Public Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Left is &H100000 and Right is &H200000, so dividing gives 1 or 2.
        Dim Button As Integer = eventArgs.Button \ &H100000
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        If Button = 2 Then '右クリック
            ' The popup's open, cut and delete items read these.
            popupDEF1.popCINDEX = Index
            gintCNO = Index
            ' The popup is also given the current page start.
            popupDEF1.gcurPoint = CurPoint
            mdi2019.popupClass.Show(eventSender, eventArgs.X, eventArgs.Y)
        End If
    End Sub

    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        If IsNumeric(eventSender.Tag) = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim i, j, iNm, iCnt As Integer
        Dim tX, tY As Single
        Dim LW As Single = 2
        ' The Tag can point past the end after classes are removed.
        If Index > gintClass Then Exit Sub
        On Error Resume Next
        If Picture1(Index).Visible = False Or fonSZ = 0 Then Exit Sub
        Call ClsP(Picture1(Index))
        ' Everything is drawn into the box's Image bitmap, not on screen.
        Dim G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1(Index).Image)
        G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        If gintCColorFlg > 0 Then
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Index).lngColor)
        Else
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If
        Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
        ' The class name goes at the top left in the class colour when colours are on, otherwise
        ' in colour 0.
        PSTRMaker(0, 0, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Class_Renamed(Index).strName))

        If MojFLGC = 0 Then
            For i = 1 To gintDay
                ' Each day column starts a tenth of a cell step in from its left edge. Each period
                ' row starts below the name line, at fonSZW.
                tX = (pXX * (i - 1)) + (pXX * 0.1)
                For j = 1 To gintHour
                    tY = (pYY * (j - 1)) + fonSZW
                    ' The class's own slot setting, overridden by the kind of lesson placed there.
                    iNm = Class_Renamed(Index).iOPT.iNM(i, j)
                    ' The codes 90, 91 and 99 choose picture 41 or 49. Codes 0 to 3 in the placed
                    ' lesson keep the class's own picture; other listed codes replace it.
                    Select Case iNm
                        Case 90, 91
                            iNm = 41
                        Case 99
                            iNm = 49
                    End Select
                    Select Case InClass2(Index).DDHH(i, j).intHOPT(1)
                        Case 0, 1, 2, 3
                        Case 10
                            iNm = 2
                        Case 11, 12, 13
                            iNm = 58
                        Case 20
                            iNm = 6
                        Case 21, 22, 23
                            iNm = 62
                        Case 30
                            iNm = 3
                        Case 31, 32, 33
                            iNm = 59
                        Case 40
                            iNm = 4
                        Case 41, 42, 43
                            iNm = 60
                        Case 90, 91
                            iNm = 41
                        Case 99
                            iNm = 49
                    End Select
                    Call PRcaMaker(ClsO(iNm), G, tX, tY, pX, pY)
                    ' Element (0, 0) of gintMASK switches the whole mask on, and each cell then
                    ' needs its own positive entry for the red outline.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(i, j) > 0 Then
                        Call POLNMaker(G, tX, tY, tX + pX, tY + pY, RGB(255, 0, 0), LW)
                    End If
                    If fTeachMASKCheck(InClass(Index).DDHH(i, j).intNum(1), InClass2(Index).DDHH(i, j).intHOPT(1), InClass(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY, tX + pX - 1, tY + pY, RGB(255, 0, 0), LW)
                    ' A red line across the middle of the cell comes either from the class mask or
                    ' from either check on the placed lesson.
                    If (gintClassMASK > 0 And Class_Renamed(Index).optMASK > 0) Or fClassMASKCheck(InClass(Index).DDHH(i, j).intNum(1), InClass2(Index).DDHH(i, j).intHOPT(1), InClass(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY + pY / 2, tX + pX - 1, tY + pY / 2, RGB(255, 0, 0), LW)
                    If fLessonMASKCheck(InClass(Index).DDHH(i, j).intNum(1), InClass2(Index).DDHH(i, j).intHOPT(1), InClass(Index).DDHH(i, j).intKnum(1)) <> 0 Then Call POLNMaker(G, tX, tY + pY / 2, tX + pX - 1, tY + pY / 2, RGB(255, 0, 0), LW)
                    ' First character of the placed subject's second abbreviation.
                    If RyakFLGC = 1 Then
                        ' The lookup gives a Lesson index for the placed subject, and 0 when there
                        ' is none, so empty cells get no letter.
                        iCnt = intLLgetin(InClass(Index).DDHH(i, j).intNum(1), InClass2(Index).DDHH(i, j).intHOPT(1), InClass2(Index).DDHH(i, j).intJnum(1), InClass(Index).DDHH(i, j).intKnum(1), 1, Index)
                        If iCnt <> 0 Then
                            If gintLColorFlg > 0 Then
                                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(iCnt).lngColor)
                            Else
                                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            End If
                            ' The letter is drawn at 80% of the font size, nudged left and up from
                            ' the cell's corner.
                            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.8)
                            PSTRMaker(tX - (pXX * 0.12F), tY - (pYY * 0.01), Picture1(Index).Font, Picture1(Index).ForeColor, G, Strings.Left(Trim(Lesson(iCnt).strName2), 1))
                        End If
                    End If
                Next j
            Next i
        Else
            ' Attribute view: abbreviations, grade, homeroom teacher, room and hour total.
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.7)
            PSTRMaker(1, fonSZ * 1.333F, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Class_Renamed(Index).strName1))
            PSTRMaker(fonSZ * 3.333F, fonSZ * 1.333F, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Class_Renamed(Index).strName2))
            PSTRMaker(1, fonSZ * 2.466F, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Class_Renamed(Index).strZoku1))
            PSTRMaker(1, fonSZ * 3.6F, Picture1(Index).Font, Picture1(Index).ForeColor, G, "担任：" & Trim(Class_Renamed(Index).strZoku3))
            If Class_Renamed(Index).intRoom > 0 And Class_Renamed(Index).intRoom <= gintRoom Then
                PSTRMaker(1, fonSZ * 4.733F, Picture1(Index).Font, Picture1(Index).ForeColor, G, "教室：" & Trim(Room(Class_Renamed(Index).intRoom).strName))
            End If
            PSTRMaker(1, fonSZ * 5.866F, Picture1(Index).Font, Picture1(Index).ForeColor, G, Trim(Class_Renamed(Index).strZoku2))
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ / 2)
            PSTRMaker(1, fonSZ * 7.666F, Picture1(Index).Font, Picture1(Index).ForeColor, G, "授業時数：")
            Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ)
            Dim aCOL, bCOL, cCOL, dCOL As Integer
            ' Red when the class has more lessons than slots, blue when fewer.
            Dim rE As Integer = fCJcheck(Index, cCOL, bCOL, dCOL, aCOL)
            If rE > 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            ElseIf rE < 0 Then
                Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255))
            End If
            PSTRMaker(fonSZ * 3, fonSZ * 7.166F, Picture1(Index).Font, Picture1(Index).ForeColor, G, Str(dCOL) & " H")
            ' After the count is drawn, the fore colour is set back to a fixed value.
            Picture1(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
    End Sub

    ''' <summary>
    ''' The first paint runs before sFin is set, so the Resize and check-box events raised while
    ''' loading are ignored.
    ''' </summary>
    Private Sub frmClassA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        frmClassA_Paint(Me)
        sFin = True
    End Sub

    Private Sub frmClassA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Picture1 Is Nothing Then Exit Sub
        ' Every box created for the tiles is disposed when the form closes, unless it is already
        ' disposed.
        Array.ForEach(Of PictureBox)(Picture1, Sub(pBx)
                                                   If Not pBx.IsDisposed Then pBx.Dispose()
                                               End Sub)
    End Sub
End Class
