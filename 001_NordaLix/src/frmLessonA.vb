' Shows every lesson (科目) as a tile in a paged grid of picture boxes and lets the user add,
' search, sort and open lessons. Load sets the window size and first tile counts, and
' frmLessonA_Paint then fits as many tiles as the window holds into XX columns by yy rows. It
' shows the page that starts at CurPoint and draws each visible tile through Picture1_Paint. The
' buttons and check boxes change shared globals (sizes, colour and display flags, the Lesson
' arrays) and then repaint. The sFin flag keeps handlers from repainting while Load or Paint is
' still setting controls. Double-click and right-click on a tile find their lesson from the tile's
' Tag.
Option Strict Off
Option Explicit On
Friend Class frmLessonA
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Number of tile columns that fit across the window. It stays 0 until Load runs, and Paint
	''' exits early while it is 0.
	''' </summary>
	Dim XX As Integer
	''' <summary>
	''' Tiles per page, XX times yy. Page starts are 1, 1+Pcount, 1+2*Pcount and so on.
	''' </summary>
	Dim Pcount As Integer

	''' <summary>
	''' Number of tile rows that fit down the window.
	''' </summary>
	Dim yy As Integer
    ''' <summary>
    ''' Lesson number of the first tile on the current page, counted from 1.
    ''' </summary>
    Dim CurPoint As Integer
    Dim modeFLG As Integer
    Dim updateFLG As Integer
    Dim popupMODE As Integer
    ''' <summary>
    ''' Font size for tile text, derived in Paint from ViewXpL and ViewYpL. Each text offset in
    ''' Picture1_Paint is a multiple of it, so the whole tile scales with it.
    ''' </summary>
    Dim fonSZ As Single
    ''' <summary>
    ''' Height of the title band at the top of a tile, 1.3 times fonSZ. Grid rows start below it.
    ''' </summary>
    Dim fonSZW As Single

    ''' <summary>
    ''' pX and pY are the drawn width and height of one day/hour cell. pXX and pYY are the cell
    ''' pitch, so each cell fills 80% of its pitch and leaves a gap.
    ''' </summary>
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single

    Dim busy As Integer

    ''' <summary>
    ''' Tile boxes indexed by lesson number. Paint and the tile handlers only use indexes 1 to
    ''' gintLesson, and each box's Tag holds its lesson number.
    ''' </summary>
    Public Picture1() As PictureBox

    ''' <summary>
    ''' True only once Load or Paint has finished. The check-box and Resize handlers do nothing
    ''' while it is False.
    ''' </summary>
    Dim sFin As Boolean = False

    Dim searchRunning As Boolean
    Dim doubleClickRunning As Boolean

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' The CheckState set by Load and Paint arrives here while sFin is False, so it does not
        ' repaint.
        If sFin = False Then Exit Sub
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            MojFLGL = 1
            ' Abbreviations (RyakFLGL) are only drawn in the grid view, the MojFLGL = 0 branch of
            ' Picture1_Paint. CheckR is therefore disabled while the text view is on.
            CheckR.Enabled = False
        Else
            MojFLGL = 0
            CheckR.Enabled = True
        End If
        sfrmPaintALL()
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim r As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ip As Integer
        Dim oi As Integer
        Dim str1 As String
        If sFin = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintLColorFlg = 1
            ' The automatic colour offer appears only when colours are switched on and no lesson
            ' has a colour yet. If any lesson has a nonzero lngColor, existing colours are kept.
            If gintLesson > 0 Then
                r = 0
                For i = 1 To gintLesson
                    If Lesson(i).lngColor <> 0 Then
                        r = 1 : Exit For
                    End If
                Next i
                If r = 0 Then
                    If MsgBox("科目のカラーを自動設定しますか", MsgBoxStyle.YesNo, "カラーの使用") = MsgBoxResult.Yes Then
                        ' oi is the highest slot used in gstrColor and glngColorTBL. Slot 0 stays
                        ' empty, so the first group gets slot 1.
                        oi = 0

                        For j = 0 To 32
                            gstrColor(j) = ""
                        Next j

                        ' First pass: lessons with the same trimmed strZoku2 share one colour
                        ' slot. For example, groups "A", "B", "A" get slots 1, 2, 1. Once oi
                        ' reaches 32 it stops growing, so the 33rd and later groups all overwrite
                        ' and share slot 32.
                        For i = 1 To gintLesson
                            Lesson(i).lngColor = 0
                            If Trim(Lesson(i).strZoku2) <> "" Then
                                For ip = 0 To oi
                                    If Trim(Lesson(i).strZoku2) = gstrColor(ip) Then
                                        Lesson(i).lngColor = glngColorTBL(ip)
                                        Exit For
                                    End If
                                Next ip
                                If Lesson(i).lngColor = 0 Then
                                    If oi < 32 Then oi = oi + 1
                                    gstrColor(oi) = Trim(Lesson(i).strZoku2)
                                    Lesson(i).lngColor = glngColorTBL(oi)
                                End If
                            End If
                        Next i

                        ' Second pass: lessons without a group colour get new slots after the
                        ' group slots, wrapping from 32 back to 1. A new slot starts whenever the
                        ' first character of the name changes from the previous uncoloured lesson.
                        ' With oi = 2, names 国語, 国語2, 数学 get slots 3, 3, 4. A first character that
                        ' repeats later, after another one, gets a fresh slot.
                        str1 = ""
                        j = oi

                        For i = 1 To gintLesson
                            If Lesson(i).lngColor = 0 Then
                                If Microsoft.VisualBasic.Left(Lesson(i).strName, 1) <> str1 Then
                                    str1 = Microsoft.VisualBasic.Left(Lesson(i).strName, 1)
                                    j = j + 1
                                    If j > 32 Then j = 1
                                End If
                                Lesson(i).lngColor = glngColorTBL(j)
                            End If
                        Next i

                    End If
                End If
            End If

        Else
            gintLColorFlg = 0
        End If
        sfrmPaintALL()
    End Sub

    Private Sub CheckR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckR.CheckStateChanged

        If sFin = False Then Exit Sub
        If CheckR.CheckState = System.Windows.Forms.CheckState.Checked Then
            RyakFLGL = 1
        Else
            RyakFLGL = 0
        End If
        ' The setting is saved immediately under nordaLixT/SIZE.
        SaveSetting("nordaLixT", "SIZE", "RyakFLGL", CStr(RyakFLGL))
        sfrmPaintALL()


    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' sItteL gets the new lesson's number before gintLesson is raised to it. The arrays are
		' then grown so that index gintLesson exists in Lesson, InLesson and InLesson2.
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		sItteL(gintLesson + 1)
		gintLesson = gintLesson + 1
		ReDim Preserve Lesson(gintLesson)
		ReDim Preserve InLesson(gintLesson)
		ReDim Preserve InLesson2(gintLesson)
        On Error Resume Next '2003
        ' Each new lesson starts with the placeholder name in all three name fields, the current
        ' school flag and a length of 1.
        Lesson(gintLesson) = New tblLesson(gintKihon)
		Lesson(gintLesson).intNum = gintLesson
        Lesson(gintLesson).strName = "新規"
        Lesson(gintLesson).strName1 = "新規"
        Lesson(gintLesson).strName2 = "新規"
        Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
        Lesson(gintLesson).intLEN = 1 '2003

        InLesson(gintLesson) = New tblIN(True)
        InLesson2(gintLesson) = New tblIN2(True)

        ' Jumps to the page that holds the new lesson when it lies beyond the current page. With
        ' Pcount 6, CurPoint 1 and the new lesson 7, 7+1-6 = 2 > 1, so CurPoint becomes
        ' Int(6/6)*6+1 = 7. A new lesson 6 stays on page 1.
        If gintLesson + 1 - Pcount > CurPoint Then
            CurPoint = Int((gintLesson - 1) / Pcount) * Pcount + 1
        End If
        frmLessonA_Paint(Me)
    End Sub

    ''' <summary>
    ''' One handler serves four buttons, which Load wires up. The button's Tag picks the action: 0
    ''' next page, 1 previous page, 2 enlarge, 3 shrink.
    ''' </summary>
    Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = CInt(eventSender.Tag)
        Dim i As Object
        On Error Resume Next
        Select Case Index
            Case 0
                ' Moves forward only if the next page would start at an existing lesson.
                If CurPoint + Pcount <= gintLesson Then
                    If gintLesson > 0 And gintLesson > Pcount Then
                        For Each i In Picture1
                        Next i
                    End If
                    CurPoint = CurPoint + Pcount
                    Call frmLessonA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    If gintLesson > 0 And gintLesson > Pcount Then
                        For Each i In Picture1
                        Next i
                    End If
                    CurPoint = CurPoint - Pcount
                    ' Backing up from a CurPoint that is not on a page start could go below 1, so
                    ' it is clamped.
                    If CurPoint < 1 Then CurPoint = 1
                    Call frmLessonA_Paint(Me)
                End If
            Case 3
                ' Shrinking is allowed only while fonSZ is above 2, and each step takes 1 off.
                ' ViewXpL and ViewYpL are rebuilt from it, and Paint derives fonSZ back from them.
                ' The extra 20*fonSZ in ViewYpL is the title band.
                If fonSZ > 2 Then
                    If gintLesson > 0 And gintLesson > Pcount Then
                        For Each i In Picture1
                        Next i
                    End If
                    fonSZ = fonSZ - 1
                    ViewXpL = CInt(gintDay * 20 * fonSZ)
                    ViewYpL = CInt(gintHour * 20 * fonSZ + 20 * fonSZ)
                    Call frmLessonA_Paint(Me)
                End If

            Case 2
                ' Enlarging adds 2 to fonSZ, which widens ViewXpL by exactly gintDay*40. It is
                ' allowed only while the wider tile still fits inside the parent window, measured
                ' in the same 15-per-pixel units.
                If ViewXpL + gintDay * 40 < 15 * mdi2019.Width Then
                    If gintLesson > 0 And gintLesson > Pcount Then
                        For Each i In Picture1
                        Next i
                    End If
                    fonSZ = fonSZ + 2
                    ViewXpL = CInt(gintDay * 20 * fonSZ)
                    ViewYpL = CInt(gintHour * 20 * fonSZ + 20 * fonSZ)
                    Call frmLessonA_Paint(Me)
                End If

        End Select

    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' After the sort dialog the lessons are renumbered and everything that depends on their
        ' order is rebuilt before all views repaint.
        frmLSort.ShowDialog(mdi2019)
        ReNumLesson()
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        frmMeisyoAdd.Meisyou.Text = "科目"
        frmMeisyoAdd.ShowDialog(mdi2019)
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' searchRunning ignores a second search while InputBox or MsgBox is still open.
        If searchRunning = True Then
        Else
            searchRunning = True
            Err.Clear()
            On Error GoTo ErrorHandler
            Dim strFind As String
            Dim r As Integer
            Dim i As Integer
            Dim ChildForm As Object
            Dim frPTR As frmLessonS
            If gintLesson > 0 Then
                r = 0
                ' Every lesson whose trimmed name contains the trimmed input opens a detail
                ' window, so several matches open several windows. If a match already has a detail
                ' window, that window is shown and the whole search ends there, so later matches
                ' are not opened.
                strFind = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目の詳細設定ウインドウを開きます", "科目名称の検索", "")
                If strFind <> "" Then
                    For i = 1 To gintLesson
                        If InStr(Trim(Lesson(i).strName), Trim(strFind)) <> 0 Then
                            r = 1
                            ' gintLNO is set to the match before frmLessonS is created, the same
                            ' order Picture1_DoubleClick uses.
                            gintLNO = i
                            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                            For Each ChildForm In mdi2019.MdiChildren
                                If ChildForm.Name = "frmLessonS" Then
                                    If Val(ChildForm.lblLesson.Text) = i Then
                                        ChildForm.Show() : ChildForm.WindowState = 0
                                        ChildForm.BringToFront()
                                        searchRunning = False
                                        Exit Sub
                                    End If
                                End If
                            Next ChildForm
                            frPTR = New frmLessonS()
                            frPTR.Show()
                            frPTR.BringToFront()
                        End If
                    Next i
                    If r = 0 Then
                        MsgBox("[" & strFind & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
                    End If
                End If
            End If
            ' Normal exit clears the busy flag. The code after ErrorHandler is reached only
            ' through an error.
            searchRunning = False
            Err.Clear()
            On Error Resume Next
            Exit Sub
ErrorHandler:
            Err.Clear()
            searchRunning = False
            ' On an error the flag is cleared first, then control resumes at ResumePoint and the
            ' resource-shortage message is shown.
            Resume ResumePoint
ResumePoint:
            MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OkOnly, "システムリソース不足")
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the grid from the current window and tile sizes, snaps the page start, then
    ''' sizes, places and draws the tiles on the current page and removes the rest. ViewXpL, ViewYpL
    ''' and 15*Width are in units 15 times a pixel, and 2/30 (that is, 1/15) turns them back into
    ''' pixels.
    ''' </summary>
    Public Sub frmLessonA_Paint(ByVal eventSender As System.Object)
        ' sFin stays False while sizes and check boxes are set. This stops Check2, CheckR, Check1
        ' and Resize from re-entering Paint when Width, Height or CheckState change. An early exit
        ' leaves sFin as it was.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub
        sFin = False
        Check2.CheckState = CType(gintLColorFlg, System.Windows.Forms.CheckState)
        ' gintDAME is raised from 0 to 2 for the length of the paint and reset to 0 at the end. A
        ' value of 2 on entry also ends as 0, and other values are left alone.
        If gintDAME = 0 Then gintDAME = 2
        ' Columns are the usable width divided by the tile pitch, which is tile width plus 5%. For
        ' example, with width 386, a font ratio of 1 and ViewXpL 650: (5790-60)/682.5 = 8.39, so
        ' XX = 8.
        XX = Int((15 * Me.Width - (60 / GSngSysFntHRatio)) / (ViewXpL * 1.05))
        yy = Int((15 * Me.Height - (1120 / GSngSysFntHRatio)) / (ViewYpL * 1.05))
        ' If not even one tile fits, the window is resized to one tile and one column is used. The
        ' resize does not repaint, because sFin is False.
        If XX = 0 Then
            Me.Width = CInt(2 / 30 * (ViewXpL * 1.05))
            XX = 1
        End If
        If yy = 0 Then
            Me.Height = CInt(2 / 30 * (ViewYpL * 1.05 + 1120))
            yy = 1
        End If

        Pcount = XX * yy

        ' fonSZ is the smaller of the per-day width and the per-hour height, each over 20.
        ' Defaults of 5 days, 6 hours, ViewXpL 650 and ViewYpL 910 give min(6.5, 7.58) = 6.5, so
        ' fonSZW is 8.45.
        fonSZ = CSng(ViewXpL / 20 / gintDay)
        If fonSZ > ViewYpL / 20 / gintHour Then fonSZ = CSng(ViewYpL / 20 / gintHour)
        fonSZW = fonSZ * 1.3F

        ' 80 units are kept free for margins. With ViewXpL 650 and 5 days, pXX = 570/5/15 = 7.6 px
        ' and pX = 6.08 px.
        pX = CSng(((ViewXpL - 80) / gintDay) * 0.8 / 15)
        pXX = CSng(((ViewXpL - 80) / gintDay) / 15)
        pY = CSng(((ViewYpL - fonSZW - 80) / gintHour) * 0.8 / 17)
        pYY = CSng((ViewYpL - fonSZW - 80) / gintHour / 17)

        ' CurPoint is snapped to the start of a page, so page starts are always k*Pcount+1. For
        ' example, with Pcount 6, CurPoint 7 stays 7 and CurPoint 6 becomes 1. If the page size
        ' changes from 6 to 4, CurPoint 7 becomes 5. The slot arithmetic in the tile layout below
        ' depends on this.
        If Pcount > 1 Then CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
        ' After lessons are removed the saved page may start past the end, so the view goes back
        ' to page 1.
        If CurPoint > gintLesson Then CurPoint = 1

        Dim i As Integer
        If gintLesson >= 0 Then
            ' PrePictureBox is called whenever the box array no longer has gintLesson+1 entries,
            ' such as after a lesson is added.
            If Picture1.Length - 1 <> gintLesson Then
                PrePictureBox(Me, Picture1, gintLesson)
            End If
        End If

        On Error GoTo ErrorHandler
        Me.SuspendLayout()
        If gintLesson > 0 Then
            For i = 1 To gintLesson
                ' Slot and column come from i-1. Because page starts are multiples of Pcount,
                ' which is a multiple of XX, (i-1) Mod XX gives the column and ((i-1) Mod
                ' Pcount)\XX gives the row. With XX 3 and Pcount 6, lesson 8 goes to column 1, row
                ' 0 of page 7.
                If i >= CurPoint And i < CurPoint + Pcount Then
                    Picture1(i).Width = CInt(2 / 30 * ViewXpL)
                    Picture1(i).Height = CInt(2 / 30 * ViewYpL)
                    Picture1(i).Left = CInt(2 / 30 * (((((i - 1) Mod XX) * ViewXpL * 1.05) + 10)))

                    Picture1(i).Top = CInt(2 / 30 * (Int(((i - 1) Mod Pcount) / XX) * ViewYpL * 1.05 + (780 / GSngSysFntHRatio)))

                    Picture1(i).Visible = True


                    Picture1_Paint(Picture1(i))
                    ' Removing before adding keeps exactly one DoubleClick and one MouseUp handler
                    ' on each box across repeated paints.
                    RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                    RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                    AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                Else
                    ' Tiles off the current page are hidden and taken out of the form's controls.
                    Picture1(i).Visible = False
                    Me.Controls.Remove(Picture1(i))
                End If

            Next i
        End If
        Me.Controls.AddRange(Picture1)
        Me.ResumeLayout(True)
        If gintDAME = 2 Then gintDAME = 0
        sFin = True
        Exit Sub
