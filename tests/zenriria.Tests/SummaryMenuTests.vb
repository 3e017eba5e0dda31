Imports zenriria

''' <summary>実績集計メニュー: 計算期間・クラス/先生の集計と一覧・授業可能時数</summary>
Public Class SummaryMenuTests
    Public Sub New()
        StartApp()
    End Sub

    ''' <summary>
    ''' DataGridView.Item takes the column first, then the row; Trim makes padded cells compare as
    ''' plain text and an empty cell as "".
    ''' </summary>
    Private Shared Function Cell(g As DataGridView, col As Integer, row As Integer) As String
        Return Trim(CStr(g.Item(col, row).Value))
    End Function

    ''' <summary>計算期間の指定: frmKikan で選んだ期間が PeriodStart/End になる</summary>
    <Fact>
    Public Sub SetPeriod()
        OpenYear()
        ' April 1 to April 5 becomes the calculation period.
        Assert.Equal("計算期間の設定内容を変更しますか？", RunRangeDialog("ToolStripMenuItem20", "frmKikan", 0, 1, 0, 5))
        Ui(Sub()
               Assert.Equal("2024/4", PeriodStart)
               ' The end day is kept as two characters with a leading space, so day 5 reads " 5".
               Assert.Equal(" 5", PeriodEndDay)
               Assert.Equal(1, gintKeisan(1))
               Assert.Equal(0, gintKeisan(2))
           End Sub)
    End Sub

    ''' <summary>クラスの授業実績の集計: 選んだクラスの科目・先生ごとの時数</summary>
    <Fact>
    Public Sub ClassSummary()
        OpenYear()
        ClickMenu("ToolStripMenuItem21").Finish()
        WaitForm("frmJyuDilgClass")
        Ui(Sub()
               Dim f = Frm.frmJyuDilgClass
               ' Two classes are listed, and index 1 is the one summed up below.
               Assert.Equal(2, f.cmbClass.Items.Count)
               f.cmbClass.SelectedIndex = 1
               '1年2組 (4/1-4/5): 数学(佐藤) 2 回、国語(山田) 1 回、1 回 1.0 時間 (ntype 0 は 10)
               Assert.Equal("国語", Cell(f.grdJyuCls, 0, 1))
               Assert.Equal("山田", Cell(f.grdJyuCls, 1, 1))
               Assert.Equal("1.0", Cell(f.grdJyuCls, 2, 1))
               Assert.Equal("数学", Cell(f.grdJyuCls, 0, 2))
               Assert.Equal("2.0", Cell(f.grdJyuCls, 2, 2))
               ' The last row totals the hours: 1.0 + 2.0 = 3.0.
               Assert.Equal("合計時間", Cell(f.grdJyuCls, 0, 3))
               Assert.Equal("3.0", Cell(f.grdJyuCls, 2, 3))
           End Sub)
    End Sub

    ''' <summary>クラスの授業実績一覧: クラス×科目の表</summary>
    <Fact>
    Public Sub ClassList()
        OpenYear()
        ClickMenu("ToolStripMenuItem22").Finish()
        WaitForm("ClassLessonResultsForm")
        Ui(Sub()
               Dim g = Frm.ClassLessonResultsForm.ResultsGrid
               ' Cells are read by (column, row), and row 1 starts with the class name.
               Assert.Equal("1年1組", Cell(g, 0, 1))
               Assert.Equal("3.0", Cell(g, 1, 1))
               Assert.Equal("2.0", Cell(g, 2, 1))
               Assert.Equal("2.0", Cell(g, 3, 2))
           End Sub)
    End Sub

    ''' <summary>先生の授業実績の集計: 選んだ先生の科目・クラスごとの時数</summary>
    <Fact>
    Public Sub TeacherSummary()
        OpenYear()
        ClickMenu("ToolStripMenuItem23").Finish()
        WaitForm("frmJyuDilgTea")
        Ui(Sub()
               Dim f = Frm.frmJyuDilgTea
               ' Index 1 selects 佐藤, and the rows then list 数学 per class.
               f.cmbTea.SelectedIndex = 1
               '佐藤: 数学 1年1組 1 回、1年2組 2 回
               Assert.Equal("数学", Cell(f.grdJyuTea, 0, 1))
               Assert.Equal("1年1組", Cell(f.grdJyuTea, 1, 1))
               Assert.Equal("1.0", Cell(f.grdJyuTea, 2, 1))
               Assert.Equal("1年2組", Cell(f.grdJyuTea, 1, 2))
               Assert.Equal("2.0", Cell(f.grdJyuTea, 2, 2))
               ' The total row: 1.0 + 2.0 = 3.0.
               Assert.Equal("3.0", Cell(f.grdJyuTea, 2, 3))
           End Sub)
    End Sub

    ''' <summary>先生の授業実績一覧: 先生×クラスの表</summary>
    <Fact>
    Public Sub TeacherList()
        OpenYear()
        ClickMenu("ToolStripMenuItem24").Finish()
        WaitForm("frmJyuDilgTeaA")
        Ui(Sub()
               Dim g = Frm.frmJyuDilgTeaA.grdJyuTea1
               ' Rows start with the teacher's name; row 1 is 山田.
               Assert.Equal("山田", Cell(g, 0, 1))
               Assert.Equal("3.0", Cell(g, 1, 1))
               Assert.Equal("2.0", Cell(g, 2, 1))
               Assert.Equal("2.0", Cell(g, 3, 2))
           End Sub)
    End Sub

    ''' <summary>期間内の授業可能時数集計: 4月の月曜1時限は授業日 4 日 (29日は祝日)</summary>
    <Fact>
    Public Sub PossibleHours()
        OpenYear()
        ' The period is first set to all of April so the count covers the whole month.
        RunRangeDialog("ToolStripMenuItem20", "frmKikan", 0, 1, 0, 30)
        ClickMenu("ToolStripMenuItem25").Finish()
        WaitForm("frmJisuSum")
        Ui(Sub()
               ' DDHHJCount is a non-public instance field, read by reflection as a
               ' two-dimensional Short array.
               Dim counts = CType(GetType(zenriria.frmJisuSum).GetField("DDHHJCount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm.frmJisuSum), Short(,))
               ' Counts are in tenths of an hour: 4 Monday teaching days × 10 = 40 for index (1,
               ' 1).
               Assert.Equal(40, counts(1, 1))
               Assert.Equal(0, counts(6, 1))
           End Sub)
    End Sub

    ''' <summary>授業可能時数集計の合計: 4月の授業日 21 日 × 3 時限 = 63.0 時間 (升目と同じ 1/10 単位)</summary>
    <Fact>
    Public Sub PossibleHoursTotal()
        OpenYear()
        RunRangeDialog("ToolStripMenuItem20", "frmKikan", 0, 1, 0, 30)
        ClickMenu("ToolStripMenuItem25").Finish()
        WaitForm("frmJisuSum")
        ' The label must match exactly, spacing included: 21 days × 3 periods × 10 tenths = 630,
        ' shown as 63.0.
        Ui(Sub() Assert.Equal("合計時間数     授業可能  63.0時間　　　行事   0.0時間", Frm.frmJisuSum.LGoukei.Text))
    End Sub

    ''' <summary>計算期間の指定: 開始月が終了月より後なら前後を入れ替える (5月31日と4月5日 → 4/5-5/31)</summary>
    <Fact>
    Public Sub SetPeriodReversed()
        OpenYear()
        ' (1,31,0,5) gives start May 31 and end April 5 before the swap.
        RunRangeDialog("ToolStripMenuItem20", "frmKikan", 1, 31, 0, 5)
        Ui(Sub()
               Assert.Equal("2024/4", PeriodStart)
               Assert.Equal(" 5", PeriodStartDay)
               Assert.Equal("2024/5", PeriodEnd)
               Assert.Equal("31", PeriodEndDay)
           End Sub)
    End Sub

    ''' <summary>授業実績一覧の色分けは端数のある時数で比べる: 4月1日を 25 分授業にすると国語は 1年1組 1.5・1年2組 0.5、山田は同じく 1.5・0.5 で、平均 1.0 より多い 1年1組が青</summary>
    <Fact>
    Public Sub ListsTintFractionalHours()
        OpenYear()
        ClickMenu("ToolStripMenuItem15").Finish()
        WaitForm("frmCalSet")
        Dim p = ClickDay(1)
        Dim child = WaitForm("frmCalChilSet2")
        '通常授業 → 45 → 30 → 25 分授業
        For i = 1 To 3
            Click(child, "cmd5").Finish()
        Next
        ' OK is clicked without finishing, because closing the day screen is what lets the posted
        ' calendar click end.
        Click(child, "_ComOkCancel_0")
        p.Finish()
        Click(WaitForm("frmCalSet"), "_ComOkCancel_0").Finish()
        ClickMenu("ToolStripMenuItem22").Finish()
        WaitForm("ClassLessonResultsForm")
        Ui(Sub()
               Dim g = Frm.ClassLessonResultsForm.ResultsGrid
               ' Hours are shown with one decimal, so the halves 1.5 and 0.5 survive into the
               ' grid.
               Assert.Equal("1.5", Cell(g, 2, 1))
               Assert.Equal("0.5", Cell(g, 2, 2))
               ' FromOle builds the colour from an OLE value, and the cell's BackColor must equal
               ' it exactly.
               Assert.Equal(Drawing.ColorTranslator.FromOle(&HFFCCCC), g.Item(2, 1).Style.BackColor)
           End Sub)
        ClickMenu("ToolStripMenuItem24").Finish()
        WaitForm("frmJyuDilgTeaA")
        Ui(Sub()
               Dim g = Frm.frmJyuDilgTeaA.grdJyuTea1
               ' The teacher list is checked the same way, and cell (2, 1) must carry the same
               ' colour.
               Assert.Equal("1.5", Cell(g, 2, 1))
               Assert.Equal("0.5", Cell(g, 3, 1))
               Assert.Equal(Drawing.ColorTranslator.FromOle(&HFFCCCC), g.Item(2, 1).Style.BackColor)
           End Sub)
    End Sub
End Class
