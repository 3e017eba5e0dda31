Option Strict Off
Option Explicit On
'クラスの授業実績の集計：選んだクラスの科目・先生ごとの時数（subClsNen）を計算期間で集計する
Friend Class frmJyuDilgClass
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both buttons share this handler and are told apart by Tag: 0 closes the form, 2 opens help,
    ''' and other values do nothing.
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

    Private Sub frmJyuDilgClass_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Only a normal window is moved and sized. Dividing by GSngSysFntHRatio scales the size,
        ' so a ratio of 1.25 gives 640 by 352.
        If Me.WindowState = FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            Me.Width = 800 / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
        End If
        'タイトル
        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        Call subJikanSu()
        Dim intCls As Short
        For intCls = 1 To ClassCountMax
            cmbClass.Items.Add(Trim(strCname(intCls)))
        Next
        ' Setting index 0 raises SelectedIndexChanged, so the first class is summarised during
        ' Load, after subJikanSu has run.
        If ClassCountMax > 0 Then cmbClass.SelectedIndex = 0
    End Sub

    'クラスを選ぶと、その科目名・先生名・授業実績時数・授業時数/35h と合計時間を表示する
    Private Sub cmbClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClass.SelectedIndexChanged
        ' Item k maps to class k+1, since the list was filled from index 1 of strCname.
        Dim intCls As Short = cmbClass.SelectedIndex + 1
        Dim hcc As Short
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call subClsNen(intCls)
        grdJyuCls.ColumnCount = 4
        ' There is a header row, one row per lesson and a total row, so 5 lessons give 7 rows with
        ' the total on row 6.
        grdJyuCls.RowCount = ClassLessonMax + 2
        grdJyuCls.Item(0, 0).Value = "科目名"
        grdJyuCls.Item(1, 0).Value = "先生名"
        grdJyuCls.Item(2, 0).Value = "授業実績時数"
        grdJyuCls.Item(3, 0).Value = "授業時数/35h"
        For hcc = 1 To ClassLessonMax
            grdJyuCls.Item(0, hcc).Value = Trim(New String(ClassLessons(hcc).strLname))
            grdJyuCls.Item(1, hcc).Value = Trim(New String(ClassLessons(hcc).strTname))
            ' intTimes is divided by 10 here and by 350 on the next line, so 700 shows as 70.0 and
            ' 2.0.
            grdJyuCls.Item(2, hcc).Value = Format(ClassLessons(hcc).intTimes / 10, "#,##0.0")
            grdJyuCls.Item(3, hcc).Value = Format(ClassLessons(hcc).intTimes / 350, "#,##0.0")
        Next
        grdJyuCls.Item(0, ClassLessonMax + 1).Value = "合計時間"
        ' The total comes from entry 0, which the loop above skips.
        grdJyuCls.Item(2, ClassLessonMax + 1).Value = Format(ClassLessons(0).intTimes / 10, "#,##0.0")
        grdJyuCls.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

End Class