ErrorHandler:
        ' Error number 340 retries the same statement. Any other error skips the failing statement
        ' and continues the paint.
        If Err.Number = 340 Then
            Err.Clear()
            Resume
        End If
        Err.Clear()
        Resume Next
    End Sub

    Private Sub frmLessonA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Ignores resizes during Load and during Paint's own size changes.
        If sFin = False Then Exit Sub
        frmLessonA_Paint(Me)
    End Sub

    Private Sub frmLessonA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ErrCount As Integer
        ' The form stays disabled until the first paint is done. The check boxes are set here
        ' while sFin is False, so their handlers do not repaint early.
        Me.Enabled = False
        gLessonAFLG = 1
        ErrCount = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0

        CurPoint = 1

        sfrmEnableALLnMe(Me, False)

        Check1.CheckState = CType(MojFLGL, System.Windows.Forms.CheckState)
        Check2.CheckState = CType(gintLColorFlg, System.Windows.Forms.CheckState)
        CheckR.CheckState = CType(RyakFLGL, System.Windows.Forms.CheckState)
        ' Each Command3 button's Click is removed before it is added, so the shared handler runs
        ' once per click.
        RemoveHandler Me._Command3_0.Click, AddressOf Command3_Click
        AddHandler Me._Command3_0.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_1.Click, AddressOf Command3_Click
        AddHandler Me._Command3_1.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_2.Click, AddressOf Command3_Click
        AddHandler Me._Command3_2.Click, AddressOf Command3_Click
        RemoveHandler Me._Command3_3.Click, AddressOf Command3_Click
        AddHandler Me._Command3_3.Click, AddressOf Command3_Click

        On Error GoTo ErrorHandler
        PictureBoxARM(Picture1, gintLesson, False)

        ' With no saved size the window opens at 386 by 271 pixels. Otherwise the saved size, kept
        ' in units 15 times a pixel, is divided back to pixels.
        If ViewXFL = 0 Then
            Me.Width = CInt(386)
            Me.Height = CInt(271)
        Else
            Me.Width = CInt(2 / 30 * ViewXFL)
            Me.Height = CInt(2 / 30 * ViewYFL)
        End If
        ' The default tile uses 130 per day and 130 per hour, plus one extra 130 row for the title
        ' band. 130/20 gives a starting fonSZ of 6.5.
        If ViewXpL = 0 Then
            ViewXpL = CInt(gintDay * 130)
            ViewYpL = CInt(gintHour * 130 + 130)
        End If

        ' These are first estimates of the grid before Paint recomputes it. Here 820 is subtracted
        ' for the rows, where Paint subtracts 1120.
        XX = Int((15 * Me.Width - (60 / GSngSysFntHRatio)) / (ViewXpL * 1.05))
        yy = Int((15 * Me.Height - (820 / GSngSysFntHRatio)) / (ViewYpL * 1.05))
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1

        Pcount = XX * yy
        sfrmEnableALLnMe(Me, True)

        frmLessonA_Paint(Me)
        sFin = True
        Me.Enabled = True
        ' The guide is shown when MESfrmLessonA is 0. In the empty-list case the flag is not set,
        ' so that guide comes back on each open until lessons exist.
        If MESfrmLessonA = 0 Then
            If gintLesson = 0 Then
                gstrGuideMES(1) = "科目の登録や編集を行います。[追加]や[ファイルから追加取込]ボタンで科目を登録します。" & vbCr & vbCr & _
                "[追加]ボタンを一度クリックすると末尾に「新規」の名称の科目が登録されます。" & vbCr & vbCr & _
                "名称部分をダブルクリックして詳細ウインドウを開き名称の編集や詳細設定を行います。" & vbCr & vbCr & _
                "名称の簡単設定を行うとまとめて初期入力が可能です"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0

            Else
                gstrGuideMES(1) = "科目の編集や追加登録をおこないます。拡大や縮小のボタンで表示サイズを変更出来ます。" & vbCr & vbCr & _
                  "タイルのように表示されている科目をダブルクリックすると詳細設定のウインドウがひらきます。" & vbCr & vbCr & _
                  "名称や略称の編集や科目毎のオプションは詳細設定ウインドウで行います"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0
                MESfrmLessonA = 1
            End If
        End If
        Exit Sub
