''' <summary>
''' Subject check view, twin of frmTeachJS: every lesson and every selective-lesson entry of the
''' subject, with the hour total. The subject number lives in lblLesson; a double-click opens the lesson in
''' frmJyugyo or frmSJyugyo.
''' </summary>
Friend Class frmLessonJS
    Inherits System.Windows.Forms.Form
    Private lNO As Integer
    Dim sFin As Boolean = False

    ''' <summary>
    ''' Column 6 holds the JUGYO or CRLT index and column 7 the Sentaku index, empty for a plain
    ''' lesson; grdJyu_DblClick reads them back.
    ''' </summary>
    Public Sub prnLsnJYUGYO()
        On Error Resume Next
        Dim j, i, y, k, gRow As Integer
        grdJyu.RowCount = 1 + subLsnJyuPRN(lNO)
        For j = 1 To gintSJyugyo
            For i = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(i).intL = lNO Then
                    ' With SViewFLG set, every entry of the group is listed once.
                    If SViewFLG = 0 Then
                        gRow = gRow + 1
                        sSentakuRow(gRow, j, i)
                    Else
                        For y = 1 To Sentaku(j).intCRLTMAX
                            gRow = gRow + 1
                            sSentakuRow(gRow, j, y)
                        Next
                        Exit For
                    End If
                End If
            Next
        Next
        For k = 1 To gintJyugyo
            If JUGYO(k).CRLT.intL = lNO Then
                gRow = gRow + 1
                If grdJyu.RowCount <= gRow Then grdJyu.RowCount = gRow + 1
                grdJyu.Item(0, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF0F0F0)
                grdJyu.Item(0, gRow).Value = Trim(JUGYO(k).strName)
                grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                grdJyu.Item(1, gRow).Value = ""
                sNameCell(2, gRow, JUGYO(k).CRLT.intC, gintClass, Class_Renamed)
                sNameCell(3, gRow, JUGYO(k).CRLT.intR, gintRoom, Room)
                sNameCell(4, gRow, JUGYO(k).CRLT.intT, gintTeach, Teach)
                grdJyu.Item(5, gRow).Value = Str(JUGYO(k).JYU.numMAX)
                grdJyu.Item(6, gRow).Value = Str(k)
                grdJyu.Item(7, gRow).Value = ""
            End If
        Next
        grdJyu.RowCount = gRow + 1
    End Sub

    Private Sub sSentakuRow(ByVal gRow As Integer, ByVal j As Integer, ByVal i As Integer)
        Dim x, dCnt As Integer
        If grdJyu.RowCount <= gRow Then grdJyu.RowCount = gRow + 1
        grdJyu.Item(0, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        grdJyu.Item(0, gRow).Value = Trim(Sentaku(j).JName(i))
        grdJyu.Item(1, gRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        grdJyu.Item(1, gRow).Value = Trim(Sentaku(j).strName)
        sNameCell(2, gRow, Sentaku(j).CRLT(i).intC, gintClass, Class_Renamed)
        sNameCell(3, gRow, Sentaku(j).CRLT(i).intR, gintRoom, Room)
        sNameCell(4, gRow, Sentaku(j).CRLT(i).intT, gintTeach, Teach)
        ' An entry takes part in the periods marked ○ in its jFlg.
        For x = 1 To Sentaku(j).JYU.numMAX
            If Mid(Sentaku(j).CRLT(i).jFlg, x, 1) = "○" Then dCnt = dCnt + 1
        Next
        grdJyu.Item(5, gRow).Value = Str(dCnt)
        grdJyu.Item(6, gRow).Value = Str(i)
        grdJyu.Item(7, gRow).Value = Str(j)
    End Sub

    ''' <summary>
    ''' Writes the name of entry n of a master table, or 未設定 in the warning colour when n is out
    ''' of range.
    ''' </summary>
    Private Sub sNameCell(ByVal col As Integer, ByVal row As Integer, ByVal n As Integer, ByVal nMax As Integer, ByVal tbl As Object)
        If n <= 0 Or n > nMax Then
            grdJyu.Item(col, row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
            grdJyu.Item(col, row).Value = "未設定"
        Else
            grdJyu.Item(col, row).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            grdJyu.Item(col, row).Value = Trim(tbl(n).strName)
        End If
    End Sub

    Private Sub CheckSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSS.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckSS.CheckState = CheckState.Unchecked Then
            SViewFLG = 0
        Else
            SViewFLG = 1
        End If
        SaveSetting("nordaLixT", "OPTION", "SVIEWFLG", CStr(SViewFLG))
        frmLessonJS_Paint(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Next (Command4) and previous (Command5) subject, wrapping; a window already showing that subject
    ''' is brought forward instead and this one closes.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click, Command5.Click
        If eventSender Is Command4 Then
            lNO = lNO + 1
            If lNO > gintLesson Then lNO = 1
        Else
            lNO = lNO - 1
            If lNO <= 0 Then lNO = gintLesson
        End If
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        For Each frmX As Object In mdi2019.MdiChildren
            If "frmLessonJS" = frmX.Name AndAlso frmX IsNot Me Then
                If Val(frmX.lblLesson.Text) = lNO Then
                    frmX.Show()
                    frmX.WindowState = 0
                    frmX.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        lblLesson.Text = Str(lNO)
        frmLessonJS_Paint(Me)
    End Sub

    Private Sub frmLessonJS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The subject comes from gintLNO and is kept in lblLesson, which Paint reads back.
        lNO = gintLNO
        lblLesson.Text = Str(lNO)
        Width = 443 / GSngSysFntHRatio
        Height = 352 / GSngSysFntHRatio
        grdJyu.ColumnCount = 8
        grdJyu.RowCount = 1
        FandS.DGVHead(grdJyu)
        FandS.DGVRowH(grdJyu, 16)
        grdJyu.Item(0, 0).Value = "授業ID"
        grdJyu.Item(1, 0).Value = "選択授業"
        grdJyu.Item(2, 0).Value = "クラス"
        grdJyu.Item(3, 0).Value = "教室"
        grdJyu.Item(4, 0).Value = "先生"
        grdJyu.Item(5, 0).Value = "単位数"
        grdJyu.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grdJyu.Columns(6).Visible = False
        grdJyu.Columns(7).Visible = False
        Call frmLessonJS_Paint(Me)
        If MESfrmLessonJS = 0 Then
            gstrGuideMES(1) = "科目の授業や選択・合同・展開・ＴＴ授業時数の明細を表示します。" _
            + vbCr + vbCr + "明細行をダブルクリックすると授業や選択・合同・展開・ＴＴ授業のウインドウを開いて編集できます"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmLessonJS = 1
        End If
        sFin = True
    End Sub

    Public Sub frmLessonJS_Paint(ByVal eventSender As System.Object)
        Static isRunning As Boolean
        If isRunning Then Exit Sub
        isRunning = True
        lNO = Val(lblLesson.Text)
        ' A subject number out of range, e.g. after subjects were deleted, closes the window.
        If lNO = 0 Or lNO > gintLesson Then
            isRunning = False
            Me.Close()
            Exit Sub
        End If
        Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
        CheckSS.CheckState = SViewFLG
        Dim s, stJJ, stJsin, stJHour, stJDAME As Integer
        ' A positive check result means more hours than the subject can take.
        s = fLJcheck(lNO, stJJ, stJsin, stJHour, stJDAME)
        If s > 0 Then
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        Label1.Text = "合計 " & Str(stJHour) & " 時間"
        Call prnLsnJYUGYO()
        isRunning = False
    End Sub

    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        Call grdJyu_DblClick(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Opens the lesson of row RowBak: a plain lesson in frmJyugyo, a selective one in frmSJyugyo.
    ''' </summary>
    Private Sub grdJyu_DblClick(ByVal RowBak As Integer)
        Dim sIdx, jIdx As Integer
        If grdJyu.RowCount <= 1 OrElse RowBak <= 0 Then Exit Sub
        sIdx = Val(grdJyu.Item(7, RowBak).Value & "")
        jIdx = Val(grdJyu.Item(6, RowBak).Value & "")
        If sIdx = 0 Then
            If jIdx <= 0 Or jIdx > gintJyugyo Then Exit Sub
            frmJyugyo.Show()
            frmJyugyo.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = jIdx
            frmJyugyo.grdJyu.ClearSelection()
            frmJyugyo.grdJyu.Item(1, jIdx).Selected = True
        ElseIf sIdx <= gintSJyugyo Then
            frmSJyugyo.Show()
            frmSJyugyo.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            frmSJyugyo.ComboS.SelectedIndex = sIdx
        End If
    End Sub

    Private Sub grdJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp
        If grdJyu.SelectedCells.Count <> 1 Then Exit Sub
        If e.KeyValue = 13 Or e.KeyValue = 32 Then Call grdJyu_DblClick(grdJyu.SelectedCells(0).RowIndex)
    End Sub

    Private Sub grdJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyDown
        ' Enter keeps the current row selected so that KeyUp acts on it.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
End Class
