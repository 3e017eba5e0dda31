Option Strict Off
Option Explicit On
'先生の授業実績の集計：選んだ先生の科目・クラスごとの時数（subTeaNen）を計算期間で集計する
Friend Class frmJyuDilgTea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tag selects the action for both buttons: 0 closes this form and 2 opens the same help page
    ''' as the class form.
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

    Private Sub frmJyuDilgTea_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' A maximised or minimised form keeps its placement. A normal one goes to the top left at
        ' 800 by 440, divided by GSngSysFntHRatio.
        If Me.WindowState = FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            Me.Width = 800 / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
        End If
        'タイトル
        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        ' subJikanSu runs before the list is filled, because choosing index 0 below raises
        ' SelectedIndexChanged at once.
        Call subJikanSu()
        Dim intTea As Short
        For intTea = 1 To TeacherCount
            cmbTea.Items.Add(Trim(strTname(intTea)))
        Next
        ' With no teachers nothing is selected, so the grid is not built.
        If TeacherCount > 0 Then cmbTea.SelectedIndex = 0
    End Sub

    '先生を選ぶと、その科目名・クラス名・授業実績時数・授業時数/35h と合計時間を表示する
    Private Sub cmbTea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTea.SelectedIndexChanged
        ' Teachers are numbered from 1 in strTname, so list position 0 is teacher 1.
        Dim intTea As Short = cmbTea.SelectedIndex + 1
        Dim hcc As Short
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call subTeaNen(intTea)
        grdJyuTea.ColumnCount = 4
        ' The rows are the header, gintTeajyuKMAX lesson rows and the total row, so 3 records give
        ' 5 rows.
        grdJyuTea.RowCount = gintTeajyuKMAX + 2
        grdJyuTea.Item(0, 0).Value = "科目名"
        grdJyuTea.Item(1, 0).Value = "クラス名"
        grdJyuTea.Item(2, 0).Value = "授業実績時数"
        grdJyuTea.Item(3, 0).Value = "授業時数/35h"
        For hcc = 1 To gintTeajyuKMAX
            grdJyuTea.Item(0, hcc).Value = Trim(New String(TeacherLessonRecords(hcc).strLname))
            grdJyuTea.Item(1, hcc).Value = Trim(New String(TeacherLessonRecords(hcc).strCname))
            grdJyuTea.Item(2, hcc).Value = Format(TeacherLessonRecords(hcc).intTimes / 10, "#,##0.0")
            ' Dividing by 350 gives units of 35 hours, so 1050 shows as 3.0 here and as 105.0 in
            ' column 2.
            grdJyuTea.Item(3, hcc).Value = Format(TeacherLessonRecords(hcc).intTimes / 350, "#,##0.0")
        Next
        grdJyuTea.Item(0, gintTeajyuKMAX + 1).Value = "合計時間"
        ' Entry 0 of TeacherLessonRecords is shown as the total and is not listed among the rows.
        grdJyuTea.Item(2, gintTeajyuKMAX + 1).Value = Format(TeacherLessonRecords(0).intTimes / 10, "#,##0.0")
        grdJyuTea.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

End Class