ErrorHandler:
        Select Case Err.Number
            ' Error number 7 is retried on the same statement up to six times. The seventh such
            ' error shows a memory-shortage message and closes the form.
            Case 7
                If ErrCount > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                Else
                    ErrCount = ErrCount + 1
                    Err.Clear()
                    Resume
                End If
            Case Else
        End Select
        ' Any other error is reported with its number and loading continues with the next
        ' statement.
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next
    End Sub

    Private Sub Command7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command7.Click
        frmLessonOPTSel.ShowDialog(mdi2019)
    End Sub

    Private Sub frmLessonA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        On Error Resume Next

        ' The window is restored before sizes are read, so the normal size is what gets saved. All
        ' lesson detail windows are closed along with this form.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        On Error Resume Next
        For Each ChildForm As Object In mdi2019.MdiChildren
            If ChildForm.Name = "frmLessonS" Then
                ChildForm.Close() : Application.DoEvents()
            End If
        Next ChildForm
        Err.Clear()

        ' Sizes are saved in units 15 times a pixel, the same units Load divides by 15.
        ViewXFL = 15 * Me.Width
        ViewYFL = 15 * Me.Height
        SaveSetting("nordaLixT", "SIZE", "ViewXpL", CStr(ViewXpL))
        SaveSetting("nordaLixT", "SIZE", "ViewYpL", CStr(ViewYpL))
        SaveSetting("nordaLixT", "SIZE", "ViewXFL", CStr(ViewXFL))
        SaveSetting("nordaLixT", "SIZE", "ViewYFL", CStr(ViewYFL))


        ' Clears the open marker that Load set to 1.
        gLessonAFLG = 0

    End Sub

    ''' <summary>
    ''' Opens the detail window for the tile's lesson, or brings forward one that already shows that
    ''' lesson number. Tiles whose Tag is not numeric are ignored.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        If IsNumeric(eventSender.Tag) = False Then Exit Sub

        Dim indexLNO As Integer = CInt(eventSender.Tag)

        ' doubleClickRunning blocks a second double-click while a detail window is being opened.
        If doubleClickRunning = True Then Exit Sub
        doubleClickRunning = True
        Err.Clear()
        gintLNO = indexLNO
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        For Each ChildForm As Object In mdi2019.MdiChildren
            If ChildForm.Name = "frmLessonS" Then
                If Val(ChildForm.lblLesson.Text) = indexLNO Then

                    ChildForm.Show() : ChildForm.WindowState = 0
                    ChildForm.BringToFront()
                    doubleClickRunning = False
                    Exit Sub
                End If
            End If
        Next ChildForm

        Dim frPTR As frmLessonS = New frmLessonS()
        frPTR.Show()
        frPTR.BringToFront()
        doubleClickRunning = False
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division by &H100000
        ' gives 1 for left and 2 for right.
        Dim Button1 As Integer = eventArgs.Button \ &H100000
        Dim Shift1 As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X1 As Single = eventArgs.X
        Dim Y1 As Single = eventArgs.Y
        If IsNumeric(eventSender.Tag) = False Then Exit Sub '2004

        Dim indexLNO As Integer = CInt(eventSender.Tag)

        If Button1 = 2 Then
            ' The lesson number and current page are stored in globals before the shared popup
            ' menu is shown at the click point.
            popLINDEX = indexLNO
            gcurPoint = CurPoint
            mdi2019.popupLesson.Show(eventSender, X1, Y1)
        End If
    End Sub

    ''' <summary>
    ''' Redraws one tile into its box's Image: the lesson name across the top, then either a
    ''' day-by-hour grid (MojFLGL = 0) or a text summary. It exits for tags past gintLesson, hidden
    ''' tiles or fonSZ 0.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        If IsNumeric(eventSender.Tag) = False Then Exit Sub '2004
        Dim indexLNO As Integer = CInt(eventSender.Tag)

        Dim i As Integer
        Dim j As Integer
        Dim opN As Integer
        Dim NNx As Single
        Dim NNy As Single
        Dim ii As Integer
        Dim Ptr As Integer
        Dim NNs As Single
        Dim t As Single
        Dim R1 As Integer
        Dim r As Integer
        Dim KKstr As Integer
        Dim Work As Integer
        Dim ARC As Single

        ARC = 2
        If indexLNO > gintLesson Then Exit Sub '2004

        On Error Resume Next '2004/05/17
        If Picture1(indexLNO).Visible = False Or fonSZ = 0 Then Exit Sub '2004

        ClsP(Picture1(indexLNO))

        Dim g As System.Drawing.Graphics = Graphics.FromImage(Picture1(indexLNO).Image)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        ' When lesson colours are off, text is drawn in OLE colour 0.
        If gintLColorFlg > 0 Then
            Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(indexLNO).lngColor)
        Else
            Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If

        Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, fonSZ)
        NNs = 1 : t = 0
        PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Lesson(indexLNO).strName))
        If MojFLGL = 0 Then
            ' Cell (i, j) is placed by its pitch: day i across, and hour j down below the title
            ' band. With pXX 7.6, day 2 starts at 7.6 + 0.76 = 8.36 px.
            For i = 1 To gintDay
                NNx = pXX * (i - 1) + (pXX * 0.1)
                For j = 1 To gintHour
                    NNy = pYY * (j - 1) + fonSZW
                    ' The cell shape index comes from the lesson's iOPT, with codes 90/91 and 99
                    ' mapped to 41 and 49. A nonzero intHOPT(1) code other than 0–3 then replaces
                    ' it, using the table below.
                    opN = Lesson(indexLNO).iOPT.iNM(i, j)
                    Select Case opN
                        Case 90, 91
                            opN = 41
                        Case 99
                            opN = 49
                    End Select

                    Select Case InLesson2(indexLNO).DDHH(i, j).intHOPT(1)
                        Case 0 To 3
                        Case 10
                            opN = 2
                        Case 11 To 13
                            opN = 58
                        Case 20
                            opN = 6
                        Case 21 To 23
                            opN = 62
                        Case 30
                            opN = 3
                        Case 31 To 33
                            opN = 59
                        Case 40
                            opN = 4
                        Case 41 To 43
                            opN = 60
                        Case 90, 91
                            opN = 33
                        Case 99
                            opN = 49
                    End Select

                    PRcaMaker(ClsO(opN), g, NNx, NNy, pX, pY)
                    ' Red outlines mark cells flagged by the global mask, when its (0, 0) entry is
                    ' nonzero, or by the teacher check.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(i, j) > 0 Then
                        POLNMaker(g, NNx, NNy, NNx + pX, NNy + pY, RGB(255, 0, 0), ARC)
                    End If
                    If fTeachMASKCheck(InLesson(indexLNO).DDHH(i, j).intNum(1), InLesson2(indexLNO).DDHH(i, j).intHOPT(1), InLesson(indexLNO).DDHH(i, j).intKnum(1)) Then
                        POLNMaker(g, NNx, NNy, NNx + pX - 1, NNy + pY, RGB(255, 0, 0), ARC)
                    End If
                    ' The class check and the lesson check both draw a red line across the middle
                    ' of the cell.
                    If fClassMASKCheck(InLesson(indexLNO).DDHH(i, j).intNum(1), InLesson2(indexLNO).DDHH(i, j).intHOPT(1), InLesson(indexLNO).DDHH(i, j).intKnum(1)) Then
                        POLNMaker(g, NNx, NNy + pY / 2, NNx + pX - 1, NNy + pY / 2, RGB(255, 0, 0), ARC)
                    End If

                    If (gintLessonMASK > 0 And Lesson(indexLNO).optMASK > 0) Or fLessonMASKCheck(InLesson(indexLNO).DDHH(i, j).intNum(1), InLesson2(indexLNO).DDHH(i, j).intHOPT(1), InLesson(indexLNO).DDHH(i, j).intKnum(1)) Then
                        POLNMaker(g, NNx, NNy + pY / 2, NNx + pX - 1, NNy + pY / 2, RGB(255, 0, 0), ARC)
                    End If


                    ' With abbreviations on, the class name2 from intCCgetin is drawn at 0.8 of
                    ' fonSZ over the cell. The changed ForeColor and font stay in effect for the
                    ' cells after it.
                    If RyakFLGL = 1 Then
                        R1 = intCCgetin(InLesson(indexLNO).DDHH(i, j).intNum(1), InLesson2(indexLNO).DDHH(i, j).intHOPT(1), InLesson2(indexLNO).DDHH(i, j).intJnum(1), InLesson(indexLNO).DDHH(i, j).intKnum(1), 3, indexLNO)
                        If R1 Then
                            If gintCColorFlg > 0 Then
                                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(R1).lngColor)
                            Else
                                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            End If

                            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ * 0.8))
                            NNs = NNx - pXX * 0.12F : t = NNy - pYY * 0.01
                            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Class_Renamed(R1).strName2))
                        End If
                    End If
                Next j
            Next i
        Else

            ' Text view: each line is placed at a fixed multiple of fonSZ, so the layout scales
            ' with the tile.
            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ * 0.66))
            NNs = 1 : t = CSng(fonSZ * 1.333F)
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Lesson(indexLNO).strName1))
            NNs = CSng(fonSZ * 3.766F) : t = CSng(fonSZ * 1.333F)
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Lesson(indexLNO).strName2))

            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ / 2))
            NNs = 1 : t = CSng(fonSZ * 2.6F)
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "教室：")

            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ * 0.7))
            NNs = CSng(fonSZ * 1.6F) : t = CSng(fonSZ * 2.4F)
            ' A room number of 0 or past gintRoom shows the default room label, and intRoom is
            ' reset to 0 in the lesson data.
            If Lesson(indexLNO).intRoom = 0 Or Lesson(indexLNO).intRoom > gintRoom Then
                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "普通教室")
                Lesson(indexLNO).intRoom = 0
            Else
                If gintRColorFlg > 0 Then
                    Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Lesson(indexLNO).intRoom).lngColor)
                Else
                    Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If

                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Room(Lesson(indexLNO).intRoom).strName))
            End If

            If gintLColorFlg > 0 Then
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(indexLNO).lngColor)
            Else
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If
            NNs = 1 : t = CSng(fonSZ * 3.466F)
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Trim(Lesson(indexLNO).strZoku2))

            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ * 0.7))
            NNs = 1 : t = CSng(fonSZ * 4.6F)
            If Lesson(indexLNO).intNOCount = 1 Then
                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "ＮＣ")
            End If
            If Lesson(indexLNO).int2DayRun = 1 Then
                NNs = CSng(fonSZ * 2) : t = CSng(fonSZ * 4.6F)
                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "連続不可")
            End If
            If Lesson(indexLNO).int2NoAFTN = 1 Then
                NNs = 1 : t = CSng(fonSZ * 5.666F)
                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, " 全午後不可")
            End If
            NNs = 1 : t = CSng(fonSZ * 6.733F)
            If Lesson(indexLNO).int2PerDay = 1 Then
                PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "２時限可")
            End If

            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, fonSZ)
            If gintLColorFlg > 0 Then
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(indexLNO).lngColor)
            Else
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If

            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, CSng(fonSZ / 2))
            NNs = 1 : t = CSng(fonSZ * 8.133F)
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, "授業 ")


            Picture1(indexLNO).Font = CFontSize(Picture1(indexLNO).Font, fonSZ)
            NNs = CSng(fonSZ * 1.666F) : t = CSng(fonSZ * 7.666F)
            ' The hour count KKstr comes back from fLJcheck. A positive result draws it in OLE 255
            ' (red) and a negative one in 255*65536 (blue). A zero result keeps the current
            ' colour.
            r = fLJcheck(indexLNO, ii, Ptr, KKstr, Work)
            If r > 0 Then
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
            ElseIf r < 0 Then
                Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(255 * 256 * 256)

            End If
            PSTRMaker(NNs, t, Picture1(indexLNO).Font, Picture1(indexLNO).ForeColor, g, Str(KKstr) & " h")
            ' ForeColor is reset once the hour count has been drawn.
            Picture1(indexLNO).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)

        End If
        ' The Graphics object made from the box's Image is released here. The early exits above
        ' return before it is created.
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Repaints once the form is first displayed.
    ''' </summary>
    Private Sub frmLessonA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        frmLessonA_Paint(Me)
    End Sub


End Class
