Imports zenriria

''' <summary>実績集計メニュー: 計算期間・クラス/先生の集計と一覧・授業可能時数</summary>
Public Class SummaryMenuTests
    Public Sub New()
        StartApp()
    End Sub

    Private Shared Function Cell(g As DataGridView, col As Integer, row As Integer) As String
        Return Trim(CStr(g.Item(col, row).Value))
    End Function

    ''' <summary>計算期間の指定: frmKikan で選んだ期間が PeriodStart/End になる</summary>
    <Fact>
    Public Sub SetPeriod()
        OpenYear()
        Assert.Equal("計算期間の設定内容を変更しますか？", RunRangeDialog("ToolStripMenuItem20", "frmKikan", 0, 1, 0, 5))
        Ui(Sub()
               Assert.Equal("2024/4", PeriodStart)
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
               Assert.Equal(2, f.cmbClass.Items.Count)
               f.cmbClass.SelectedIndex = 1
               '1年2組 (4/1-4/5): 数学(佐藤) 2 回、国語(山田) 1 回、1 回 1.0 時間 (ntype 0 は 10)
               Assert.Equal("国語", Cell(f.grdJyuCls, 0, 1))
               Assert.Equal("山田", Cell(f.grdJyuCls, 1, 1))
               Assert.Equal("1.0", Cell(f.grdJyuCls, 2, 1))
               Assert.Equal("数学", Cell(f.grdJyuCls, 0, 2))
               Assert.Equal("2.0", Cell(f.grdJyuCls, 2, 2))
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
               f.cmbTea.SelectedIndex = 1
               '佐藤: 数学 1年1組 1 回、1年2組 2 回
               Assert.Equal("数学", Cell(f.grdJyuTea, 0, 1))
               Assert.Equal("1年1組", Cell(f.grdJyuTea, 1, 1))
               Assert.Equal("1.0", Cell(f.grdJyuTea, 2, 1))
               Assert.Equal("1年2組", Cell(f.grdJyuTea, 1, 2))
               Assert.Equal("2.0", Cell(f.grdJyuTea, 2, 2))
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
        RunRangeDialog("ToolStripMenuItem20", "frmKikan", 0, 1, 0, 30)
        ClickMenu("ToolStripMenuItem25").Finish()
        WaitForm("frmJisuSum")
        Ui(Sub()
               Dim counts = CType(GetType(zenriria.frmJisuSum).GetField("DDHHJCount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm.frmJisuSum), Short(,))
               Assert.Equal(40, counts(1, 1))
               Assert.Equal(0, counts(6, 1))
           End Sub)
    End Sub
End Class
