Imports zenriria

''' <summary>ファイルメニュー: 新規・開く・保存・名前を付けて保存・最近のファイル・終了</summary>
Public Class FileMenuTests
    ''' <summary>
    ''' StartApp starts the program only once per process. Later calls only cancel modal windows
    ''' left open by an earlier test.
    ''' </summary>
    Public Sub New()
        StartApp()
    End Sub

    ''' <summary>新規: 年度と時間割 (.ide) から名簿とその年度の祝日入りカレンダを作る</summary>
    <Fact>
    Public Sub NewYearFromIdeTimetable()
        NewYear("tt.ide", 2024)
        ' Ui runs the asserts on the program's own UI thread and rethrows a failure wrapped as "UI
        ' step failed".
        Ui(Sub()
               Assert.Equal(2, ClassCountMax)
               Assert.Equal("1年2組", strCname(2))
               Assert.Equal("数学", strLname(2))
               Assert.Equal("佐藤", strTname(2))
               Assert.Equal("2024/4", gstrNENGETU(1))
               '4月29日は昭和の日で休業、4月1日(月)は 3 時限の授業日
               Assert.Equal("昭和の日", Trim(New String(Nenkan(29).strMemo)))
               Assert.Equal(9, Nenkan(29).intJigen(0))
               Assert.Equal(1, Nenkan(1).intJigen(3))
               Assert.True(Frm.fmdiNenkan.ResultsMenu.Enabled)
           End Sub)
    End Sub

    ''' <summary>新規: 旧形式の時間割 (.idd) を読む</summary>
    <Fact>
    Public Sub NewYearFromOldIddTimetable()
        NewYear("old.idd", 2024)
        Ui(Sub()
               Assert.Equal(0, IDEFLG)
               Assert.Equal(New String() {"1-1", "1-2"}, {strCname(1), strCname(2)})
               Assert.Equal("Sugaku", strLname(2))
               Assert.Equal("Yamada", strTname(1))
               Assert.Equal(6, gintKMAX)
           End Sub)
    End Sub

    ''' <summary>新規: 旧形式の時間割 (.idd) が他で開かれていて読めないときはそう言い、そのパスを消す</summary>
    <Fact>
    Public Sub NewYearFromLockedIddSaysItCannotRead()
        ' A copy is locked, so old.idd stays readable for the other tests.
        File.Copy(Work("old.idd"), Work("locked.idd"), True)
        ClickMenu("ToolStripMenuItem2").Finish()
        Dim sinki = WaitForm("frmSinki")
        Ui(Sub()
               Frm.frmSinki.txtNendo.Text = "2024"
               Frm.frmSinki.txtJikanFile.Text = Work("locked.idd")
           End Sub)
        Dim texts As List(Of String)
        ' FileShare.None holds the copy so the program cannot read it. The OK click is posted
        ' inside the Using, and FinishAnswering answers every message box with OK and collects its
        ' text until the step ends; only then is the lock released.
        Using other As New FileStream(Work("locked.idd"), FileMode.Open, FileAccess.Read, FileShare.None)
            texts = FinishAnswering(Click(sinki, "_ComOkCan_0"))
        End Using
        WaitGone("frmSinki")
        Assert.Contains("データファイルが読み込めません．時間割データ以外のファイルを指定したか、ファイルの内容が壊れています", texts)
        ' A failed read must also leave the destination path empty.
        Ui(Sub() Assert.Equal("", gstrDESTPATH))
    End Sub

    ''' <summary>Ｖ３形式ファイルの指定を取り消すと、パスは空</summary>
    <Fact>
    Public Sub CancelledV3FileDialogGivesNoPath()
        Dim got As String = Nothing
        ' The call is posted because the file dialog blocks the UI thread until it closes. got is
        ' set on that thread and read only after Finish.
        Dim p = Post(Sub() got = fstrGetPathName(gconstFileoutTypeV3))
        Dim dlg = WaitForm("DialogForm")
        Ui(Sub()
               For Each c As Control In dlg.Controls
                   If TypeOf c Is Button AndAlso c.Text = "Cancel" Then CType(c, Button).PerformClick() : Exit For
               Next
           End Sub)
        p.Finish()
        Assert.Equal("", got)
    End Sub

    ''' <summary>開く: 年間実績ファイル (.idj) と、その時間割を読み込み、最近のファイルに載せる</summary>
    <Fact>
    Public Sub OpenYearFile()
        OpenYear()
        Ui(Sub()
               Assert.Equal("テスト", gstrNComent)
               Assert.Equal(2024, gintNENDO)
               Assert.Equal(#4/1/2024#, ActualRecords(1).atDate)
               '4月1日: 1年2組の1時限は数学(佐藤)、2時限は国語(山田)
               Assert.Equal(2, ActualRecords(1).ClassSlots(2).LessonNumbers(1))
               Assert.Equal(1, ActualRecords(1).ClassSlots(2).TeacherNumbers(2))
               Assert.Equal(2, ClassCountMax)
               ' Recent entry 1 holds the full path in the work folder.
               Assert.Equal(Work("year.idj"), GetSetting("cyvibex", "Recent", "1"))
               Assert.Contains("year.idj", Frm.fmdiNenkan.Text)
           End Sub)
    End Sub

    ''' <summary>名前を付けて保存: .idj を書き、読み直すと同じ実績になる</summary>
    <Fact>
    Public Sub SaveAsWritesYearFile()
        OpenYear()
        Dim target = Work("saveas.idj")
        ' The target is deleted first, so the file read below must have been written by this save.
        File.Delete(target)
        Dim p = ClickMenu("ToolStripMenuItem5")
        ' PickFile types the path into the dialog's second combo box and presses Open or Save.
        PickFile(target)
        p.Finish()
        ' The file is read as Shift_JIS and split on CRLF, keeping empty entries.
        Dim lines = File.ReadAllText(target, Text.Encoding.GetEncoding("shift_jis")).Split(New String() {vbCrLf}, StringSplitOptions.None)
        ' The first line starts with the year, the quoted timetable file name and the quoted
        ' comment.
        Assert.StartsWith("2024,""tt.ide"",""テスト""", lines(0))
        Assert.Contains("""1年2組""", lines)
        ' Reading the written file back checks that the records come through a round trip.
        OpenYear("saveas.idj")
        Ui(Sub() Assert.Equal(2, ActualRecords(1).ClassSlots(2).LessonNumbers(1)))
    End Sub

    ''' <summary>上書き保存: 開いているファイルに書き戻し、変更ありの印を消す</summary>
    <Fact>
    Public Sub SaveOverwritesOpenFile()
        ' The work copy keeps year.idj unchanged for the other tests.
        File.Copy(Work("year.idj"), Work("over.idj"), True)
        OpenYear("over.idj")
        Ui(Sub()
               ActualRecords(2).ClassSlots(1).LessonNumbers(3) = 2
               ' Setting the flag to 1 marks a change, and the save must clear it back to 0.
               gintUpdateFlg = 1
           End Sub)
        ClickMenu("ToolStripMenuItem4").Finish()
        Ui(Sub() Assert.Equal(0, gintUpdateFlg))
        OpenYear("over.idj")
        Ui(Sub() Assert.Equal(2, ActualRecords(2).ClassSlots(1).LessonNumbers(3)))
    End Sub

    ''' <summary>最近のファイル: メニューの項目から開き直し、Delete キーで一覧から消す</summary>
    <Fact>
    Public Sub RecentFileOpenAndDelete()
        OpenYear()
        ' The comment is cleared, so reopening from the recent list must restore it.
        Ui(Sub() gstrNComent = "")
        Post(Sub()
                 Dim item = Frm.fmdiNenkan.fmdiFile.DropDownItems("MRecent1")
                 item.PerformClick()
             End Sub).Finish()
        Ui(Sub()
               Assert.Equal("テスト", gstrNComent)
               Dim count = CInt(GetSetting("cyvibex", "Recent", "Num", "0"))
               ' The drop-down is shown and the first item selected before the Delete key is sent,
               ' so MRecent_Keydown acts on that item. The count then drops by one, and entry 1 no
               ' longer names year.idj.
               Frm.fmdiNenkan.fmdiFile.ShowDropDown()
               Frm.fmdiNenkan.fmdiFile.DropDownItems("MRecent1").Select()
               Frm.fmdiNenkan.MRecent_Keydown(Frm.fmdiNenkan.fmdiFile.DropDown, New KeyEventArgs(Keys.Delete))
               Frm.fmdiNenkan.fmdiFile.HideDropDown()
               Assert.Equal(count - 1, CInt(GetSetting("cyvibex", "Recent", "Num", "0")))
               Assert.NotEqual(Work("year.idj"), GetSetting("cyvibex", "Recent", "1", ""))
           End Sub)
    End Sub

    ''' <summary>終了: 変更があれば保存を尋ね、キャンセルなら開いたまま</summary>
    <Fact>
    Public Sub ExitAsksToSaveChanges()
        OpenYear()
        Ui(Sub() gintUpdateFlg = 1)
        Dim p = ClickMenu("ToolStripMenuItem9")
        ' Cancel on the save prompt keeps the window open. The flag is reset afterwards so later
        ' tests do not meet the prompt.
        Assert.Equal("現在の内容をファイルに保存しますか？", Answer(DialogResult.Cancel))
        p.Finish()
        Ui(Sub()
               Assert.True(Frm.fmdiNenkan.Visible)
               gintUpdateFlg = 0
           End Sub)
    End Sub

    ''' <summary>開く→名前を付けて保存: 各日の実績が使った時間割ファイル名は、最後の日だけでなくどの日も残る</summary>
    <Fact>
    Public Sub SaveAsKeepsEachDaysTimetableFile()
        OpenYear()
        Dim target = Work("days.idj")
        File.Delete(target)
        Dim p = ClickMenu("ToolStripMenuItem5")
        PickFile(target)
        p.Finish()
        Dim lines = File.ReadAllText(target, Text.Encoding.GetEncoding("shift_jis")).Split(New String() {vbCrLf}, StringSplitOptions.None)
        ' Every day's line carries its own timetable file name. The expected line is the first
        ' day's, which names tt.ide.
        Assert.Contains("#2024-04-01#,""tt.ide"",0,2", lines)
    End Sub

    ''' <summary>上書き保存: 書き込めないときはそう言い、変更ありの印を残す</summary>
    <Fact>
    Public Sub SaveFailureKeepsChangeMark()
        File.Copy(Work("year.idj"), Work("locked.idj"), True)
        OpenYear("locked.idj")
        Ui(Sub() gintUpdateFlg = 1)
        Dim texts As List(Of String)
        ' With the file held, the overwrite fails. Exactly one box must appear, showing strOPerr,
        ' and the change mark stays at 1; it is reset after the check so later tests do not meet a
        ' save prompt.
        Using other As New FileStream(Work("locked.idj"), FileMode.Open, FileAccess.Read, FileShare.None)
            texts = FinishAnswering(ClickMenu("ToolStripMenuItem4"))
        End Using
        Assert.Equal({strOPerr}, texts)
        Ui(Sub()
               Assert.Equal(1, gintUpdateFlg)
               gintUpdateFlg = 0
           End Sub)
    End Sub

    ''' <summary>新規: 帯運用のチェックを変えても中止すれば設定は元のまま</summary>
    <Fact>
    Public Sub NewYearCancelKeepsBandSetting()
        OpenYear()
        Ui(Sub() gintObiflg = 0)
        ClickMenu("ToolStripMenuItem2").Finish()
        Dim sinki = WaitForm("frmSinki")
        ' Raise calls the protected OnClick, as a click would. Cancelling with _ComOkCan_1 must
        ' then leave gintObiflg at 0.
        Ui(Sub() Raise(Frm.frmSinki.Check1, "OnClick", EventArgs.Empty))
        Click(sinki, "_ComOkCan_1").Finish()
        WaitGone("frmSinki")
        Ui(Sub() Assert.Equal(0, gintObiflg))
    End Sub
End Class
