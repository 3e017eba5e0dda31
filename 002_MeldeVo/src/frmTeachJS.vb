' Shows, in an MDI child window, every lesson row assigned to one teacher. The teacher index is
' read from lblTeach, and frmTeachJS_Paint uses it to update the title and the hours label. It
' then calls prnTeaJYUGYO, which refills grdJyu first from the Sentaku entries and then from the
' JUGYO entries. Hidden columns 6 and 7 keep the source indexes of each row, and grdJyu_DblClick
' reads them back to open frmJyugyo or frmSJyugyo at that entry. Command4 and Command5 step to the
' next or previous teacher with wraparound, switching to an already open window for that teacher
' when one exists. Window size and the first six column widths are stored with SaveSetting
' multiplied by 15 and divided by 15 again on load.
Option Strict Off
Option Explicit On
Friend Class frmTeachJS
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to 0 each time grdJyu_DblClick handles a row.
    ''' </summary>
    Dim GrdFlg As Integer
    ''' <summary>
    ''' Index into Teach for the teacher shown; frmTeachJS_Paint reloads it from lblTeach.Text, so
    ''' the label must be updated before any repaint.
    ''' </summary>
    Dim tNO As Integer
    ''' <summary>
    ''' SNo and JNO take the Sentaku and JUGYO indexes of the last row opened by grdJyu_DblClick;
    ''' both go back to 0 when the index is beyond gintSJyugyo or gintJyugyo.
    ''' </summary>
    Dim SNo As Integer
    Dim JNO As Integer
    ''' <summary>
    ''' Set by grdJyu_CellMouseUp to the first displayed scrolling row index.
    ''' </summary>
    Dim rNO As Integer
    Dim fonSZ As Single
    Dim fonSZW As Single
    Dim DwnFlg As Integer
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    Dim optGflg As Integer
    Dim RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer
    Dim CCHGFlg0 As Integer
    ''' <summary>
    ''' Row count returned by subTeaJyuPRN for tNO; it sizes grdJyu before any rows are written, and
    ''' the fill grows the grid past it as needed.
    ''' </summary>
    Dim SJyugyo As Integer


    '2010/12/11
    '以下を追記
    Public Sub prnTeaJYUGYO()
        ' On Error Resume Next
        Dim i, j As Integer

        Dim RNO As Integer
        Dim s As Integer

        Dim iRow As Integer
        Dim iJmax As Short
        Dim wjnum1 As Integer

        Dim SetFocusJ As Integer

        ' Rows are written from row 1, since row 0 holds the headers set in frmTeachJS_Load; RNO
        ' is advanced before each write, so it always names the last row written.
        RNO = 0

        Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"

        SJyugyo = subTeaJyuPRN(tNO)

        s = SJyugyo

        ' The grid is sized to SJyugyo data rows plus the header; rows already present are
        ' overwritten in place rather than cleared.
        grdJyu.RowCount = SJyugyo + 1

        ' For each Sentaku entry j, any CRLT row with a class, room, lesson or teacher index of 0
        ' or above its count sets SetFocusJ to j, and every listed row of that entry then gets a
        ' distinct back color in column 1.
        For j = 1 To gintSJyugyo
            SetFocusJ = 0
            For iRow = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(iRow).intC = 0 Or Sentaku(j).CRLT(iRow).intC > gintClass Then
                    SetFocusJ = j : Exit For
                End If
                If Sentaku(j).CRLT(iRow).intR = 0 Or Sentaku(j).CRLT(iRow).intR > gintRoom Then
                    SetFocusJ = j : Exit For
                End If
                If Sentaku(j).CRLT(iRow).intL = 0 Or Sentaku(j).CRLT(iRow).intL > gintLesson Then
                    SetFocusJ = j : Exit For
                End If
                If Sentaku(j).CRLT(iRow).intT = 0 Or Sentaku(j).CRLT(iRow).intT > gintTeach Then
                    SetFocusJ = j : Exit For
                End If
            Next
            ' Walks the CRLT rows of entry j and acts on those whose teacher index is tNO.
            For i = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(i).intT = tNO Then
                    ' With SViewFLG 0 only the matching CRLT row is listed; otherwise the whole
                    ' CRLT block of entry j is listed.
                    If SViewFLG = 0 Then
                        RNO = RNO + 1
                        ' RowCount equal to RNO means row RNO does not exist yet (rows run 0 to
                        ' RowCount-1), so one row is added; every branch below uses the same
                        ' growth step.
                        If grdJyu.RowCount = RNO Then
                            grdJyu.RowCount = RNO + 1
                        End If
                        grdJyu(0, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        grdJyu(0, RNO).Value = Trim(Sentaku(j).JName(i))
                        If SetFocusJ = j Then
                            grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Else
                            grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                        End If
                        grdJyu(1, RNO).Value = Trim(Sentaku(j).strName)
                        '
                        grdJyu(2, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu(2, RNO).Value = Trim(Lesson(Sentaku(j).CRLT(i).intL).strName)

                        grdJyu(3, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu(3, RNO).Value = Trim(Class_Renamed(Sentaku(j).CRLT(i).intC).strName)

                        grdJyu(4, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        grdJyu(4, RNO).Value = Trim(Room(Sentaku(j).CRLT(i).intR).strName)
                        '
                        '
                        Dim iNOW As Integer
                        Dim cntYUNIT As Integer
                        Dim cntYUNIT1 As Integer
                        '　変数初期化
                        cntYUNIT = 0 : iNOW = 0 : cntYUNIT1 = 0
                        '
                        If Sentaku(j).JYU.numMAX > 0 Then
                            For iJmax = 1 To Sentaku(j).JYU.numMAX
                                If Mid(Sentaku(j).CRLT(i).jFlg, iJmax, 1) = "○" Then
                                    cntYUNIT1 = cntYUNIT1 + 1
                                    If Sentaku(j).JYU.intJnum(iJmax) <> iNOW Then
                                        cntYUNIT = cntYUNIT + 1
                                        iNOW = Sentaku(j).JYU.intJnum(iJmax)
                                    End If
                                End If
                            Next
                        End If
                        ' Only cntYUNIT1 goes into the unit column; Str puts a leading space
                        ' before non-negative numbers, and wjnum1 keeps the running total over all
                        ' rows.
                        grdJyu(5, RNO).Value = Str(cntYUNIT1)
                        wjnum1 = wjnum1 + cntYUNIT1
                        '
                        grdJyu(6, RNO).Value = Str(i)
                        grdJyu(7, RNO).Value = Str(j)
                        '
                    Else '2013/10/05 11:05 シェード対応
                        ' Lists every CRLT row of entry j, including rows of other teachers; a
                        ' lesson, class or room index of 0 or less, or above its count, is shown
                        ' as 未設定 in a distinct color instead of being looked up.
                        For iRow = 1 To Sentaku(j).intCRLTMAX
                            RNO = RNO + 1
                            If grdJyu.RowCount = RNO Then
                                grdJyu.RowCount = RNO + 1
                            End If
                            grdJyu(0, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                            grdJyu(0, RNO).Value = Trim(Sentaku(j).JName(iRow))
                            If SetFocusJ = j Then
                                grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                            Else
                                grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                            End If
                            grdJyu(1, RNO).Value = Trim(Sentaku(j).strName)
                            If Sentaku(j).CRLT(iRow).intL <= 0 Or Sentaku(j).CRLT(iRow).intL > gintLesson Then
                                grdJyu(2, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                                grdJyu(2, RNO).Value = "未設定"
                            Else
                                grdJyu(2, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu(2, RNO).Value = Trim(Lesson(Sentaku(j).CRLT(iRow).intL).strName)
                            End If
                            If Sentaku(j).CRLT(iRow).intC <= 0 Or Sentaku(j).CRLT(iRow).intC > gintClass Then
                                grdJyu(3, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                                grdJyu(3, RNO).Value = "未設定"
                            Else
                                grdJyu(3, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu(3, RNO).Value = Trim(Class_Renamed(Sentaku(j).CRLT(iRow).intC).strName)
                            End If
                            If Sentaku(j).CRLT(iRow).intR <= 0 Or Sentaku(j).CRLT(iRow).intR > gintRoom Then
                                grdJyu(4, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                                grdJyu(4, RNO).Value = "未設定"
                            Else
                                grdJyu(4, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                                grdJyu(4, RNO).Value = Trim(Room(Sentaku(j).CRLT(iRow).intR).strName)
                            End If
                            '
                            Dim iNOW As Integer
                            Dim cntYUNIT As Integer
                            Dim cntYUNIT1 As Integer
                            '　変数初期化
                            cntYUNIT = 0 : iNOW = 0 : cntYUNIT1 = 0
                            '
                            If Sentaku(j).JYU.numMAX > 0 Then
                                ' Same counting as in the single-row branch, taken over this block
                                ' row's jFlg.
                                For iJmax = 1 To Sentaku(j).JYU.numMAX
                                    If Mid(Sentaku(j).CRLT(iRow).jFlg, iJmax, 1) = "○" Then
                                        cntYUNIT1 = cntYUNIT1 + 1
                                        If Sentaku(j).JYU.intJnum(iJmax) <> iNOW Then
                                            cntYUNIT = cntYUNIT + 1
                                            iNOW = Sentaku(j).JYU.intJnum(iJmax)
                                        End If
                                    End If
                                Next
                            End If
                            grdJyu(5, RNO).Value = Str(cntYUNIT1)
                            wjnum1 = wjnum1 + cntYUNIT1
                            '
                            grdJyu(6, RNO).Value = Str(iRow)
                            grdJyu(7, RNO).Value = Str(j)
                        Next
                        ' Leaves the CRLT loop, so the block is listed only once even when a later
                        ' row of the same entry also names tNO.
                        Exit For
                    End If
                End If   '2013/10/05 11:05 シェード対応
            Next
        Next

        '2010/12/11
        '以下を追記（TT分のやつ）
        For j = 1 To gintJyugyo
            ' Second pass lists JUGYO entries whose single CRLT names tNO; column 1 stays blank
            ' and column 7 empty, which is how grdJyu_DblClick tells these rows from Sentaku rows.
            If JUGYO(j).CRLT.intT = tNO Then
                RNO = RNO + 1
                If grdJyu.RowCount = RNO Then
                    grdJyu.RowCount = RNO + 1
                End If
                grdJyu(0, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF0FFFF)
                grdJyu(0, RNO).Value = Trim(JUGYO(j).strName)
                grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                grdJyu(1, RNO).Value = ""
                '
                If JUGYO(j).CRLT.intL <= 0 Or JUGYO(j).CRLT.intL > gintLesson Then
                    grdJyu(2, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                    grdJyu(2, RNO).Value = "未設定"
                Else
                    grdJyu(2, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(2, RNO).Value = Trim(Lesson(JUGYO(j).CRLT.intL).strName)
                End If
                If JUGYO(j).CRLT.intC <= 0 Or JUGYO(j).CRLT.intC > gintClass Then
                    grdJyu(3, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                    grdJyu(3, RNO).Value = "未設定"
                Else
                    grdJyu(3, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(3, RNO).Value = Trim(Class_Renamed(JUGYO(j).CRLT.intC).strName)
                End If
                If JUGYO(j).CRLT.intR <= 0 Or JUGYO(j).CRLT.intR > gintRoom Then
                    grdJyu(4, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                    grdJyu(4, RNO).Value = "未設定"
                Else
                    grdJyu(4, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    grdJyu(4, RNO).Value = Trim(Room(JUGYO(j).CRLT.intR).strName)
                End If
                '
                Dim iNOW As Integer
                Dim cntYUNIT As Integer
                '　変数初期化
                cntYUNIT = 0 : iNOW = 0
                '
                If JUGYO(j).JYU.numMAX > 0 Then
                    For iJmax = 1 To JUGYO(j).JYU.numMAX
                        If JUGYO(j).JYU.intJnum(iJmax) <> iNOW Then
                            cntYUNIT = cntYUNIT + 1
                            iNOW = JUGYO(j).JYU.intJnum(iJmax)
                        End If
                    Next
                End If
                grdJyu(5, RNO).Value = Str(JUGYO(j).JYU.numMAX)
                wjnum1 = wjnum1 + JUGYO(j).JYU.numMAX
                '
                grdJyu(6, RNO).Value = Str(j)
                grdJyu(7, RNO).Value = ""
            End If
        Next
        '
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged

        ' Unchecked gives SViewFLG 0 and checked 1, choosing between one CRLT row and the whole
        ' block in prnTeaJYUGYO; the value is stored under OPTION/SVIEWFLG and the grid is
        ' redrawn.
        If CheckSS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SViewFLG = 0
        Else
            SViewFLG = 1
        End If

        ' 更新処理
        SaveSetting(gconstRegName, "OPTION", "SVIEWFLG", SViewFLG)

        Call frmTeachJS_Paint(Me)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        ' Default size is 443 by 352 divided by GSngSysFntHRatio (a ratio of 1.25 gives 354 by
        ' 282); the six visible columns get 60, the same width sGetRegT uses when none is stored.
        Me.Width = CInt(443 / GSngSysFntHRatio)
        Me.Height = CInt(352 / GSngSysFntHRatio)

        grdJyu.Columns(0).Width = 60
        grdJyu.Columns(1).Width = 60
        grdJyu.Columns(2).Width = 60
        grdJyu.Columns(3).Width = 60
        grdJyu.Columns(4).Width = 60
        grdJyu.Columns(5).Width = 60

        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
        grdJyu.Columns(8).Visible = False
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Steps to the next teacher, wrapping from gintTeach back to 1.
        tNO = tNO + 1
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        If tNO > gintTeach Then tNO = 1
        Dim ChildForm As Object
        ' If another frmTeachJS child already shows tNO, that window is brought forward and this
        ' one closes, so no two windows show the same teacher; members are reached late bound
        ' through Object, which Option Strict Off permits.
        For Each ChildForm In mdi2010.MdiChildren
            If ("frmTeachJS" = ChildForm.Name) AndAlso ChildForm IsNot Me Then
                If Val(ChildForm.LblTeach.Text) = tNO Then
                    ChildForm.Show()
                    ChildForm.WindowState = 0
                    ChildForm.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        ' Otherwise this window switches teachers; the label is set first because frmTeachJS_Paint
        ' takes tNO from it.
        Me.lblTeach.Text = Str(tNO)
        Call frmTeachJS_Paint(Me)
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        tNO = tNO - 1
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        ' Steps back, wrapping from 1 to gintTeach.
        If tNO <= 0 Then tNO = gintTeach
        On Error Resume Next
        Dim ChildForm As Object
        For Each ChildForm In mdi2010.MdiChildren
            If ("frmTeachJS" = ChildForm.Name) AndAlso ChildForm IsNot Me Then
                If Val(ChildForm.LblTeach.Text) = tNO Then
                    ChildForm.Show()
                    ChildForm.WindowState = 0
                    ChildForm.BringToFront()
                    Me.Close()
                    ' Exit For lets the label update and repaint below run on this form too after
                    ' Close has been called.
                    Exit For
                End If
            End If
        Next
        Me.lblTeach.Text = Str(tNO)
        Call frmTeachJS_Paint(Me)
    End Sub
    Public Sub frmTeachJS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        ' Rereads tNO from the label and closes the window when it is 0 or beyond gintTeach.
        tNO = Val(lblTeach.Text)

        If tNO = 0 Or tNO > gintTeach Then
            Me.Close()
        End If

    End Sub


    Private Sub frmTeachJS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        gintUpdateFlg = 1

        RCHGFlg0 = -1
        LCHGFlg0 = -1
        CCHGFlg0 = -1

        ' The teacher to show comes from gintTNO and is written to lblTeach, where later repaints
        ' read it.
        tNO = gintTNO
        Me.lblTeach.Text = Str(tNO)

        optGflg = 0


        Me.Width = CInt(443 / GSngSysFntHRatio)
        Me.Height = CInt(352 / GSngSysFntHRatio)

        Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"

        SJyugyo = subTeaJyuPRN(tNO)

        ' The grid stays disabled while its columns, header row and ComboN are built, and is
        ' enabled again at the end.
        grdJyu.Enabled = False

        ' Nine columns: 0 to 5 show data, 6 and 7 carry source indexes, 8 is hidden here; row 0
        ' serves as the header.
        grdJyu.ColumnCount = 9
        grdJyu.RowCount = 1 + SJyugyo
        DGVHead(grdJyu)
        DGVRowH(grdJyu, 16)

        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(0, 0).Value = "授業ID"
        grdJyu(1, 0).Value = "選択授業"
        grdJyu.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(2, 0).Value = "科目"
        grdJyu.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(3, 0).Value = "クラス"
        grdJyu.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(4, 0).Value = "教室"
        grdJyu.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu(5, 0).Value = "単位数"
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdJyu(6, 0).Value = "JJ"
        grdJyu(7, 0).Value = "SS"
        grdJyu(8, 0).Value = ""
        grdJyu.Columns(8).Visible = False

        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        ' Inserts 1 to 32 after 未設定, so each item index equals the number shown; Str gives each a
        ' leading space.
        For i = 7 To 38
            ComboN.Items.Insert(i - 6, Str(i - 6))
        Next

        ' Stored size and widths are applied before the first paint.
        Call sGetRegT()
        ComboN.Visible = False
        ComboN.Enabled = True
        Call frmTeachJS_Paint(Me)

        If grdJyu.RowCount > 1 Then
        End If

        grdJyu.Enabled = True

    End Sub
    Public Sub frmTeachJS_Paint(ByVal eventSender As System.Object)
        ' Flg is Static, so its value persists between calls on this form.
        Static Flg As Boolean
        Dim RowBak As Integer
        Dim ColBak As Integer

        Dim s As Integer
        Dim gNo As Integer
        Dim TKNO As Integer
        Dim COUNT As Integer
        Dim Jtime As Integer

        ' Blocks reentry: setting CheckSS.CheckState below can raise CheckStateChanged, which
        ' calls this method again and returns at once while Flg is True.
        If Flg = True Then Exit Sub
        Flg = True

        ' The selected cell is noted and checked against the new grid size after the fill; an
        ' out-of-range position falls back to row 0, column 1.
        If grdJyu.SelectedCells.Count > 0 Then
            ColBak = grdJyu.SelectedCells(0).ColumnIndex
            RowBak = grdJyu.SelectedCells(0).RowIndex
        End If

        '
        '先生名表示
        '
        tNO = Val(lblTeach.Text)
        ' An invalid teacher index closes the form without filling the grid.
        If tNO = 0 Or tNO > gintTeach Then
            Me.Close()
        Else
            Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & ")"
            CheckSS.Enabled = False
            ' Option Strict Off lets the integer SViewFLG be assigned to CheckState; 0 is
            ' Unchecked and 1 is Checked.
            CheckSS.CheckState = SViewFLG
            CheckSS.Enabled = True

            '
            '教師時間数表示
            '
            s = fTJcheck(tNO, gNo, TKNO, Jtime)
            ' A positive result from fTJcheck switches Label1 to a different fore color; the label
            ' shows whatever Jtime holds after the call as the total hours.
            If s > 0 Then
                Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Else
                Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            Label1.Text = "合計 " & Str(Jtime) & " 時間"

            Call prnTeaJYUGYO()

            If RowBak >= grdJyu.RowCount Or ColBak >= grdJyu.ColumnCount Then
                RowBak = 0
                ColBak = 1
            End If


            Flg = False
        End If

    End Sub

    Private Sub frmTeachJS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Nothing is resized while minimized. The grid gets the form width less 450/15 = 30 pixels
        ' divided by GSngSysFntHRatio, and the height less 90; with ratio 1 a 443 by 352 form
        ' gives a 413 by 262 grid.
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            If 15 * Me.Width > 500 Then
                grdJyu.Width = 1 / 15 * (15 * Me.Width - 450 / GSngSysFntHRatio)

            End If
            If 15 * Me.Height > 1400 Then
                grdJyu.Height = 1 / 15 * (15 * Me.Height - 1350 / GSngSysFntHRatio)
            End If
        End If
    End Sub

    Private Sub frmTeachJS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing stores size and column widths.
        Call sSaveRegT()
    End Sub


    Private Sub grdJyu_DblClick(ByVal ColBak As Integer, ByVal RowBak As Integer)

        Dim rR As System.Drawing.Rectangle
        Dim wSNo As Integer
        Dim gNo As Integer

        ' Row 0 is the header, and a grid with only that row has no data, so both are ignored.
        If grdJyu.RowCount <= 1 Or RowBak <= 0 Then
            Exit Sub
        End If
        GrdFlg = 0

        ' An empty column 7 marks a JUGYO row; Option Strict Off allows comparing the cell object
        ' with a string, and CShort accepts the leading space Str added.
        If grdJyu(7, RowBak).Value <> "" Then
            wSNo = CShort(grdJyu(7, RowBak).Value)
        Else
            wSNo = 0
        End If
        If grdJyu(6, RowBak).Value <> "" Then
            gNo = CShort(grdJyu(6, RowBak).Value)
        Else
            gNo = 0
        End If
        rR = grdJyu.GetCellDisplayRectangle(ColBak, RowBak, False)
        ' JUGYO row: frmJyugyo is shown, scrolled so row gNo is the first displayed, and cell (1,
        ' JNO) is selected; DoEvents lets it finish showing before its grid is touched.
        If wSNo = 0 Then
            JNO = gNo

            SNo = 0

            If JNO <= gintJyugyo Then

                frmJyugyo.Show()
                frmJyugyo.BringToFront()
                System.Windows.Forms.Application.DoEvents() '2010/12/11
                If gNo <> 0 Then
                    frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = gNo
                End If
                frmJyugyo.Activate()
                frmJyugyo.grdJyu.ClearSelection()
                frmJyugyo.grdJyu(1, JNO).Selected = True
            Else
                JNO = 0
            End If
        Else
            ' Sentaku row: frmSJyugyo is shown and its ComboS set to item SNo, so the combo's item
            ' index must match the Sentaku index.
            SNo = wSNo
            JNO = gNo
            If SNo <= gintSJyugyo Then
                frmSJyugyo.Show()
                frmSJyugyo.BringToFront()
                System.Windows.Forms.Application.DoEvents() '2010/12/11
                frmSJyugyo.ComboS.SelectedIndex = SNo
            Else
                SNo = 0
                JNO = 0
            End If
        End If
        ' This window is raised again over the form just opened.
        Me.BringToFront()
    End Sub

    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub grdJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp
        Dim RowAfter As Integer
        Dim ColAfter As Integer
        '
        If grdJyu.SelectedCells.Count = 1 Then
            RowAfter = grdJyu.SelectedCells(0).RowIndex
            ColAfter = grdJyu.SelectedCells(0).ColumnIndex
            '
            Select Case e.KeyValue
                Case System.Windows.Forms.Keys.Enter
                    grdJyu_DblClick(ColAfter, RowAfter)
                Case System.Windows.Forms.Keys.Space
                    grdJyu_DblClick(ColAfter, RowAfter)
            End Select
        End If
    End Sub

    Private Sub grdJyu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Leave stores size and widths as well.
        Call sSaveRegT()
    End Sub


    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal E As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim rToY As Single
        Dim rHeight As Single
        Dim Sub_i As Integer

        ' E.Y less the header row height; a click at or above that, or a grid with no data rows,
        ' returns early.
        rToY = E.Y

        rHeight = grdJyu.Rows(0).Height


        rToY = rToY - rHeight

        If rToY <= 0 Or grdJyu.RowCount <= 1 Then
            Exit Sub
        End If

        Sub_i = grdJyu.FirstDisplayedScrollingRowIndex '2010/12/11

        ' rNO keeps the first displayed scrolling row; the loop then steps Sub_i by the height of
        ' the clicked row until rToY is used up or the rows run out.
        rNO = Sub_i
        Do While rToY > 0 And Sub_i < grdJyu.RowCount
            rToY = rToY - grdJyu.Rows(E.RowIndex).Height
            Sub_i = Sub_i + 1
            If Sub_i < grdJyu.RowCount Then
            End If
        Loop

        Sub_i = Sub_i - 1
        If Sub_i > gintJyugyo + 1 Then
            Exit Sub
        End If


    End Sub

    Private Sub grdJyu_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Hides the floating combo and text controls so none stays at a stale position after
        ' scrolling.
        Static bGrdJyu_Scroll As Boolean
        bGrdJyu_Scroll = True
        If comboC.Visible = True Then comboC.Visible = False
        If comboR.Visible = True Then comboR.Visible = False
        If comboL.Visible = True Then comboL.Visible = False
        If ComboN.Visible = True Then ComboN.Visible = False
        If TextName.Visible = True Then TextName.Visible = False
        bGrdJyu_Scroll = False
    End Sub


    Private Sub sSaveRegT()
        '
        ' Windowｻｲｽﾞ記憶処理
        '

        ' 更新処理
        SaveSetting(gconstRegName, "TSIZE", "MeW", 15 * Me.Width)
        ' Values are stored multiplied by 15, and sGetRegT divides by 15; only columns 0 to 5 are
        ' kept.
        SaveSetting(gconstRegName, "TSIZE", "MeH", 15 * Me.Height)
        SaveSetting(gconstRegName, "TSIZE", "COLW00", 15 * grdJyu.Columns(0).Width)
        SaveSetting(gconstRegName, "TSIZE", "COLW01", 15 * grdJyu.Columns(1).Width)
        SaveSetting(gconstRegName, "TSIZE", "COLW02", 15 * grdJyu.Columns(2).Width)
        SaveSetting(gconstRegName, "TSIZE", "COLW03", 15 * grdJyu.Columns(3).Width)
        SaveSetting(gconstRegName, "TSIZE", "COLW04", 15 * grdJyu.Columns(4).Width)
        SaveSetting(gconstRegName, "TSIZE", "COLW05", 15 * grdJyu.Columns(5).Width)

    End Sub
    Private Sub sGetRegT()
        ' The default 5860 gives 390.67, assigned as 391 pixels; a stored width below
        ' 5860/GSngSysFntHRatio falls back to 443/GSngSysFntHRatio.
        Me.Width = 1 / 15 * CSng(GetSetting(gconstRegName, "TSIZE", "MeW", CStr(5860)))
        If 15 * Me.Width < 5860 / GSngSysFntHRatio Then
            Me.Width = CInt(443 / GSngSysFntHRatio)
        End If

        ' With no stored height the current height is the default, so it round-trips; anything
        ' below 4000/GSngSysFntHRatio (266.7 at ratio 1) becomes 352/GSngSysFntHRatio.
        Me.Height = 1 / 15 * CSng(GetSetting(gconstRegName, "TSIZE", "MeH", CStr(15 * Me.Height)))
        If 15 * Me.Height < 4000 / GSngSysFntHRatio Then
            Me.Height = CInt(352 / GSngSysFntHRatio)
        End If

        ' A missing column width defaults to 900, which is 60 pixels, matching Command12_Click.
        Dim w0 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW00", CStr(900)))
        Dim w1 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW01", CStr(900)))
        Dim w2 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW02", CStr(900)))
        Dim w3 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW03", CStr(900)))
        Dim w4 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW04", CStr(900)))
        Dim w5 As Integer = CInt(GetSetting(gconstRegName, "TSIZE", "COLW05", CStr(900)))
        ' Each width change raises ColumnWidthChanged, which saves all six widths at once; columns
        ' not yet set are saved with their previous widths and saved again as each is assigned.
        grdJyu.Columns(0).Width = 1 / 15 * w0
        grdJyu.Columns(1).Width = 1 / 15 * w1
        grdJyu.Columns(2).Width = 1 / 15 * w2
        grdJyu.Columns(3).Width = 1 / 15 * w3
        grdJyu.Columns(4).Width = 1 / 15 * w4
        grdJyu.Columns(5).Width = 1 / 15 * w5

        ' Columns 6 and 7 hold source indexes for grdJyu_DblClick and are kept hidden.
        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
    End Sub


    Private Sub grdJyu_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        ' A mouse double click opens the entry of the clicked cell, as Enter and Space do.
        grdJyu_DblClick(e.ColumnIndex, e.RowIndex)

    End Sub


    Private Sub grdJyu_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdJyu.ColumnWidthChanged
        ' Every column resize is saved at once, not only when the form closes.
        sSaveRegT()
    End Sub

End Class
