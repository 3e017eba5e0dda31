' Shows every selection entry held in the global Sentaku array (entries 1 to gintSJyugyo) as a
' paged grid of picture-box tiles, one tile per entry. Load, Resize, the option check boxes and
' the page/zoom buttons all end in frmSentakuA_Paint, which recomputes how many tiles fit (XX
' columns by yy rows, Pcount per page), snaps CurPoint to a page start, places the tiles of that
' page and calls Picture1_Paint for each. Tile size lives in the shared globals ViewXpS and
' ViewYpS, and the base font size fonSZ is derived from them on every repaint. Each tile draws
' either a day-by-hour grid or a per-row detail list, as SAViewFLG(6) selects. Sizes and options
' are written with SaveSetting so the next session can reuse them.
Option Strict Off
Option Explicit On
Friend Class frmSentakuA
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Number of tile columns that fit across the form; Paint does nothing while it is 0, which
	''' holds before Load computes it and again after FormClosing resets it.
	''' </summary>
	Dim XX As Integer
	''' <summary>
	''' Tiles per page, always XX * yy after a layout pass.
	''' </summary>
	Dim Pcount As Integer
	''' <summary>
	''' Number of tile rows that fit down the form.
	''' </summary>
	Dim yy As Integer
    ''' <summary>
    ''' Paint keeps this at a page start of the form k * Pcount + 1, and it goes back to 1 when it
    ''' passes the last entry.
    ''' </summary>
    Dim CurPoint As Integer ' アクティブなタイル位置
	
	Private modeFLG As Integer
	Dim updateFLG As Integer
    Dim popupMODE As Integer ' Popupメニューからか
	''' <summary>
	''' Base font size for tile text; Paint recomputes it from ViewXpS and ViewYpS, and the zoom
	''' buttons change it only as a step toward new tile sizes.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single '文字用ﾌｫﾝﾄｻｲｽﾞ
	''' <summary>
	''' pX and pY are the drawn width and height of one grid cell, while pXX and pYY are the step
	''' between cells, which is slightly larger and leaves a gap.
	''' </summary>
	Private pX As Single
	Private pY As Single
	Private pXX As Single
	Private pYY As Single
	Private busy As Integer
	
	''' <summary>
	''' Indexed by entry number, so tile i shows Sentaku(i), and each box's Tag carries that same
	''' index back to the event handlers.
	''' </summary>
	Public Picture1() As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' The check-box and resize handlers run only while this is True.
    ''' </summary>
    Dim sFin As Boolean = True
    ''' <summary>
    ''' Only indexes 1 to 5 are filled, and each matches a detail column flag SAViewFLG(1..5).
    ''' </summary>
    Public Check3() As CheckBox ' 2-10-27
    Public PBOX() As PictureBox

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Makes the form a child of the MDI window and brings that window on screen.
        Me.MdiParent = My.Forms.mdi2019
        My.Forms.mdi2019.Show()
    End Sub

    ''' <summary>
    ''' Flag 6 switches every tile between the day-by-hour grid (0) and the detail list (1), and
    ''' Frame1 is shown only in the detail list.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            SAViewFLG(6) = 1
            Frame1.Visible = True
        Else
            SAViewFLG(6) = 0
            Frame1.Visible = False
        End If
        frmSentakuA_Paint(Me)
    End Sub
    ''' <summary>
    ''' Turns colour display on or off; when it is turned on and no entry has a colour yet, it can
    ''' hand out palette colours grouped by the first three characters of each name.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged

        If sFin = False Then Exit Sub

        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSColorFlg = 1

            If gintSJyugyo > 0 Then
                Dim j As Integer
                Dim i As Integer
                Dim k As Integer
                Dim chk As Integer
                Dim chkSTR As String
                chk = 0
                Dim loopTo As Integer
                loopTo = gintSJyugyo
                ' Any non-zero colour on any entry means colours were set before, so the automatic
                ' assignment is not offered.
                For j = 1 To loopTo
                    If Sentaku(j).lngColor <> 0 Then
                        chk = 1
                        Exit For
                    End If
                Next j
                If chk = 0 Then
                    ' The question asks whether colours should be set automatically; only a Yes
                    ' answer assigns them.
                    If MsgBox("カラーを自動設定しますか", MsgBoxStyle.YesNo, "カラーの使用") = MsgBoxResult.Yes Then
                        Dim loopTo1 As Integer
                        loopTo1 = gintSJyugyo
                        For j = 1 To loopTo1
                            Sentaku(j).lngColor = 0
                        Next j

                        chkSTR = ""
                        k = 0
                        Dim loopTo2 As Integer
                        loopTo2 = gintSJyugyo
                        ' Names are padded with three spaces so short names still give a
                        ' 3-character key; for names ABC1, ABC2, XYZ1, ABC3 the colours run
                        ' table(1), table(1) again because the key repeats, table(2), then
                        ' table(1) through the backward search, although k has already moved to 3.
                        For j = 1 To loopTo2
                            If Sentaku(j).lngColor = 0 Then
                                If Strings.Left(Sentaku(j).strName + "   ", 3) <> chkSTR Then
                                    chkSTR = Strings.Left(Sentaku(j).strName + "   ", 3)
                                    k = k + 1
                                    ' The palette holds indexes 1 to 32, so the 33rd new key wraps
                                    ' back to colour 1.
                                    If k > 32 Then k = 1
                                    Sentaku(j).lngColor = glngColorTBL(k)

                                    ' A key that comes back after other keys takes the colour of
                                    ' its most recent earlier entry instead of the new palette
                                    ' colour.
                                    If j > 1 Then
                                        For i = j - 1 To 1 Step -1
                                            If Strings.Left(Sentaku(i).strName + "   ", 3) = chkSTR Then
                                                Sentaku(j).lngColor = Sentaku(i).lngColor
                                                i = 0
                                                Exit For
                                            End If
                                        Next i
                                    End If

                                Else
                                    ' Same key as the previous entry, so it copies that entry's
                                    ' colour.
                                    Sentaku(j).lngColor = Sentaku(j - 1).lngColor
                                End If
                            End If
                        Next j
                    End If
                End If
            End If
        Else
            gintSColorFlg = 0
        End If

        sfrmPaintALL()

    End Sub
    ''' <summary>
    ''' Shared by the five Check3 boxes through the handlers added in Load, and the sender's Tag
    ''' gives which column flag to change.
    ''' </summary>
    Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        If Check3(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            SAViewFLG(Index) = 1
        Else
            SAViewFLG(Index) = 0
        End If
        ' SAViewFLG(0) holds how many of the five detail columns are on, and Picture1_Paint
        ' divides the tile width by it.
        SAViewFLG(0) = 0
        For i As Integer = 1 To 5
            If SAViewFLG(i) = 1 Then SAViewFLG(0) = SAViewFLG(0) + 1
        Next
        ' Unchecking the last column would leave the count at 0, so the column is forced back on,
        ' and the count is set to 1.
        If SAViewFLG(0) = 0 Then
            MsgBox("表示する項目を少なくとも１つ選んでください", MsgBoxStyle.Exclamation, "表示選択エラー")
            SAViewFLG(0) = 1
            SAViewFLG(Index) = 1
            Check3(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        frmSentakuA_Paint(Me)
    End Sub
    ''' <summary>
    ''' Wide mode adds 35 units per day to the 60 used for tile width and is saved as an option.
    ''' </summary>
    Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSWide = 1
        Else
            gintSWide = 0
        End If
        SaveSetting(appname:="nordaLixT", section:="OPTION", key:="SWIDE", [setting]:=gintSWide)


        ' For gintDay 5 and fonSZ 4 the width goes from 5*60*4 = 1200 to 1200 + 5*35*4 = 1900; the
        ' check on fonSZ skips this before the first layout pass.
        If fonSZ <> 0 Then ViewXpS = gintDay * 60 * fonSZ + gintSWide * gintDay * 35 * fonSZ
        frmSentakuA_Paint(Me)

    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next  'ｴﾗｰ無視
        Close()
    End Sub
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        giJIDJS = 1
        giJIDSS = 0
        frmJID.ShowDialog(My.Forms.mdi2019)
    End Sub
    ''' <summary>
    ''' Adds one new entry at the end, fills it with defaults and opens the entry editor and the
    ''' name dialog for it.
    ''' </summary>
    Public Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        ' Records the state under the index the new entry will take, so that this step can be
        ' undone.
        sItteS(gintSJyugyo + 1)  '１つ前に戻すことを可能に登録

        gintSJyugyo = gintSJyugyo + 1


        ' Keeps one spare slot past the new last entry, and slot 0 keeps empty names because loops
        ' over entries start at 1.
        ReDim Preserve Sentaku(gintSJyugyo + 1) ' 2-11-17
        Sentaku(0).strName = ""
        Sentaku(0).strName1 = ""
        Sentaku(0).strName2 = ""

        ' Day and hour pattern are copied from gintKihon.iNM so the new entry starts from the base
        ' timetable.
        Sentaku(gintSJyugyo) = New tblGOUDO(True)
        Sentaku(gintSJyugyo).intNum = gintSJyugyo
        Sentaku(gintSJyugyo).iOPT.iNM = gintKihon.iNM.Clone
        Sentaku(gintSJyugyo).strName = "選択" & Str(gintSJyugyo)
        Sentaku(gintSJyugyo).strName1 = ""
        Sentaku(gintSJyugyo).strName2 = ""

        Sentaku(gintSJyugyo).JName(0) = ""
        Sentaku(gintSJyugyo).JName1(0) = ""
        Sentaku(gintSJyugyo).JName2(0) = ""
        ' The new entry starts with one unit whose option value is 30 and whose two numbers are
        ' both 1.
        Sentaku(gintSJyugyo).JYU.numMAX = 1
        Sentaku(gintSJyugyo).JName(1) = ""
        Sentaku(gintSJyugyo).JName1(1) = ""
        Sentaku(gintSJyugyo).JName2(1) = ""
        Sentaku(gintSJyugyo).JYU.intHOPT(1) = 30
        Sentaku(gintSJyugyo).JYU.intJnum(1) = 1
        Sentaku(gintSJyugyo).JYU.intKnum(1) = 1

        gstrSNAME = Trim(Sentaku(gintSJyugyo).strName)
        gstrSNAME1 = Trim(Sentaku(gintSJyugyo).strName1)
        gstrSNAME2 = Trim(Sentaku(gintSJyugyo).strName2)
        ' Any value outside 1 to 32 is replaced by 4.
        If gintSTANI <= 0 Or gintSTANI > 32 Then gintSTANI = 4
        gintSNameSS = gintSJyugyo
        gintSNameSFlg = 0

        ' The combo's last item is selected so that the editor shows the entry just added.
        frmSJyugyo.SentakuCHG()
        If frmSJyugyo.Visible = False Then frmSJyugyo.Show()
        If frmSJyugyo.ComboS.Items.Count >= 1 Then frmSJyugyo.ComboS.SelectedIndex = frmSJyugyo.ComboS.Items.Count - 1


        ' Cancelling the name dialog closes the editor, but the entry stays in the array.
        If frmSName.ShowDialog(My.Forms.mdi2019) = System.Windows.Forms.DialogResult.Cancel Then
            If frmSJyugyo.Visible = True Then frmSJyugyo.Close()
        Else

        End If

        sfrmPaintALL()

    End Sub
    ''' <summary>
    ''' The sender's Tag picks the action: 0 goes to the next page, 1 to the previous page, 2 zooms
    ''' in and 3 zooms out.
    ''' </summary>
    Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = CInt(eventSender.Tag)
        On Error Resume Next

        ' Static guard so that a click arriving during a repaint cannot start a second pass.
        Static busy As Boolean = False
        If busy = True Then Exit Sub
        busy = True
        Select Case Index
            Case 0
                ' Moves on only when the next page start is still an existing entry.
                If CurPoint + Pcount <= gintSJyugyo Then
                    CurPoint = CurPoint + Pcount
                    frmSentakuA_Paint(Me)
                End If
            Case 1
                If CurPoint > 1 Then
                    ' Clamped at 1, and Paint then snaps the value to a page start anyway.
                    CurPoint = CurPoint - Pcount
                    If CurPoint < 1 Then CurPoint = 1
                    frmSentakuA_Paint(Me)
                End If

            Case 3
                If fonSZ > 2 Then
                    ' With Option Strict Off a True comparison counts as -1, so the step is 1
                    ' below size 10 and 2 from size 10 up: 8 goes to 7, 12 goes to 10, and nothing
                    ' happens at 2 or less.
                    fonSZ = fonSZ - 2 - (fonSZ < 10)
                    ViewXpS = gintDay * 60 * fonSZ + gintSWide * gintDay * 35 * fonSZ
                    ViewYpS = gintHour * 40 * fonSZ + 40 * fonSZ
                    frmSentakuA_Paint(Me)
                End If
            Case 2
                ' Zoom in is allowed only while the tile width plus 40 per day stays below 15
                ' times the MDI window width.
                If ViewXpS + gintDay * 40 < 15 * My.Forms.mdi2019.Width Then
                    ' Same -1 rule: 8 becomes 9 and 12 becomes 14, and the new ViewXpS and ViewYpS
                    ' follow the same formulas that Paint inverts to get fonSZ.
                    fonSZ = fonSZ + 2 + (fonSZ < 10)
                    ViewXpS = gintDay * 60 * fonSZ + gintSWide * gintDay * 35 * fonSZ
                    ViewYpS = gintHour * 40 * fonSZ + 40 * fonSZ
                    frmSentakuA_Paint(Me)
                End If
        End Select
        busy = False

    End Sub
    ''' <summary>
    ''' After the sort dialog, entries are renumbered and recalculated before every view repaints.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        frmSSort.ShowDialog(My.Forms.mdi2019)
        ReNumSJyugyo(gintSJyugyo)
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        SelSentaku = 0
        Dim buf As Integer
        ' The count before deletion is passed to ReNumSJyugyo, because the dialog may lower
        ' gintSJyugyo.
        buf = gintSJyugyo
        frmSDelete.ShowDialog(My.Forms.mdi2019)
        ReNumSJyugyo(buf)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Finds the first entry whose trimmed name contains the trimmed input and shows it in the
    ''' entry editor.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static busy As Boolean
        If busy = True Then
            Exit Sub
        End If
        busy = True
        Err.Clear()
        On Error Resume Next  'ｴﾗｰ無視

        Dim X As Integer
        Dim strKEY As String
        Dim Y As Integer
        Y = 0
        If gintSJyugyo <= 0 Then
        Else
            strKEY = InputBox("検索する選択授業名を入力してください" + vbCr + vbCr + "選択授業名に検索文字列が含まれている最初に見つけた" + "選択合同展開TT授業を選択し選択授業設定ウインドウを開きます", "選択授業名の検索")
            If strKEY <> "" Then
                Dim loopTo As Integer
                loopTo = gintSJyugyo
                For X = 1 To loopTo
                    ' InStr returns 0 only when the text is absent, so an empty search key is
                    ' rejected beforehand.
                    If InStr(Trim(Sentaku(X).strName), Trim(strKEY)) <> 0 Then
                        Y = 1
                        frmSJyugyo.Show()
                        frmSJyugyo.BringToFront()
                        ' Combo index X equals entry number X, the same mapping that
                        ' Picture1_DoubleClick relies on.
                        frmSJyugyo.ComboS.SelectedIndex = X
                        Exit For
                    End If
                Next X
                If Y = 0 Then MsgBox("[" & strKEY & "]を含む選択合同展開TT授業が見つかりませんでした", MsgBoxStyle.Critical, "選択授業名の検索")
            End If
        End If
        busy = False
        Err.Clear()
        Exit Sub

    End Sub


    ''' <summary>
    ''' Wires the button and check-box arrays, restores the options and sizes, computes the first
    ''' layout and builds the tiles before the first repaint.
    ''' </summary>
    Private Sub frmSentakuA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load '2-10-27
        Dim i As Integer

        Dim IDX As Integer
        Dim ErrCNT As Integer


        ' Each Remove comes before its Add, so loading the form again never leaves a handler
        ' attached twice.
        RemoveHandler _Command3_0.Click, AddressOf Command3_Click
        AddHandler _Command3_0.Click, AddressOf Command3_Click

        RemoveHandler _Command3_1.Click, AddressOf Command3_Click
        AddHandler _Command3_1.Click, AddressOf Command3_Click

        RemoveHandler _Command3_2.Click, AddressOf Command3_Click
        AddHandler _Command3_2.Click, AddressOf Command3_Click

        RemoveHandler _Command3_3.Click, AddressOf Command3_Click
        AddHandler _Command3_3.Click, AddressOf Command3_Click


        ' Index 0 stays empty so that the indexes match SAViewFLG(1..5).
        ReDim Check3(5)
        Check3(1) = _Check3_1
        Check3(2) = _Check3_2
        Check3(3) = _Check3_3
        Check3(4) = _Check3_4
        Check3(5) = _Check3_5

        RemoveHandler _Check3_1.CheckStateChanged, AddressOf Check3_CheckStateChanged
        RemoveHandler _Check3_2.CheckStateChanged, AddressOf Check3_CheckStateChanged
        RemoveHandler _Check3_3.CheckStateChanged, AddressOf Check3_CheckStateChanged
        RemoveHandler _Check3_4.CheckStateChanged, AddressOf Check3_CheckStateChanged
        RemoveHandler _Check3_5.CheckStateChanged, AddressOf Check3_CheckStateChanged

        AddHandler _Check3_1.CheckStateChanged, AddressOf Check3_CheckStateChanged
        AddHandler _Check3_2.CheckStateChanged, AddressOf Check3_CheckStateChanged
        AddHandler _Check3_3.CheckStateChanged, AddressOf Check3_CheckStateChanged
        AddHandler _Check3_4.CheckStateChanged, AddressOf Check3_CheckStateChanged
        AddHandler _Check3_5.CheckStateChanged, AddressOf Check3_CheckStateChanged

        On Error Resume Next

        Me.Enabled = False
        ErrCNT = 0
        modeFLG = 0
        updateFLG = 0
        popupMODE = 0
        CurPoint = 1


        ' Entries are recalculated before anything is drawn.
        Call sJSSETALL(False)

        On Error GoTo cmdFORM_Load1_Error  'ｴﾗｰ処理

        ' With sFin True, setting the check boxes below also runs their handlers, which repaint
        ' only once XX is non-zero.
        sFin = True
        Check1.CheckState = SAViewFLG(6)
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            Frame1.Visible = True
        Else
            Frame1.Visible = False
        End If
        Check2.CheckState = gintSColorFlg
        For i = 1 To 5
            Check3(i).CheckState = SAViewFLG(i)
        Next

        ' A saved size of 0 means nothing was stored, so 601 by 311 is used; otherwise the stored
        ' value, which is 15 times the pixel size, is divided back.
        If ViewXFS = 0 Then
            Me.Width = 601
            Me.Height = 311
        Else
            Me.Width = 0.06666666666666667 * ViewXFS
            Me.Height = 0.06666666666666667 * ViewYFS
        End If

        ' Without saved tile sizes the width matches fonSZ 5 in the 60 + 35 * wide per-day
        ' formula.
        If ViewXpS = 0 Then
            ViewXpS = gintDay * 300 + 175 * gintSWide * gintDay
            ViewYpS = gintHour * 130 + 130
        End If
        ' Each tile takes 1.05 times its width, which leaves a 5% gap; width 601 gives 9015, minus
        ' 60 gives 8955, and with ViewXpS 1500 that is 8955 / 1575 = 5 columns.
        XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpS * 1.05))
        yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpS * 1.05))

        ' At least one column and one row are kept, so Pcount is never 0.
        If XX = 0 Then XX = 1
        If yy = 0 Then yy = 1

        Pcount = XX * yy


        ' Creates the tile picture boxes for every entry before Paint places them.
        Call PictureBoxARM(Picture1, gintSJyugyo, False)
        Call PrePictureBox(Me, Picture1, gintSJyugyo)

        sFin = True

        frmSentakuA_Paint(Me)
        If gintSColorFlg = 1 Then
            Check2.CheckState = 1
        Else
            Check2.CheckState = 0
        End If
        If gintSWide = 1 Then
            Check4.CheckState = 1
        Else
            Check4.CheckState = 0
        End If

        Me.Enabled = True
        Exit Sub
' Error 7 is retried with Resume up to six times before the form gives up and closes, and any
' other error is reported and skipped.
cmdFORM_Load1_Error:

        Select Case Err.Number
            Case 7
                If ErrCNT > 5 Then
                    MsgBox("メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", MsgBoxStyle.Critical, "memory error")
                    Err.Clear()
                    Me.Close()
                    Exit Sub
                End If
                ErrCNT = ErrCNT + 1
                Err.Clear()
                Resume
        End Select
        MsgBox("Load Error " & Str(Err.Number), MsgBoxStyle.Critical, "Load Error")
        Err.Clear()
        Resume Next

    End Sub
    ''' <summary>
    ''' Recomputes the grid, font and cell sizes from the form size and tile size, then shows only
    ''' the tiles of the current page and draws each one.
    ''' </summary>
    Public Sub frmSentakuA_Paint(ByVal eventSender As System.Object) '2-13-2
        Dim i, j As Integer '2-18-0
        On Error Resume Next
        ' Skipped while minimised, because the form size then gives no usable column count.
        If XX = 0 Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
        Else

            Check2.CheckState = gintSColorFlg
            ' The 0 becomes 2 for the length of the pass and goes back to 0 at the end only if it
            ' is still 2.
            If gintDAME = 0 Then gintDAME = 2
            XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpS * 1.05))
            ' Here 1120 is kept free at the top for the controls, more than the 820 used in Load.
            yy = Int((15 * Me.Height - 1120 / GSngSysFntHRatio) / (ViewYpS * 1.05))
            ' If not even one tile fits, the form grows to one tile's width.
            If XX = 0 Then
                Me.Width = 0.06666666666666667 * (ViewXpS * 1.05)
                XX = 1
            End If

            If yy = 0 Then
                Me.Height = 0.06666666666666667 * (ViewYpS * 1.05 + 1120)
                yy = 1
            End If

            Pcount = XX * yy

            ' The smaller of the width-based and height-based sizes is used; ViewXpS 1500 with 5
            ' days gives 5, ViewYpS 1300 with 6 hours gives 5.42, so fonSZ becomes 5.
            fonSZ = ViewXpS / (60 + 35 * gintSWide) / gintDay
            If fonSZ > ViewYpS / 40 / gintHour Then
                fonSZ = ViewYpS / 40 / gintHour
            End If
            ' Text size, 1.3 times the base size, and two lines of it are taken off the cell
            ' height for the title.
            fonSZW = fonSZ * 1.3! '2-26
            ' The per-day cell width is taken from the tile width minus 80, scaled by 1/15 to
            ' pixels.
            pX = 0.06666667! * (ViewXpS - 80) / gintDay * 0.95!
            pXX = 0.06666667! * (ViewXpS - 80) / gintDay * 0.98!
            pY = 0.06666667! * (ViewYpS - fonSZW * 2 - 80 / GSngSysFntHRatio) / gintHour * 0.8! '2-26
            pYY = 0.06666667! * (ViewYpS - fonSZW * 2 - 80 / GSngSysFntHRatio) / gintHour * 0.88! '2-26

            If Pcount > 1 Then
                ' Snaps CurPoint to a page start of the form k*Pcount+1. With Pcount 6 the starts
                ' 1, 7 and 13 stay put; if a resize drops Pcount to 4, CurPoint 7 becomes
                ' Int(6/4)*4+1 = 5.
                CurPoint = Int((CurPoint - 1) / Pcount) * Pcount + 1
            End If
            ' Also covers the case where entries were deleted below the current page start.
            If CurPoint > gintSJyugyo Then CurPoint = 1

            ' Layout is held off until every tile has been moved, so they redraw once.
            Me.SuspendLayout()

            If gintSJyugyo >= 0 Then
                ' If entries were added or removed, the tile array is rebuilt to one box per
                ' entry.
                If Picture1.Length - 1 <> gintSJyugyo Then
                    Call PrePictureBox(Me, Picture1, gintSJyugyo)
                End If
            End If
            If gintSJyugyo > 0 Then '2-17-0
                Dim loopTo As Integer
                loopTo = gintSJyugyo
                For i = 1 To loopTo
                    ' Only entries from CurPoint to CurPoint + Pcount - 1 are shown.
                    If i >= CurPoint And i < CurPoint + Pcount Then
                        Picture1(i).Width = 0.06666666666666667 * ViewXpS
                        Picture1(i).Height = 0.06666666666666667 * ViewYpS
                        ' Positions come from the entry's place relative to XX and Pcount, and 780
                        ' is left free at the top for the controls.
                        Picture1(i).Left = 0.06666666666666667 * ((i - 1) Mod XX * ViewXpS * 1.05 + 10)
                        Picture1(i).Top = 0.06666666666666667 * (Int((i - 1) Mod Pcount / XX) * ViewYpS * 1.05 + 780 / GSngSysFntHRatio)
                        Picture1(i).Visible = True
                        Call Picture1_Paint(Picture1(i))

                        ' Removing first keeps each repaint from stacking another handler on the
                        ' same tile.
                        RemoveHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                        AddHandler Picture1(i).DoubleClick, AddressOf Picture1_DoubleClick
                        RemoveHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp
                        AddHandler Picture1(i).MouseUp, AddressOf Picture1_MouseUp

                    Else
                        Picture1(i).Visible = False
                        ' Off-page tiles are hidden and taken off the form.
                        If Me.Controls.Contains(Picture1(i)) Then Me.Controls.Remove(Picture1(i))
                    End If
                Next i
            End If
            sFin = True

            ' Puts the whole array on the form again, and the tiles hidden above stay invisible.
            Me.Controls.AddRange(Picture1)

            Me.ResumeLayout()
            If gintDAME = 2 Then gintDAME = 0
            Err.Clear()
            Return
        End If

    End Sub
    ''' <summary>
    ''' Every resize redoes the layout so that the column and row counts follow the form size.
    ''' </summary>
    Private Sub frmSentakuA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        frmSentakuA_Paint(Me)
    End Sub
    Private Sub frmSentakuA_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next  'ｴﾗｰ無視
        ' Restoring the normal state first means the saved width and height are the normal size
        ' rather than the minimised or maximised one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal  '2-13-4
        On Error Resume Next  'ｴﾗｰ無視
        ' Sizes are stored at 15 times the pixel size, the same scale that Load divides back with
        ' 1/15.
        ViewXFS = 15 * Me.Width
        ViewYFS = 15 * Me.Height
        SaveSetting(appname:="nordaLixT", section:="SIZE", key:="ViewXpS", [setting]:=ViewXpS)
        SaveSetting(appname:="nordaLixT", section:="SIZE", key:="ViewYpS", [setting]:=ViewYpS)
        SaveSetting(appname:="nordaLixT", section:="SIZE", key:="ViewXFS", [setting]:=ViewXFS)
        SaveSetting(appname:="nordaLixT", section:="SIZE", key:="ViewYFS", [setting]:=ViewYFS)
        ' With XX at 0, any later Paint call on this instance does nothing.
        XX = 0
    End Sub
    ''' <summary>
    ''' Opens the entry editor on the double-clicked tile's entry, found through the tile's Tag.
    ''' </summary>
    Public Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag '2-18-0
        On Error GoTo Picture_Error
        Err.Clear()

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        If Index <= gintSJyugyo Then
            frmSJyugyo.Show()
            ' Lets the editor finish appearing before its selection is changed.
            My.Application.DoEvents()
            frmSJyugyo.BringToFront()
            frmSJyugyo.ComboS.SelectedIndex = Index
        Else
        End If
        Err.Clear()
        Exit Sub
' Any failure ends in a message about low memory or disk space.
Picture_Error:
        Err.Clear()
        Resume error_END
error_END:

        MsgBox("メモリまたはディスク容量が不足してきました", MsgBoxStyle.OkOnly, "システムリソースが不足")

    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division by &H100000
        ' gives 1 for left and 2 for right.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))

        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = CInt(eventSender.Tag)
        If Button = 2 Then
            ' The tile's entry and the current page start are stored for the context menu, which
            ' then opens at the click point.
            popupDEF1.popSAINDEX = Index
            popupDEF1.gcurPoint = CurPoint

            Call My.Forms.mdi2019.popupSentakuA.Show(eventSender, X, Y)
        End If

    End Sub

    ''' <summary>
    ''' Draws one tile for the entry in its Tag: the name, then either a day-by-hour grid or one
    ''' detail line for each CRLT row.
    ''' </summary>
    Public Sub Picture1_Paint(ByVal eventSender As System.Object)
        Dim i As Integer = CInt(eventSender.Tag) '2-18-0
		Dim j As Integer
		Dim jx As Integer '2-18-0
		Dim kx As Integer '2-18-0
		Dim JYx As Integer '2-18-0
		Dim HX As Integer
		Dim X As Integer '2-18-0
        Dim Y As Integer
        Dim XX As Single
        Dim posY As Single

        Dim b_ As Integer '2-11-12
        Dim cx As Integer
        Dim bx As Integer

        ' Tiles left from a larger entry count are ignored.
        If i > gintSJyugyo Then Exit Sub
        On Error Resume Next

        ' Nothing is drawn for hidden tiles or before the first layout has set fonSZ.
        If Picture1(i).Visible = False Or fonSZ = 0 Then Exit Sub
        ClsP(Picture1(i))
        Dim txtX As Single
        Dim txtY As Single
        Dim XI As Single '2-26
        ' Drawing goes onto the box's image and not onto its surface, so the result persists
        ' between redraws.
        Dim g As Graphics = Graphics.FromImage(Picture1(i).Image)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)

        ' The first CRLT row whose class, room, lesson or teacher index is 0 or above its count
        ' gives the tile a different background, and the loop stops there.
        For j = 1 To Sentaku(i).intCRLTMAX
            If Sentaku(i).CRLT(j).intC = 0 Or Sentaku(i).CRLT(j).intC > gintClass Then
                Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                Exit For
            End If
            If Sentaku(i).CRLT(j).intR = 0 Or Sentaku(i).CRLT(j).intR > gintRoom Then
                Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                Exit For
            End If
            If Sentaku(i).CRLT(j).intL = 0 Or Sentaku(i).CRLT(j).intL > gintLesson Then
                Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                Exit For
            End If
            If Sentaku(i).CRLT(j).intT = 0 Or Sentaku(i).CRLT(j).intT > gintTeach Then
                Picture1(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                Exit For
            End If
        Next j

        ' The entry's own colour is used for the name only while colour mode is on, and black
        ' otherwise.
        If gintSColorFlg > 0 Then
            Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(i).lngColor)
        Else
            Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        End If

        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ * 2)


        txtX = 1
        txtY = 0
        PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, Trim(Sentaku(i).strName))

        ' Grid view: each cell's kind starts from the base timetable and is replaced where the
        ' entry has a unit in that cell.
        If SAViewFLG(6) = 0 Then
            '   表を書く
            For jx = 1 To gintDay
                ' Days run left to right with a 10% left margin, and hours run downward below two
                ' text lines of title.
                XX = pXX * (jx - 1) + pXX * 0.1 '2-20-0

                For jYx = 1 To gintHour

                    posY = pYY * (jYx - 1) + fonSZW * 2  '2-20-0

                    kx = gintKihon.iNM(jx, jYx)

                    If Sentaku(i).intCRLTMAX > 0 Then

                        ' When several units fall in one cell, the last matching one decides the
                        ' kind.
                        For HX = 1 To Sentaku(i).JYU.numMAX
                            ' 2-17-0
                            If jx = Sentaku(i).JYU.intDnum(HX) And jYx = Sentaku(i).JYU.intHnum(HX) Then
                                Select Case Sentaku(i).JYU.intHOPT(HX) '2-18-9
                                    ' Option values 0 to 3 leave the base kind unchanged, and
                                    ' values not listed here also keep it.
                                    Case 0, 1, 2, 3

                                    Case 10
                                        kx = 2
                                    Case 11, 12, 13
                                        kx = 58
                                    Case 20
                                        kx = 6
                                    Case 21, 22, 23
                                        kx = 62

                                    Case 30
                                        kx = 3
                                    Case 31, 32, 33
                                        kx = 59
                                    Case 40
                                        kx = 4
                                    Case 41, 42, 43
                                        kx = 60

                                    Case 90, 91
                                        kx = 41
                                    Case 99
                                        kx = 49
                                End Select
                            End If
                        Next
                    End If

                    ' The final kind is turned into a cell style by ClsO and drawn at the computed
                    ' position and size.
                    PRcaMaker(ClsO(kx), g, XX, posY, pX, pY)

                Next
            Next

            ' Grid view is complete at this point, so the detail section below is skipped.
            g.Dispose()
            Exit Sub

        End If

        ' Detail view: a small label, then the unit count in a larger font beside it.
        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ)
        txtX = 1
        txtY = fonSZ * 3
        PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, "単位数：")
        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ * 1.7)
        txtX = fonSZ * 4.666!
        txtY = fonSZ * 2.333!
        PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, Format(Sentaku(i).JYU.numMAX, "0"))

        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ * 1.3) '2-16-0
        txtX = fonSZ * 8.0!
        txtY = fonSZ * 2.666!
        ' JName(0) is drawn as a heading to the right of the unit count.
        PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, Trim(Sentaku(i).JName(0)))

        Picture1(i).Font = CFontSize(Picture1(i).Font, fonSZ / 1.15!) '2-16-0

        ' Number of enabled detail columns, used to split the tile width into equal slots.
        cx = SAViewFLG(0) '2-18-0
        XI = (Picture1(i).Width - fonSZ * 0.666!) / cx

        ' Width argument passed to fstrMoji: fewer columns allow longer text, and wide mode adds 2
        ' for three to five columns.
        If cx = 5 Then bx = 3 + gintSWide * 2
        If cx = 4 Then bx = 4 + gintSWide * 2
        If cx = 3 Then bx = 5 + gintSWide * 2
        If cx = 2 Then bx = 8 + 2 * gintSWide '2-16-9
        If cx = 1 Then bx = 15

        '二段目以降の授業
        For jx = 1 To Sentaku(i).intCRLTMAX
            ' Counts the columns drawn on this line, so a skipped column leaves no gap and the
            ' next one moves left into its slot.
            b_ = 0

            txtX = fonSZ * 0.666! + XI * b_
            ' Each row goes 1.3 font heights lower; with fonSZ 5, row 1 sits at 5*2*1.3 + 10 = 23.
            txtY = fonSZ * (jx + 1) * 1.3! + fonSZ * 2

            If SAViewFLG(1) = 1 Then

                ' The JName column colour comes from a chosen source: 0 gives black, 1 the class,
                ' 2 the room, 3 the lesson, 4 the teacher, and any other value the entry's colour.
                Select Case gintJColorFlg
                    Case 0
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    Case 1
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Sentaku(i).CRLT(jx).intC).lngColor)
                    Case 2
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Sentaku(i).CRLT(jx).intR).lngColor)
                    Case 3
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Sentaku(i).CRLT(jx).intL).lngColor)
                    Case 4
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Sentaku(i).CRLT(jx).intT).lngColor)
                    Case Else
                        Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(i).lngColor)

                End Select

                PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, fstrMoji(Sentaku(i).JName(jx), bx, 1))
                b_ = b_ + 1

            End If
            txtX = fonSZ * 0.666! + XI * b_
            txtY = fonSZ * (jx + 1) * 1.3! + fonSZ * 2

            ' Teacher, lesson, class and room columns are drawn only when their index is in range,
            ' so bad rows leave those slots empty.
            If SAViewFLG(2) = 1 And Sentaku(i).CRLT(jx).intT > 0 And Sentaku(i).CRLT(jx).intT <= gintTeach Then
                If gintTColorFlg > 0 Then
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(Sentaku(i).CRLT(jx).intT).lngColor)
                Else
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, fstrMoji(Teach(Sentaku(i).CRLT(jx).intT).strName, bx, 1))
                b_ = b_ + 1 '2-18-0
            End If

            txtX = fonSZ * 0.666! + XI * b_
            txtY = fonSZ * (jx + 1) * 1.3! + fonSZ * 2

            If SAViewFLG(3) = 1 And Sentaku(i).CRLT(jx).intL > 0 And Sentaku(i).CRLT(jx).intL <= gintLesson Then
                If gintLColorFlg > 0 Then
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Sentaku(i).CRLT(jx).intL).lngColor)
                Else
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If
                PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, fstrMoji(Lesson(Sentaku(i).CRLT(jx).intL).strName, bx, 1))
                b_ = b_ + 1 '2-18-0
            End If
            txtX = fonSZ * 0.666! + XI * b_
            txtY = fonSZ * (jx + 1) * 1.3! + fonSZ * 2

            If SAViewFLG(4) = 1 And Sentaku(i).CRLT(jx).intC > 0 And Sentaku(i).CRLT(jx).intC <= gintClass Then

                If gintCColorFlg > 0 Then
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(Sentaku(i).CRLT(jx).intC).lngColor)
                Else
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If

                PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, fstrMoji(Class_Renamed(Sentaku(i).CRLT(jx).intC).strName, bx, 1))
                b_ = b_ + 1
            End If

            txtX = fonSZ * 0.666! + XI * b_
            txtY = fonSZ * (jx + 1) * 1.3! + fonSZ * 2

            If SAViewFLG(5) = 1 And Sentaku(i).CRLT(jx).intR > 0 And Sentaku(i).CRLT(jx).intR <= gintRoom Then

                If gintRColorFlg > 0 Then
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(Sentaku(i).CRLT(jx).intR).lngColor)
                Else
                    Picture1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                End If

                PSTRMaker(txtX, txtY, Picture1(i).Font, Picture1(i).ForeColor, g, fstrMoji(Room(Sentaku(i).CRLT(jx).intR).strName, bx, 1))
                b_ = b_ + 1
            End If

        Next
        ' Releases the Graphics created from the tile image at the start of this method.
        g.Dispose()
    End Sub

End Class
