Imports zenriria

''' <summary>印刷設定と印刷＆ファイル出力 (PrintTargetSelectForm → CDLinsatuN)。印刷はこの機械のプリンタ (CUPS-PDF) へ出す</summary>
Public Class PrintTests
    Public Sub New()
        StartApp()
    End Sub

    ''' <summary>
    ''' Page count shared by PrintAll, which resets it, and CountPage, which adds one for each
    ''' PrintPage event.
    ''' </summary>
    Private pages As Integer

    ''' <summary>印刷＆ファイル出力を開き、対象ボタンを押して選択画面を返す</summary>
    Private Function OpenTarget(button As String, form As String) As Form
        OpenYear()
        ClickMenu("ToolStripMenuItem7").Finish()
        'カレンダ印刷は、用紙に対して文字が大きいと警告を出す (Mono の用紙幅は余白を除いた幅)
        FinishAnswering(Click(WaitForm("PrintTargetSelectForm"), button))
        ' The target button opens the named selection form, which callers then drive with that
        ' form's own button names.
        Return WaitForm(form)
    End Function

    ''' <summary>選択画面で全選択して印刷を押し、印刷ダイアログを OK して印刷されたページ数を返す</summary>
    Private Function PrintAll(f As Form, selectAll As String, print As String) As Integer
        pages = 0
        ' Counting hooks PrintDocument1 of the main form, so only pages printed through that
        ' document are counted.
        Ui(Sub() AddHandler Frm.fmdiNenkan.PrintDocument1.PrintPage, AddressOf CountPage)
        Try
            ' Selecting everything first makes sure at least one entry is printed.
            Click(f, selectAll).Finish()
            ' Not finished here: the print button opens a modal print dialog, which must be
            ' accepted while the click is still running.
            Dim p = Click(f, print)
            AcceptDialog()
            FinishAnswering(p)
            ' The selection form is awaited so the count is read only after control has come back
            ' from the print run.
            WaitForm("PrintTargetSelectForm")
        Finally
            ' Removed in Finally so a failed wait does not leave CountPage attached to the shared
            ' document for the next print.
            Ui(Sub() RemoveHandler Frm.fmdiNenkan.PrintDocument1.PrintPage, AddressOf CountPage)
        End Try
        Return pages
    End Function

    Private Sub CountPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
        pages += 1
    End Sub

    ''' <summary>選択画面で全選択して出力を押し、保存先を指定して終了の知らせを閉じ、書かれた行を返す</summary>
    Private Function WriteAll(f As Form, selectAll As String, print As String, name As String) As String
        Dim target = Work(name)
        ' Deleting first means the read below can only see what this run wrote.
        File.Delete(target)
        Click(f, selectAll).Finish()
        Dim p = Click(f, print)
        ' The click opens a save dialog, answered with the target path before the click is
        ' finished.
        PickFile(target)
        FinishAnswering(p)
        ' Decoded with the platform default encoding, so the Japanese text in the assertions is
        ' compared after that decoding.
        Return File.ReadAllText(target, Text.Encoding.Default)
    End Function

    ''' <summary>印刷設定: 文字位置の補正を変えて OK すると、レジストリに保存される</summary>
    <Fact>
    Public Sub PrintSettingsSaved()
        OpenYear()
        ClickMenu("ToolStripMenuItem6").Finish()
        Dim f = WaitForm("fmdcPrnSettei")
        ' The value is a string item of the combo and is set on the form instance directly.
        Ui(Sub() Frm.fmdcPrnSettei.cmbPrnSet1.SelectedItem = "12")
        Click(f, "_comPrnSetOK_0").Finish()
        WaitGone("fmdcPrnSettei")
        ' GetSetting returns the default "" when the key is missing, so an unsaved value fails the
        ' compare instead of throwing.
        Ui(Sub() Assert.Equal("12", GetSetting("cyvibex", "Print", "YOffset", "")))
    End Sub

    ''' <summary>カレンダ印刷: 選んだ月を印刷する</summary>
    <Fact>
    Public Sub CalendarPrint()
        Dim f = OpenTarget("_comSenakuPrn1_0", "MonthPrintForm")
        ' Only requires at least one page, not an exact count.
        Assert.True(PrintAll(f, "SelectAllButton", "PrintButton") >= 1)
    End Sub

    ''' <summary>クラスの授業実績の印刷</summary>
    <Fact>
    Public Sub ClassResultsPrint()
        Dim f = OpenTarget("_comSenakuPrn1_1", "fmdcPrnFrm2")
        Assert.True(PrintAll(f, "_comSen_2", "_comSen_0") >= 1)
    End Sub

    ''' <summary>クラスの授業実績のファイル出力 (CSV テキスト)</summary>
    <Fact>
    Public Sub ClassResultsFile()
        Dim f = OpenTarget("_comSenakuPrn1_2", "fmdcPrnFrm2")
        Dim text = WriteAll(f, "_comSen_2", "_comSen_0", "cls.txt")
        ' Doubled quotes in a VB literal stand for one quote, so each field is expected quoted and
        ' comma-separated, as in "クラス名","1年2組".
        Assert.Contains("""クラス名"",""1年2組""", text)
        Assert.Contains("""数学"",""佐藤"",""2.0""", text)
    End Sub

    ''' <summary>実績集計一覧表の印刷: クラスを選び、科目を選んで印刷</summary>
    <Fact>
    Public Sub SummaryTablePrint()
        Dim f = OpenTarget("_comSenakuPrn1_6", "fmdcPrnFrm2")
        ' _comSen_2 selects all classes, then _comSen_0 moves on to SubjectSelectionForm.
        Click(f, "_comSen_2").Finish()
        Click(f, "_comSen_0").Finish()
        ' On the subject form SettingsButton starts printing; PrintAll still waits for
        ' PrintTargetSelectForm to come back.
        Assert.True(PrintAll(WaitForm("SubjectSelectionForm"), "SelectAllButton", "SettingsButton") >= 1)
    End Sub

    ''' <summary>実績集計一覧表のファイル出力</summary>
    <Fact>
    Public Sub SummaryTableFile()
        Dim f = OpenTarget("_comSenakuPrn1_7", "fmdcPrnFrm2")
        Click(f, "_comSen_2").Finish()
        Click(f, "_comSen_0").Finish()
        ' Same flow as the summary print, but the output goes through the save dialog into
        ' sum.txt.
        Dim text = WriteAll(WaitForm("SubjectSelectionForm"), "SelectAllButton", "SettingsButton", "sum.txt")
        Assert.Contains("＜年間授業実績一覧表＞", text)
        Assert.Contains("1年2組", text)
    End Sub

    ''' <summary>実績差分一覧表の印刷</summary>
    <Fact>
    Public Sub DeviationTablePrint()
        Dim f = OpenTarget("_comSenakuPrn1_16", "fmdcPrnFrm2")
        Click(f, "_comSen_2").Finish()
        Click(f, "_comSen_0").Finish()
        Assert.True(PrintAll(WaitForm("SubjectSelectionForm"), "SelectAllButton", "SettingsButton") >= 1)
    End Sub

    ''' <summary>実績差分一覧表のファイル出力</summary>
    <Fact>
    Public Sub DeviationTableFile()
        Dim f = OpenTarget("_comSenakuPrn1_17", "fmdcPrnFrm2")
        Click(f, "_comSen_2").Finish()
        Click(f, "_comSen_0").Finish()
        Dim text = WriteAll(WaitForm("SubjectSelectionForm"), "SelectAllButton", "SettingsButton", "dev.txt")
        Assert.Contains("＜年間授業実績一覧表(偏差)＞", text)
    End Sub

    ''' <summary>先生の授業実績の印刷</summary>
    <Fact>
    Public Sub TeacherResultsPrint()
        Dim f = OpenTarget("_comSenakuPrn1_4", "fmdcPrnFrm3")
        Assert.True(PrintAll(f, "_comSen_2", "_comSen_0") >= 1)
    End Sub

    ''' <summary>先生の授業実績のファイル出力</summary>
    <Fact>
    Public Sub TeacherResultsFile()
        Dim f = OpenTarget("_comSenakuPrn1_5", "fmdcPrnFrm3")
        Dim text = WriteAll(f, "_comSen_2", "_comSen_0", "tea.txt")
        ' One quoted line per subject and class, with the teacher's hours as 2.0.
        Assert.Contains("""数学"",""1年2組"",""2.0""", text)
    End Sub
End Class
