Option Strict Off
Option Explicit On
''' <summary>
''' クラスの詳細 (lesson list): every lesson of the class in lblClass, its elective members first,
''' with teacher, subject, room and the periods each takes, and the class's total. A double-click on
''' a row opens the lesson (frmJyugyo) or the elective (frmSJyugyo).
''' </summary>
Friend Class frmClassJS
    Inherits System.Windows.Forms.Form

    Dim cNO As Integer
    Dim sFin As Boolean = False
    ''' <summary>Blocks a second rebuild while CheckSS is set from SViewFLG.</summary>
    Dim paintRunning As Boolean

    ''' <summary>
    ''' Rebuilds the grid for class cNO. Row 0 is the header. Column 5 is the periods of the row: a
    ''' regular lesson's numMAX, or the slots an elective member takes (○ in its jFlg). The hidden
    ''' columns 6 and 7 keep the lesson or member number and the elective number ("" for a lesson).
    ''' </summary>
    Public Sub prnClsJYUGYO()
        Dim ii, j, jj, RNO As Integer

        RNO = 0
        grdJyu.RowCount = subClsJyuPRN(cNO) + 1
        For ii = 1 To gintSJyugyo
            For j = 1 To Sentaku(ii).intCRLTMAX
                If Sentaku(ii).CRLT(j).intC = cNO Then
                    If SViewFLG = 0 Then
                        RNO = RNO + 1
                        sSentakuRow(RNO, ii, j)
                    Else
                        ' The expanded view lists every member of the elective, other classes'
                        ' too, once.
                        For jj = 1 To Sentaku(ii).intCRLTMAX
                            RNO = RNO + 1
                            sSentakuRow(RNO, ii, jj)
                        Next
                        Exit For
                    End If
                End If
            Next
        Next

        For ii = 1 To gintJyugyo
            If JUGYO(ii).CRLT.intC = cNO Then
                RNO = RNO + 1
                If grdJyu.RowCount = RNO Then grdJyu.RowCount = RNO + 1
                grdJyu(0, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF0FFFF)
                grdJyu(0, RNO).Value = Trim(JUGYO(ii).strName)
                grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                grdJyu(1, RNO).Value = ""
                sNameCells(RNO, JUGYO(ii).CRLT.intT, JUGYO(ii).CRLT.intL, JUGYO(ii).CRLT.intR)
                grdJyu(5, RNO).Value = Str(JUGYO(ii).JYU.numMAX)
                grdJyu(6, RNO).Value = Str(ii)
                grdJyu(7, RNO).Value = ""
            End If
        Next
    End Sub

    ''' <summary>One elective member's row; member j of elective ii.</summary>
    Private Sub sSentakuRow(ByVal RNO As Integer, ByVal ii As Integer, ByVal j As Integer)
        Dim x, cnt As Integer

        If grdJyu.RowCount = RNO Then grdJyu.RowCount = RNO + 1
        grdJyu(0, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        grdJyu(0, RNO).Value = Trim(Sentaku(ii).JName(j))
        grdJyu(1, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        grdJyu(1, RNO).Value = Trim(Sentaku(ii).strName)
        sNameCells(RNO, Sentaku(ii).CRLT(j).intT, Sentaku(ii).CRLT(j).intL, Sentaku(ii).CRLT(j).intR)
        cnt = 0
        For x = 1 To Sentaku(ii).JYU.numMAX
            If Mid(Sentaku(ii).CRLT(j).jFlg, x, 1) = "○" Then cnt = cnt + 1
        Next
        grdJyu(5, RNO).Value = Str(cnt)
        grdJyu(6, RNO).Value = Str(j)
        grdJyu(7, RNO).Value = Str(ii)
    End Sub

    ''' <summary>Teacher, subject and room of a row; an index out of range shows 未設定.</summary>
    Private Sub sNameCells(ByVal RNO As Integer, ByVal T As Integer, ByVal L As Integer, ByVal R As Integer)
        Dim n() As String = {"未設定", "未設定", "未設定"}
        If T > 0 And T <= gintTeach Then n(0) = Trim(Teach(T).strName)
        If L > 0 And L <= gintLesson Then n(1) = Trim(Lesson(L).strName)
        If R > 0 And R <= gintRoom Then n(2) = Trim(Room(R).strName)
        For x As Integer = 0 To 2
            If n(x) = "未設定" Then
                grdJyu(2 + x, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            Else
                grdJyu(2 + x, RNO).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            End If
            grdJyu(2 + x, RNO).Value = n(x)
        Next
    End Sub

    ''' <summary>The choice is kept under OPTION\SVIEWFLG and the grid rebuilt in the new view.</summary>
    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged
        If sFin = False Or paintRunning Then Exit Sub
        If CheckSS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SViewFLG = 0
        Else
            SViewFLG = 1
        End If
        SaveSetting(gconstRegName, "OPTION", "SVIEWFLG", SViewFLG)
        Call frmClassJS_Paint(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub frmClassJS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim hd() As String = {"授業ID", "選択授業", "先生", "科目", "教室", "単位数", "JJ", "SS", ""}

        cNO = gintCNO
        lblClass.Text = Str(cNO)
        Me.Width = CInt(443 / GSngSysFntHRatio)
        Me.Height = CInt(352 / GSngSysFntHRatio)

        ' The header texts stand in row 0; columns 6 to 8 are hidden.
        grdJyu.ColumnCount = 9
        grdJyu.RowCount = 1
        For i As Integer = 0 To 8
            grdJyu(i, 0).Value = hd(i)
            grdJyu.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grdJyu.Columns(i).Visible = (i < 6)
        Next
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        sFin = True
        Call frmClassJS_Paint(Me)
    End Sub

    ''' <summary>
    ''' Not a Paint handler: called after Load, on a change of class or view, and by sfrmPaintALL. A
    ''' class number of 0 or above gintClass closes the window.
    ''' </summary>
    Public Sub frmClassJS_Paint(ByVal eventSender As System.Object)
        Dim ret, x, y, i As Short

        If paintRunning = True Then Exit Sub
        cNO = Val(lblClass.Text)
        If cNO = 0 Or cNO > gintClass Then
            Me.Close()
            Exit Sub
        End If
        paintRunning = True
        Me.Text = "クラスの詳細（" & Trim(Class_Renamed(cNO).strName) & ")"
        CheckSS.CheckState = SViewFLG

        ' Red when the class has more lessons than periods open to it, blue when fewer.
        ret = fCJcheck(cNO, x, y, i)
        If ret > 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        ElseIf ret < 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
        Else
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        Label1.Text = "合計 " & Str(i) & " 時間"
        Call prnClsJYUGYO()
        Call DGVHead(grdJyu)
        Call DGVRowH(grdJyu, 16)
        paintRunning = False
    End Sub

    Private Sub frmClassJS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub
        ' As in the teacher's list: the grid fills the window below the header lines.
        If 15 * Me.Width > 500 Then grdJyu.Width = 1 / 15 * (15 * Me.Width - 450 / GSngSysFntHRatio)
        If 15 * Me.Height > 1400 Then grdJyu.Height = 1 / 15 * (15 * Me.Height - 1350 / GSngSysFntHRatio)
    End Sub

    ''' <summary>
    ''' Opens the row's lesson in frmJyugyo, or its elective in frmSJyugyo, and keeps this window in
    ''' front.
    ''' </summary>
    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        Dim SNo, JNO As Integer

        If e.RowIndex <= 0 Or e.RowIndex >= grdJyu.RowCount Then Exit Sub
        JNO = Val(grdJyu(6, e.RowIndex).Value)
        SNo = Val(grdJyu(7, e.RowIndex).Value)
        If SNo = 0 Then
            frmJyugyo.Show()
            frmJyugyo.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = JNO
            frmJyugyo.grdJyu.ClearSelection()
            frmJyugyo.grdJyu(1, JNO).Selected = True
        Else
            frmSJyugyo.Show()
            frmSJyugyo.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            frmSJyugyo.ComboS.SelectedIndex = SNo
        End If
        Me.BringToFront()
    End Sub
End Class
