' Shows, inside the fmdiNenkan window, a grid of lesson hours for each class over the calculation
' period. The grid has one row per class, a total column, then one column per lesson name. Load
' fills the grid from shared arrays: it calls subClsNen for each class to load that class's
' ClassLessons entries, and adds each entry's intTimes, divided by 10, into its lesson column. It
' then shades each lesson column against the average of its positive cells. The Hensa check box
' rebuilds the grid through frmJyuDilgClassA_Paint, which can show each cell as its difference
' from that average.
Option Strict Off
Option Explicit On
Friend Class ClassLessonResultsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True only at the end of Load. Until then Hensa_CheckStateChanged returns at once, so
    ''' a check-state change during setup cannot rebuild a grid that has no rows or columns yet.
    ''' </summary>
    Dim SFin As Boolean = False

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
        '親フォーム設定
        Me.MdiParent = fmdiNenkan
        fmdiNenkan.Show()

    End Sub

    Private Sub comJyu1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButton.Click, HelpButton.Click
        ' The button's Tag picks the action: 0 closes the form and 2 opens the help page. Any
        ' other Tag value does nothing.
        Select Case CShort(eventSender.Tag)
            Case 0
                Me.Close() '終了ボタン
            Case 2 'ヘルプボタン
                Call subHELPOpen(Me, "html/20075k8g.htm")
        End Select
        Exit Sub
    End Sub

    Private Sub frmJyuDilgClassA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call SetMousePtr(gintMOUSE_HOURGLASS)
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then

            Me.Top = 0
            Me.Left = 0
            ' Sizes are base pixel values divided by GSngSysFntHRatio, so a larger ratio gives a
            ' smaller window. At a ratio of 1 the form is 800 by 440.
            Me.Width = CInt(800 / GSngSysFntHRatio)
            Me.Height = CInt(440 / GSngSysFntHRatio)
            ResultsGrid.Width = CInt(780.0 / GSngSysFntHRatio)
            ResultsGrid.Height = CInt(400 / GSngSysFntHRatio)
            ' For short class lists the grid height follows the row count: 240 per row plus 300,
            ' divided by 15. With 10 classes that is 2700/15 = 180 before the ratio. From 24
            ' classes on (24*240+300 = 6060) the fixed 400 stays.
            If ClassCountMax * 240 + 300 < 6000 Then
                ResultsGrid.Height = CInt(1 / 15 * (ClassCountMax * 240 + 300) / GSngSysFntHRatio)
            End If

        End If

        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        Call subJikanSu()
        ResultsGrid.RowTemplate.Height = CInt(15 / GSngSysFntHRatio)
        ' Column 0 holds class names, column 1 the total, and lesson number n sits in column n+1.
        ' Row 0 is the header, so class k is row k.
        ResultsGrid.ColumnCount = LessonNameCount + 2
        ResultsGrid.RowCount = ClassCountMax + 1
        ResultsGrid.Columns(0).Frozen = True
        ResultsGrid.Rows(0).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        ResultsGrid.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        ResultsGrid.Rows(0).Frozen = True
        ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        ' The header row keeps control colours even when selected, so it never looks like a
        ' selected data cell.
        ResultsGrid.Rows(0).DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
        ResultsGrid.Rows(0).DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        'グリッドにデータを設定する
        Dim intRow, intCol As Short
        If ClassCountMax > 0 Then
            ResultsGrid.Columns(0).Width = CInt(53 / GSngSysFntHRatio)
            ResultsGrid.Item(0, 0).Value = "クラス"
            For intRow = 1 To ClassCountMax
                ResultsGrid.Item(0, intRow).Value = strCname(intRow)
            Next
        End If
        If LessonNameCount > 0 Then
            ResultsGrid.Columns(1).Width = CInt(40 / GSngSysFntHRatio)
            ResultsGrid.Item(1, 0).Value = "合計"

            For intCol = 1 To LessonNameCount
                ResultsGrid.Columns(intCol + 1).Width = CInt(45 / GSngSysFntHRatio)
                ResultsGrid.Item(intCol + 1, 0).Value = strLname(intCol)
            Next
        End If
        For intRow = 1 To ClassCountMax
            'クラスの時間数単位と頻度単位の読み込み
            Call subClsNen(intRow)
            If ClassLessonMax > 0 Then 'クラス授業データが存在すれば、
                Dim intColumn As Short


                For intColumn = 1 To ClassLessonMax
                    ' Entries with no time or no lesson number are skipped. Several entries with
                    ' the same intLnum add into one cell.
                    If ClassLessons(intColumn).intTimes > 0 And ClassLessons(intColumn).intLnum > 0 Then
                        ResultsGrid.Columns(1 + ClassLessons(intColumn).intLnum).Width = CInt(45 / GSngSysFntHRatio)
                        ' A cell never written holds Nothing, which compares equal to an empty
                        ' string under late binding, so it is seeded with "0" before the sum.
                        If ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = "" Then ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = "0"
                        ' The stored value is divided by 10, added to the cell's current number,
                        ' formatted with one decimal and right-padded to 7 characters. intTimes 35
                        ' on a fresh cell gives "    3.5"; a second entry of 20 makes it "
                        ' 5.5".
                        ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = Strings.Right("      " & Format(ClassLessons(intColumn).intTimes / 10 + CDbl(ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value), "#,##0.0"), 7)
                    End If

                    If ClassLessons(intColumn).intSnum > 0 Then

                    End If

                Next intColumn
            End If

            ' Column 1 takes the class total from element 0 of ClassLessons rather than summing
            ' the lesson columns.
            ResultsGrid.Item(1, intRow).Value = Strings.Right("      " & Format(ClassLessons(0).intTimes / 10, "#,##0.0"), 7)

        Next
        Dim i As Short, intPTS As Single
        Dim intClsKEP As Short
        ' Each lesson column's average counts only non-empty cells above zero, so classes without
        ' that lesson do not pull the mean down. The shared sum, count and average are reset for
        ' every column.
        For i = 1 To LessonNameCount
            ClassHoursSum = 0 : ClassHoursCount = 0 : ClassHoursAverage = 0
            For intClsKEP = 1 To ClassCountMax
                If ResultsGrid.Item(1 + i, intClsKEP).Value <> "" Then
                    intPTS = CDbl(ResultsGrid.Item(1 + i, intClsKEP).Value)
                    If intPTS > 0 Then ClassHoursSum = ClassHoursSum + intPTS : ClassHoursCount = ClassHoursCount + 1
                End If
            Next
            If ClassHoursCount > 0 Then
                ClassHoursAverage = ClassHoursSum / ClassHoursCount
                For intClsKEP = 1 To ClassCountMax
                    If ResultsGrid.Item(1 + i, intClsKEP).Value <> "" Then
                        intPTS = CDbl(ResultsGrid.Item(1 + i, intClsKEP).Value)
                        ' Cells above the average get one shade and cells below get another. A
                        ' cell exactly at the average keeps whatever colour it has.
                        If intPTS > ClassHoursAverage Then
                            ResultsGrid.Item(1 + i, intClsKEP).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)
                        ElseIf intPTS = ClassHoursAverage Then
                        Else
                            ResultsGrid.Item(1 + i, intClsKEP).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
                        End If
                    End If
                Next
            End If
        Next
        System.Windows.Forms.Application.DoEvents()
        ' OnResize raises the Resize event, so the handler below refits the grid to the form once
        ' it is filled. DoEvents first lets pending window messages run.
        Call OnResize(eventArgs)
        Call SetMousePtr(gintMOUSE_DEFAULT)
        SFin = True
    End Sub
    ''' <summary>
    ''' Called from Hensa_CheckStateChanged. It repeats Load's fill but clears every lesson cell
    ''' first, so each toggle starts again from absolute hours and deviations never pile up across
    ''' toggles.
    ''' </summary>
    Private Sub frmJyuDilgClassA_Paint()

        If Me.Hensa.CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.Text = "クラスの授業実績一覧　" + "（" + "偏差" + "）"
        Else
            Me.Text = "クラスの授業実績一覧"
        End If

        Dim intRow, intCol As Short
        If ClassCountMax > 0 Then
            ResultsGrid.Columns(0).Width = CInt(53 / GSngSysFntHRatio)
            ResultsGrid.Item(0, 0).Value = "クラス"
            For intRow = 1 To ClassCountMax
                ResultsGrid.Item(0, intRow).Value = strCname(intRow)
            Next
        End If
        If LessonNameCount > 0 Then
            ResultsGrid.Columns(1).Width = CInt(40 / GSngSysFntHRatio)
            ResultsGrid.Item(1, 0).Value = "合計"

            For intCol = 1 To LessonNameCount
                ResultsGrid.Columns(intCol + 1).Width = CInt(45 / GSngSysFntHRatio)
                ResultsGrid.Item(intCol + 1, 0).Value = strLname(intCol)
            Next
        End If
        For intRow = 1 To ClassCountMax
            'クラスの時間数単位と頻度単位の読み込み
            Call subClsNen(intRow)
            For intCol = 1 To LessonNameCount
                ' Cleared cells compare equal to "" below, so they are seeded with "0" again
                ' before summing.
                ResultsGrid.Item(intCol + 1, intRow).Value = Nothing
            Next
            If ClassLessonMax > 0 Then 'クラス授業データが存在すれば、
                Dim intColumn As Short


                For intColumn = 1 To ClassLessonMax
                    If ClassLessons(intColumn).intTimes > 0 And ClassLessons(intColumn).intLnum > 0 Then
                        ResultsGrid.Columns(1 + ClassLessons(intColumn).intLnum).Width = CInt(45 / GSngSysFntHRatio)
                        If ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = "" Then ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = "0"
                        ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value = Strings.Right("      " & Format(ClassLessons(intColumn).intTimes / 10 + CDbl(ResultsGrid.Item(1 + ClassLessons(intColumn).intLnum, intRow).Value), "#,##0.0"), 7)
                    End If

                    If ClassLessons(intColumn).intSnum > 0 Then

                    End If

                Next intColumn
            End If

            ResultsGrid.Item(1, intRow).Value = Strings.Right("      " & Format(ClassLessons(0).intTimes / 10, "#,##0.0"), 7)

        Next
        Dim i As Short
        Dim fltClsVAL As Single
        Dim intClsKEP As Short
        For i = 1 To LessonNameCount
            ClassHoursSum = 0 : ClassHoursCount = 0 : ClassHoursAverage = 0
            For intClsKEP = 1 To ClassCountMax
                If ResultsGrid.Item(1 + i, intClsKEP).Value <> "" Then
                    ' The value is read before the cell may be rewritten as a deviation, so the
                    ' colour still compares the absolute hours with the average.
                    fltClsVAL = CDbl(ResultsGrid.Item(1 + i, intClsKEP).Value)
                    If fltClsVAL > 0 Then ClassHoursSum = ClassHoursSum + fltClsVAL : ClassHoursCount = ClassHoursCount + 1
                End If
            Next
            If ClassHoursCount > 0 Then
                ClassHoursAverage = ClassHoursSum / ClassHoursCount
                For intClsKEP = 1 To ClassCountMax
                    If ResultsGrid.Item(1 + i, intClsKEP).Value <> "" Then
                        fltClsVAL = CDbl(ResultsGrid.Item(1 + i, intClsKEP).Value)
                        If Me.Hensa.CheckState = System.Windows.Forms.CheckState.Checked Then
                            ' In deviation mode, with an average of 4.0 a cell of 5.5 becomes "
                            ' 1.5" and 2.5 becomes "   -1.5". The total column stays in absolute
                            ' hours.
                            ResultsGrid.Item(1 + i, intClsKEP).Value = Strings.Right("      " & Format(Val(ResultsGrid.Item(1 + i, intClsKEP).Value) - ClassHoursAverage, "#,##0.0"), 7)
                        End If
                        If fltClsVAL > ClassHoursAverage Then
                            ResultsGrid.Item(1 + i, intClsKEP).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFCCCC)
                        ElseIf fltClsVAL = ClassHoursAverage Then
                            ' Unlike Load, a cell exactly at the average is painted white here, so
                            ' a shade left from an earlier rebuild is removed.
                            ResultsGrid.Item(1 + i, intClsKEP).Style.BackColor = Color.White
                        Else
                            ResultsGrid.Item(1 + i, intClsKEP).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HCCCCFF)
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    Private Sub frmJyuDilgClassA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' The form cannot shrink below 400 by 138 base pixels, scaled by the ratio.
        If Me.Width < (400 / GSngSysFntHRatio) Then Me.Width = CInt(400 / GSngSysFntHRatio)
        ' The grid stays 20 base pixels narrower than the form (300/15) and about 67 shorter
        ' (1000/15), both scaled. An 800-wide form at ratio 1 gives a 780-wide grid, matching
        ' Load.
        ResultsGrid.Width = 1 / 15 * (15 * Me.Width - (300 / GSngSysFntHRatio))
        If Me.Height < 138 / GSngSysFntHRatio Then Me.Height = CInt(138 / GSngSysFntHRatio)
        ResultsGrid.Height = 1 / 15 * (15 * Me.Height - (1000 / GSngSysFntHRatio))

    End Sub


    Private Sub Hensa_CheckedChanged(sender As Object, e As EventArgs) Handles Hensa.CheckedChanged
    End Sub

    Private Sub Hensa_CheckStateChanged(sender As Object, e As EventArgs) Handles Hensa.CheckStateChanged
        ' Ignores changes until Load has filled the grid.
        If Not SFin Then Exit Sub
        Call frmJyuDilgClassA_Paint()
    End Sub
End Class
