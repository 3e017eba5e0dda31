' Shows a grid of lesson counts for the calculation period named in the title, with one row per
' teacher, a total column, and one column per class. On load it sizes the form and grid and calls
' subJikanSu. For each teacher it then calls subTeaNen and adds that teacher's intTimes values
' into each class cell. A second pass averages each teacher's non-zero cells and tints the cells
' above and below that average. The close and help buttons share one click handler keyed on Tag,
' and the Resize handler holds the form to a minimum size.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmJyuDilgTeaA
    Inherits System.Windows.Forms.Form
    Dim TcmbMAX As Short


    ''' <summary>
    ''' Tag 0 closes the form and Tag 2 opens the help page. Any other numeric Tag does nothing, and
    ''' a Tag that cannot convert to Short throws.
    ''' </summary>
    Private Sub comJyu1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comJyu1_2.Click, _comJyu1_0.Click
        Select Case CShort(eventSender.Tag)
            Case Is = 0
                '終了
                Me.Close()
            Case Is = 2
                'ヘルプ
                subHELPOpen(Me, "html/20075k8g.htm")

        End Select
    End Sub

    '
    Private Sub frmJyuDilgTeaA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended for the whole fill and resumed at the end. The Stopwatch only times
        ' the fill and writes the elapsed time to the console.
        grdJyuTea1.SuspendLayout()
        Dim loadTimer As New Stopwatch
        loadTimer.Start()

        'フォームのサイズを800*440にする
        If Me.WindowState = FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            Me.Width = 800 / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
            ' For a positive GSngSysFntHRatio the division cancels on both sides, so the test is
            ' ClassCountMax * 240 + 300 < 6000, true for up to 23 classes. The grid is then set to
            ' TeacherCount * 16 + 20 before scaling; for example, 10 teachers give 180.
            If ClassCountMax * 240 / GSngSysFntHRatio + (100 * 3) / GSngSysFntHRatio < (100 * 60) / GSngSysFntHRatio Then
                grdJyuTea1.Height = (TeacherCount * 16) / GSngSysFntHRatio + 20 / GSngSysFntHRatio
            End If
        End If
        'タイトル
        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        'リアルタイム：授業回数集計②授業回数＝登録回数＋追加回数－取消回数
        Call subJikanSu()

        Dim JyugyoCNUM As Short
        Dim JyugyoTNUM As Short
        Dim intHDkjyugyo As Single
        grdJyuTea1.RowTemplate.Height = 15 / GSngSysFntHRatio

        ' Column 0 holds teacher names, column 1 the totals, and class n goes to column n + 1. Row
        ' 0 is the header, so teacher t is row t.
        grdJyuTea1.ColumnCount = ClassCountMax + 2
        grdJyuTea1.RowCount = TeacherCount + 1
        '
        If gintTMAX > 0 Then
            grdJyuTea1.Columns(0).Width = ((50 + 3) / GSngSysFntHRatio)
            grdJyuTea1.Item(0, 0).Value = "先生"
            For JyugyoTNUM = 1 To TeacherCount
                grdJyuTea1.Item(0, JyugyoTNUM).Value = strTname(JyugyoTNUM)
            Next
        End If
        If ClassCountMax > 0 Then
            grdJyuTea1.Columns(1).Width = ((37 + 3) / GSngSysFntHRatio)
            grdJyuTea1.Item(1, 0).Value = "合計"
            For JyugyoCNUM = 1 To ClassCountMax
                grdJyuTea1.Columns(JyugyoCNUM + 1).Width = ((50 + 3) / GSngSysFntHRatio)
                grdJyuTea1.Item(JyugyoCNUM + 1, 0).Value = strCname(JyugyoCNUM)
            Next
        End If

        For JyugyoTNUM = 1 To TeacherCount
            ' gintTeajyuKMAX and TeacherLessonRecords are read right after this call for the
            ' current teacher. Element 0's intTimes fills the total in column 1.
            Call subTeaNen(JyugyoTNUM)

            If gintTeajyuKMAX > 0 Then
                For JyugyoCNUM = 1 To gintTeajyuKMAX
                    If TeacherLessonRecords(JyugyoCNUM).intTimes > 0 And TeacherLessonRecords(JyugyoCNUM).intCnum > 0 Then
                        grdJyuTea1.Columns(1 + TeacherLessonRecords(JyugyoCNUM).intCnum).Width = (37 + 3) / GSngSysFntHRatio
                        ' An unset cell compares equal to an empty string, so it is seeded with
                        ' "0" and the next line can add to it.
                        If grdJyuTea1.Item(1 + TeacherLessonRecords(JyugyoCNUM).intCnum, JyugyoTNUM).Value = "" Then
                            grdJyuTea1.Item(1 + TeacherLessonRecords(JyugyoCNUM).intCnum, JyugyoTNUM).Value = "0"
                        End If
                        ' With Option Strict Off, a number plus the cell text adds numerically, so
                        ' several entries with the same class number accumulate in one cell. For
                        ' example, intTimes 20 plus a cell of "1.5" gives 3.5, shown as "3.5".
                        ' Right keeps at most the last 7 characters.
                        grdJyuTea1.Item(1 + TeacherLessonRecords(JyugyoCNUM).intCnum, JyugyoTNUM).Value = VB.Right(VB.Format(TeacherLessonRecords(JyugyoCNUM).intTimes / 10 + VB.Trim(grdJyuTea1.Item(1 + TeacherLessonRecords(JyugyoCNUM).intCnum, JyugyoTNUM).Value), "#,##0.0"), 7)

                    End If
                Next
            End If
            grdJyuTea1.Item(1, JyugyoTNUM).Value = VB.Right(VB.Format(TeacherLessonRecords(0).intTimes / 10, "#,##0.0"), 7)
        Next
        '回数を判断しセット
        For JyugyoCNUM = 1 To TeacherCount
            TeaJyuSUM = 0
            TeaJyuNUM = 0
            TeaJyuPER = 0
            For JyugyoTNUM = 1 To ClassCountMax
                If grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Value <> "" Then
                    intHDkjyugyo = grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Value
                    ' Cells of 0 are left out of the sum and the count.
                    If intHDkjyugyo > 0 Then
                        TeaJyuSUM = TeaJyuSUM + intHDkjyugyo
                        TeaJyuNUM = TeaJyuNUM + 1
                    End If
                End If
            Next
            If TeaJyuNUM > 0 Then
                ' TeaJyuNUM > 0 guards the division. Cells of 3.5, 2.0 and 3.0 give an average of about 2.83.
                TeaJyuPER = TeaJyuSUM / TeaJyuNUM
                For JyugyoTNUM = 1 To ClassCountMax
                    If grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Value <> "" Then
                        intHDkjyugyo = grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Value
                        ' FromOle reads the value as BGR, so &HFFCCCC is light blue for cells
                        ' above the average, and cells equal to the average keep their colour.
                        If intHDkjyugyo > TeaJyuPER Then
                            grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)

                        ElseIf intHDkjyugyo = TeaJyuPER Then
                        Else
                            ' &HCCCCFF is light red.
                            grdJyuTea1.Item(1 + JyugyoTNUM, JyugyoCNUM).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)

                        End If
                    End If
                Next
            End If
        Next
        Call SetMousePtr(gintMOUSE_DEFAULT)

        '固定化（ヘッダー）
        grdJyuTea1.Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdJyuTea1.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        grdJyuTea1.Rows(0).Frozen = True
        grdJyuTea1.Columns(0).Frozen = True
        '行選択無
        grdJyuTea1.SelectionMode = DataGridViewSelectionMode.CellSelect
        grdJyuTea1.Rows(0).DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
        grdJyuTea1.Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black

        ' OnResize raises Resize, so the minimum-size check below also runs once after loading.
        Call Me.OnResize(eventArgs)
        loadTimer.Stop()
        Console.Write("grd:")
        Console.Write(loadTimer.Elapsed)
        grdJyuTea1.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Both limits are scaled by GSngSysFntHRatio like the load sizes. A smaller width or height is
    ''' pushed back up to 400 or 138 before scaling.
    ''' </summary>
    Private Sub frmJyuDilgTeaA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        '最小サイズ
        If Me.Width < 400 / GSngSysFntHRatio Then Me.Width = 400 / GSngSysFntHRatio
        If Me.Height < 138 / GSngSysFntHRatio Then Me.Height = 138 / GSngSysFntHRatio

    End Sub


End Class
