Imports zenriria

''' <summary>表示・ウィンドウ・バージョン</summary>
Public Class OtherMenuTests
    ''' <summary>
    ''' Each test method runs on a new instance, so the program is started anew before every test.
    ''' </summary>
    Public Sub New()
        StartApp()
    End Sub

    ''' <summary>表示→現在の設定状況: 閉じた設定状況の画面を開き直す</summary>
    <Fact>
    Public Sub ShowReport()
        OpenYear()
        ' Opening the year brings up the report, so closing it first means the report found after
        ' the menu click can only come from the menu.
        Click(WaitForm("frmReport"), "Command2").Finish()
        WaitGone("frmReport")
        ClickMenu("ReportStatusItem").Finish()
        Dim r = WaitForm("frmReport")
        ' The report is expected to carry its drawn status as BackgroundImage, so a null image
        ' means nothing was shown.
        Ui(Sub() Assert.NotNull(r.BackgroundImage))
    End Sub

    ''' <summary>ウィンドウ→重ねて表示: 子画面を重ねてずらして並べる</summary>
    <Fact>
    Public Sub CascadeWindows()
        OpenYear()
        ClickMenu("ToolStripMenuItem22").Finish()
        WaitForm("ClassLessonResultsForm")
        ClickMenu("ToolStripMenuItem29").Finish()
        Ui(Sub()
               ' Only visible children are counted: after the year and the results list are
               ' opened, the report and the list make two.
               Dim kids = Frm.fmdiNenkan.MdiChildren.Where(Function(c) c.Visible).Select(Function(c) c.Location).ToList()
               Assert.Equal(2, kids.Count)
               Assert.NotEqual(kids(0), kids(1))
               ' Cascading offsets each window by one equal step across and down, so the two gaps
               ' match, e.g. windows at (0,0) and (26,26).
               Assert.Equal(kids(1).X - kids(0).X, kids(1).Y - kids(0).Y)
           End Sub)
    End Sub

    ''' <summary>ヘルプ: 詳細ガイド.pdf がプログラムの場所に無ければそう言い、あれば開こうとする</summary>
    <Fact>
    Public Sub HelpOpensTheGuideOfTheProgramFolder()
        Dim before = gstrAplPath
        Dim dir = Path.Combine(WorkDir, "apl")
        Directory.CreateDirectory(dir)
        Try
            gstrAplPath = dir & "\"
            ' Deleting the guide first makes the not-found message appear even if an earlier run
            ' left the file behind.
            File.Delete(Path.Combine(dir, "詳細ガイド.pdf"))
            Dim p = ClickMenu("ToolStripMenuItem33")
            Assert.Equal("ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。", Answer(DialogResult.OK))
            p.Finish()
            ' With the guide there, the program starts it with the machine's PDF viewer; where
            ' there is none it reports its own error, which is answered.
            File.WriteAllText(Path.Combine(dir, "詳細ガイド.pdf"), "%PDF-1.4")
            p = ClickMenu("ToolStripMenuItem33")
            ' Polls every 200 ms until the posted click ends; a visible message box meanwhile is
            ' the viewer failure, and answering it lets the click finish.
            Do Until p.Done.WaitOne(200)
                If Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)) Then
                    Assert.Equal("ヘルプを開けませんでした。実行中にエラーが発生しました。", Answer(DialogResult.OK))
                End If
            Loop
            p.Finish()
            ' VB strings do not escape backslashes, so the expected name holds two of them, while
            ' gstrAplPath already ends in one.
            Assert.Equal(dir & "\\詳細ガイド.pdf", PINFHelp.FileName)
        Finally
            ' Restored in Finally so later tests see the original folder even when an assertion
            ' fails.
            gstrAplPath = before
        End Try
    End Sub

    ''' <summary>バージョン: 版を知らせる</summary>
    <Fact>
    Public Sub ShowVersion()
        Dim p = ClickMenu("menuVER")
        Dim text = Answer(DialogResult.OK)
        p.Finish()
        ' The major number is read from the program's own assembly; the gap after 現在のバージョン is a
        ' full-width space and must match exactly.
        Assert.StartsWith("現在のバージョン　V " & GetType(zenriria.fmdiNenkan).Assembly.GetName().Version.Major & ".", text)
    End Sub
End Class
