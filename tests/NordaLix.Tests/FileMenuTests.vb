Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

' The File menu (ファイル), run behind the trial check through AppHarness on
' Data/file_small.ide (2 days x 2 periods, classes 1年1組/1年2組, rooms 1組教室/理科室, subjects
' 国語/数学, teachers 山田/佐藤; 国語 fixed on 月1 for 1年1組, 数学 on 火2 for 1年2組) and the
' old-format Data/file_old.idd (classes 2-1/2-2, English/Science, Tanaka/Suzuki; English fixed on
' day 1 period 1, Science on day 2 period 2). The .idd keeps to ASCII names: Mono's FileOpen reads
' every text file as UTF-8, where the program's Windows reads the ANSI code page.
Public Class FileMenuTests
    Implements IDisposable

    Private Const TrialRefusal As String = "体験版では保存機能をご利用いただけません。"

    Private Shared ReadOnly Property Main As mdi2019
        Get
            Return NordaLix.My.Forms.mdi2019
        End Get
    End Property

    Private Shared Function IsOpen(ByVal name As String) As Boolean
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = name AndAlso f.Visible)
    End Function

    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "file_menu_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly putBack As Action = KeepSettings()

    Private Function TempPath(ByVal name As String) As String
        Directory.CreateDirectory(temp)
        Return Path.Combine(temp, name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
        If Directory.Exists(temp) Then Directory.Delete(temp, True)
    End Sub

    ' Prints the preview on the PDF printer, answering its print dialog with OK, and returns the
    ' message boxes shown and the text of the new PDF that isThisJob accepts ("" if none comes).
    ' Other jobs may print to the same folder meanwhile. cups-pdf writes to ~/PDF of the job's
    ' user, root here and in CI.
    Private Shared Function PrintToPdfText(ByVal preview As frmPreView, ByVal isThisJob As Func(Of String, Boolean)) As (boxes As List(Of String), text As String)
        Dim pdfs As String = "/root/PDF"
        Dim known = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), New String() {})
        Dim ok As FieldInfo = GetType(PrintDialog).GetField("accept_button", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim boxes = AnswerBoxes(DialogResult.OK, Sub() WhenOpen(Function() CType(ok.GetValue(Main.CmnDialogPrint), Button)?.FindForm(), Sub(dialog) dialog.AcceptButton.PerformClick(), Sub() preview._Command2_0.PerformClick()))
        Dim pdfText = Function(file As String) As String
                          Using p = System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                              Dim read As String = p.StandardOutput.ReadToEnd()
                              p.WaitForExit()
                              Return read
                          End Using
                      End Function
        Dim text As String = ""
        For i = 1 To 60
            If Directory.Exists(pdfs) Then text = If(Directory.GetFiles(pdfs).Except(known).Select(pdfText).FirstOrDefault(isThisJob), "")
            If text <> "" Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Return (boxes, text)
    End Function

    ' Runs job while a timer answers the form that find returns once it is visible; a failing
    ' answer closes the form, so the job goes on, and is thrown again once the job returns.
    Private Shared Sub WhenOpen(ByVal find As Func(Of Form), ByVal answer As Action(Of Form), ByVal job As Action)
        Dim done As Boolean
        Dim err As Exception = Nothing
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = find()
                                If done OrElse f Is Nothing OrElse Not f.Visible Then Exit Sub
                                done = True
                                Try
                                    answer(f)
                                Catch ex As Exception
                                    err = ex
                                    f.Close()
                                End Try
                            End Sub
        tm.Start()
        Try
            job()
        Finally
            tm.Dispose()
        End Try
        Assert.True(done, "no window to answer")
        If err IsNot Nothing Then Throw New InvalidOperationException("answer failed", err)
    End Sub

    ' Lines of a text file the program wrote through FileOpen, which writes UTF-8 under Mono.
    Private Shared Function Lines(ByVal file As String) As String()
        Return IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
    End Function

    <Fact>
    Public Sub NewMakesEmptyTimetableOfChosenSize()
        OpenIde("file_small.ide")
        AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuShinki_Click"))
        Dim f = NordaLix.My.Forms.frmsinki
        Try
            Assert.True(f.Visible)
            f._Text1_1.Text = "新しい時間割"
            f._Text2_0.Text = "3"
            f._Text2_1.Text = "4"
            For Each box As Control In {f._Text2_0, f._Text2_1}
                GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {EventArgs.Empty})
            Next
            AnswerBoxes(DialogResult.OK, Sub() f._Command1_0.PerformClick())

            Assert.False(IsOpen("frmsinki"))
            Assert.Equal("新しい時間割", gstrJName)
            Assert.Equal(3, gintDay)
            Assert.Equal(4, gintHour)
            Assert.Equal(1, gintKihon.iNM(3, 4))
            Assert.Equal(0, gintClass)
            Assert.Equal(0, gintJyugyo)
            Assert.Equal("", gstrDataFileName)
            Assert.EndsWith("(新規)", Main.Text)
            Assert.True(Main.menuSave.Enabled)
            Assert.True(IsOpen("frmSetteiWZS"))
            NordaLix.My.Forms.frmSetteiWZS.Close()
            Assert.True(IsOpen("frmAutoReport"))
            Assert.Equal("ファイル名：新規", NordaLix.My.Forms.frmAutoReport.Label1(0).Text)
        Finally
            gintUpdateFlg = 0
            CloseChildren()
        End Try
    End Sub

    <Fact>
    Public Sub OpenReadsIdeAndOldIdd()
        OpenIde("start.ide")
        gintUpdateFlg = 0
        Dim rendo As Integer = gintAIRENDO
        gintAIRENDO = 1
        Dim ide As String = DataFile("file_small.ide")
        AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogOpen, ide, Sub() CallHandler(Main, "menuOpen_Click")))
        Try
            Assert.Equal("ファイル試験", gstrJName)
            Assert.Equal(2, gintClass)
            Assert.Equal("1年2組", Class_Renamed(2).strName)
            Assert.Equal("理科室", Room(2).strName)
            Assert.Equal("数学", Lesson(2).strName)
            Assert.Equal("佐藤", Teach(2).strName)
            Assert.Equal(2, InClass(2).DDHH(2, 2).intNum(1))
            Assert.Equal(2, InTeach(2).DDHH(2, 2).intNum(1))
            Assert.Equal(1, InRoom(1).DDHH(1, 1).intNum(1))
            Assert.EndsWith("file_small.ide", Main.Text)
            Assert.Equal(ide, GetSetting(gconstRegName, "Recent", "1", ""))
            Assert.True(IsOpen("frmAutoReport"))
            Assert.True(IsOpen("frmTenall2"))
            Assert.True(Main.menuSave.Enabled)

            Dim idd As String = DataFile("file_old.idd")
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogOpen, idd, Sub() CallHandler(Main, "menuOpen_Click")))
            Assert.Contains("このデータを新たに保存する際には、新しいファイル形式で保存されます。", boxes)
            Assert.Equal("file_old.ide", gstrDataFileName)
            Assert.Equal(1, gintUpdateFlg)
            Assert.Equal(2, gintClass)
            Assert.Equal("2-2", Class_Renamed(2).strName)
            Assert.Equal("Science", Lesson(2).strName)
            Assert.Equal("Suzuki", Teach(2).strName)
            Assert.Equal(2, gintJyugyo)
            Assert.Equal(2, JUGYO(2).JYU.intDnum(1))
            Assert.Equal(2, JUGYO(2).JYU.intHnum(1))
            Assert.Equal(20, JUGYO(1).JYU.intHOPT(1))
            Assert.Equal(2, InClass(2).DDHH(2, 2).intNum(1))
            Assert.EndsWith("file_old.ide", Main.Text)
            Assert.True(IsOpen("frmTenall2"))
        Finally
            gintAIRENDO = rendo
            gintUpdateFlg = 0
            CloseChildren()
        End Try
    End Sub

    ' A cell keeps ten entries at most: an eleventh lesson of class 2-1 in its room on day 1
    ' period 1 overwrites the tenth, and the count of the room's and the lesson's cell stays 10.
    <Fact>
    Public Sub OpenOfOldIddKeepsTenEntriesOfACrowdedCell()
        Dim idd As String = TempPath("crowded.idd")
        Dim extra As New System.Text.StringBuilder
        For i = 1 To 10
            extra.Append("1,0,0,0,1,1," & (2 - i Mod 2) & ",1" & vbCrLf)
        Next
        IO.File.WriteAllText(idd, IO.File.ReadAllText(DataFile("file_old.idd")) & extra.ToString())
        OpenIde("start.ide")
        gintUpdateFlg = 0
        AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogOpen, idd, Sub() Main.menuOpen.PerformClick()))
        Try
            Assert.EndsWith("crowded.ide", Main.Text)
            Assert.Equal(12, gintJyugyo)
            Assert.Equal(10, InClass(1).DDHH(1, 1).intNum(0))
            Assert.Equal(10, InRoom(1).DDHH(1, 1).intNum(0))
            Assert.Equal(12, InRoom(1).DDHH(1, 1).intNum(10))
            Assert.Equal(10, InLesson(1).DDHH(1, 1).intNum(0))
            Assert.Equal(12, InLesson(1).DDHH(1, 1).intNum(10))
        Finally
            gintUpdateFlg = 0
            CloseChildren()
        End Try
    End Sub

    ' The program empties its tables before it reads, so a file that is no timetable leaves none.
    <Fact>
    Public Sub OpenOfNonTimetableShowsProgramError()
        Dim bad As String = TempPath("notes.ide")
        IO.File.WriteAllText(bad, "not a timetable" & vbCrLf)
        OpenIde("file_small.ide")
        Try
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogOpen, bad, Sub() CallHandler(Main, "menuOpen_Click")))
            Assert.Equal({"読み込み中にエラーが起きました。データを正しく読み込めませんでした。"}, boxes)
            Assert.EndsWith("(エラー)", Main.Text)
            Assert.Equal(0, gintModeFLG)
            Assert.Equal(0, gintClass)
            Assert.False(Main.menuSave.Enabled)
            Assert.False(IsOpen("frmAutoReport"))
            Assert.NotEqual(bad, GetSetting(gconstRegName, "Recent", "1", ""))
        Finally
            CloseChildren()
        End Try
    End Sub

    <Fact>
    Public Sub RecentFilesOpenNewestFirstCappedAtTwenty()
        OpenIde("start.ide")
        Try
            DeleteSetting(gconstRegName, "Recent")
        Catch ex As ArgumentException
        End Try
        Dim small As String = DataFile("file_small.ide")
        Dim gone As Func(Of Integer, String) = Function(i) TempPath("old" & i & ".ide")
        For i = 1 To 19
            subPutRecentFiles(gone(i))
        Next
        subPutRecentFiles(small)
        subPutRecentFiles(gone(20))
        RegSort(0)
        Try
            Assert.Equal("20", GetSetting(gconstRegName, "Recent", "Num", ""))
            Dim items = Main.menuFile.DropDownItems
            Assert.Equal(gone(20), items(11).Text)
            Assert.Equal(small, items(12).Text)
            Assert.Equal(gone(2), items(30).Text)
            Assert.DoesNotContain(items.Cast(Of ToolStripItem), Function(m) m.Text = gone(1))

            items(12).PerformClick()
            Assert.Equal("ファイル試験", gstrJName)
            Assert.Equal("佐藤", Teach(2).strName)
            Assert.EndsWith("file_small.ide", Main.Text)
            Assert.True(IsOpen("frmAutoReport"))
            Assert.Equal(small, GetSetting(gconstRegName, "Recent", "1", ""))
            Assert.Equal(gone(20), GetSetting(gconstRegName, "Recent", "2", ""))
            Assert.Equal(small, Main.menuFile.DropDownItems(11).Text)

            ' The start form lists the same files in the same order and opens the one picked.
            CloseChildren()
            gstrJName = ""
            Dim kidou = NordaLix.My.Forms.frmKidou
            kidou.Show()
            Application.DoEvents()
            Assert.Equal(21, kidou.Combo1.Items.Count)
            Assert.Equal(small, kidou.Combo1.Items(1))
            Assert.Equal(gone(20), kidou.Combo1.Items(2))
            kidou.Combo1.SelectedIndex = 1
            Assert.Equal("ファイル試験", gstrJName)
            Assert.True(IsOpen("frmAutoReport"))
        Finally
            CloseChildren()
            DeleteSetting(gconstRegName, "Recent")
            RegSort(0)
        End Try
    End Sub

    ' A recent file that is gone is reported, and the open counts as failed: no file name in
    ' the title, no timetable mode, no report window.
    <Fact>
    Public Sub RecentFileThatIsGoneFailsToOpen()
        OpenIde("start.ide")
        gintUpdateFlg = 0
        Try
            DeleteSetting(gconstRegName, "Recent")
        Catch ex As ArgumentException
        End Try
        Dim gone As String = TempPath("gone.ide")
        subPutRecentFiles(gone)
        RegSort(0)
        Try
            Dim item = Main.menuFile.DropDownItems(11)
            Assert.Equal(gone, item.Text)
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() item.PerformClick())
            Assert.Equal({"指定されたファイルが見つかりません。"}, boxes)
            Assert.EndsWith("(エラー)", Main.Text)
            Assert.Equal(0, gintModeFLG)
            Assert.False(Main.menuSave.Enabled)
            Assert.False(IsOpen("frmAutoReport"))
        Finally
            CloseChildren()
            DeleteSetting(gconstRegName, "Recent")
            RegSort(0)
        End Try
    End Sub

    ' The trial refuses every save and says so; the file, the name and the unsaved mark stay.
    <Fact>
    Public Sub SaveAndSaveAsAreRefusedByTrial()
        OpenIde("file_small.ide")
        gintUpdateFlg = 1
        Dim ide As String = DataFile("file_small.ide")
        Dim before As Byte() = IO.File.ReadAllBytes(ide)
        Dim target As String = TempPath("saved.ide")
        Try
            Assert.Equal({TrialRefusal}, AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuSave_Click")))
            Assert.Equal(1, gintUpdateFlg)
            Assert.Equal(before, IO.File.ReadAllBytes(ide))

            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogSave, target, Sub() CallHandler(Main, "menuSaveAs_Click")))
            Assert.Equal({TrialRefusal}, boxes)
            Assert.False(IO.File.Exists(target))
            Assert.Equal("file_small.ide", gstrDataFileName)
            Assert.EndsWith("file_small.ide", Main.Text)
            Assert.Equal(1, gintUpdateFlg)
        Finally
            gintUpdateFlg = 0
            CloseChildren()
        End Try
    End Sub

    ' With no backup folder the program sends the user to frmOptionV to pick one, asks the
    ' interval and keeps both; the backup itself is then refused by the trial.
    <Fact>
    Public Sub AutoBackupKeepsPathAndIntervalButTrialRefusesBackup()
        OpenIde("file_small.ide")
        Dim target As String = TempPath("自動バックアップ.ide")
        SaveSetting(gconstRegName, "OPTION", "SAVEPATH", TempPath("none/自動バックアップ.ide"))
        gintSaveAuto = 0
        Try
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() AnswerInput("5", Sub() WhenOpen(
                Function() Application.OpenForms.OfType(Of frmOptionV).FirstOrDefault(Function(f) f.Visible),
                Sub(opt) ChooseFile(Main.CmnDialogSave, target, Sub()
                                                                    CType(opt, frmOptionV).Command2.PerformClick()
                                                                    CType(opt, frmOptionV).Command1.PerformClick()
                                                                End Sub),
                Sub() CallHandler(Main, "menuSaveAuto_Click"))))
            Assert.Equal({"バックアップ先のフォルダが正しく設定されていません。再設定してください。"}, boxes)
            Assert.Equal(target, GetSetting(gconstRegName, "OPTION", "SAVEPATH", ""))
            Assert.Equal(5, gintSaveAuto)
            Assert.Equal("5", GetSetting(gconstRegName, "OPTION", "SAVEAUTO", ""))

            Assert.Equal({TrialRefusal}, AnswerBoxes(DialogResult.OK, AddressOf subSaveAuto))
            Assert.False(IO.File.Exists(target))
            Assert.Equal("ファイル(&F)", Main.menuFile.Text)

            Assert.Equal({"自動バックアップは解除されました"}, AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuSaveAuto_Click")))
            Assert.Equal(-5, gintSaveAuto)
        Finally
            Main.Timer1.Enabled = False
            gintSaveAuto = 0
            CloseChildren()
        End Try
    End Sub

    <Fact>
    Public Sub PrintPreviewLaysOutClassTimetableAndPrintsToPdf()
        OpenIde("file_small.ide")
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei
            Assert.True(settei.Visible)
            settei._optSenakuPrn1_5.Checked = True
            AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_1.PerformClick())
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm2
            Assert.True(pick.Visible)
            Assert.Empty(AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn2_2.PerformClick()))
            Assert.Equal({"1", "2"}, {pick.txtSenPrin(1).Text, pick.txtSenPrin(2).Text})
            AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn2_0.PerformClick())

            Dim preview = NordaLix.My.Forms.frmPreView
            Assert.True(preview.Visible)
            preview.PicPreview.Refresh()
            Application.DoEvents()
            Dim pages = CType(GetType(PrintPreviewControl).GetField("page_infos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview.PicPreview), PreviewPageInfo())
            Assert.NotEmpty(pages)
            Dim page = CType(pages(0).Image, Bitmap)
            Dim dark As Integer
            For x = 0 To page.Width - 1 Step 2
                For y = 0 To page.Height - 1 Step 2
                    If page.GetPixel(x, y).GetBrightness() < 0.5 Then dark += 1
                Next
            Next
            Assert.True(dark > 500, "dark pixels " & dark)

            ' cups-pdf writes to ~/PDF of the job's user, root here and in CI.
            Dim pdfs As String = "/root/PDF"
            Dim known = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), New String() {})
            Dim ok As FieldInfo = GetType(PrintDialog).GetField("accept_button", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() WhenOpen(Function() CType(ok.GetValue(Main.CmnDialogPrint), Button)?.FindForm(), Sub(dialog) dialog.AcceptButton.PerformClick(), Sub() preview._Command2_0.PerformClick()))
            Assert.Contains("印刷が終了しました", boxes)
            Dim made As String() = {}
            For i = 1 To 60
                If Directory.Exists(pdfs) Then made = Directory.GetFiles(pdfs).Except(known).ToArray()
                If made.Any() AndAlso New FileInfo(made(0)).Length > 0 Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Assert.NotEmpty(made)
        Finally
            gintPrinter = False
            CloseChildren()
        End Try
    End Sub

    ' The teacher timetable's total line (合計) counts each teacher's own hours: with 国語 made a
    ' lesson that is not counted, 山田's page shows its hours as ＋他 and 佐藤's page, printed
    ' after it, shows none. 54 prints the moved lessons (振替分), here all of them, as none was
    ' placed when the file was read.
    <Theory>
    <InlineData(4)>
    <InlineData(54)>
    Public Sub TeacherTimetablePrintCountsEachTeachersOwnOtherHours(ByVal kind As Integer)
        OpenIde("file_small.ide")
        Dim kokugo As Integer = Enumerable.Range(1, gintLesson).First(Function(i) Trim(Lesson(i).strName) = "国語")
        Lesson(kokugo).intNOCount = 1
        Dim hn = HnTeach
        If kind = 54 Then HnTeach = Enumerable.Range(0, HnTeach.Length).Select(Function(i) New tblIN(True)).ToArray()
        Dim sizeFlags = {gintPageSizeFlg, gintPageSizeFlg2, gintPrintNPP}
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei
            settei.optSenakuPrn1(kind).Checked = True
            ' One timetable a sheet (the size fixed, 1 a page), so 佐藤 starts a new sheet.
            Assert.True(settei.CheckSIZE.Enabled)
            settei.CheckSIZE.CheckState = CheckState.Checked
            AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_1.PerformClick())
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm1
            Assert.True(pick.Visible)
            AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn1_2.PerformClick())
            AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn1_0.PerformClick())
            Dim preview = NordaLix.My.Forms.frmPreView
            Assert.True(preview.Visible)

            ' This job's file is the new one that holds ＋他, as no other job marks a lesson not
            ' counted.
            Dim printed = PrintToPdfText(preview, Function(t) t.Contains("＋他") And t.Contains("佐藤"))
            Assert.Contains("印刷が終了しました", printed.boxes)
            Dim text As String = printed.text
            ' 山田's page first, then 佐藤's: ＋他 only once, on 山田's total.
            Dim sato As Integer = text.IndexOf("佐藤")
            Assert.True(text.IndexOf("山田") >= 0 And sato > text.IndexOf("山田"), text)
            Assert.Contains("＋他", text.Substring(0, sato))
            Assert.DoesNotContain("＋他", text.Substring(sato))
        Finally
            Lesson(kokugo).intNOCount = 0
            HnTeach = hn
            gintPageSizeFlg = sizeFlags(0) : gintPageSizeFlg2 = sizeFlags(1) : gintPrintNPP = sizeFlags(2)
            gintPrinter = False
            CloseChildren()
        End Try
    End Sub

    ' クラス一覧 (8) and 教室一覧 (11) printed down the days (縦), with a comment typed in the layout
    ' window: the comment comes below the timetable, past the page's top margin as the cells are.
    <Theory>
    <InlineData(8)>
    <InlineData(11)>
    Public Sub ListDownTheDaysPrintsTheCommentBelowTheTable(ByVal kind As Integer)
        OpenIde("file_small.ide")
        Dim render As Func(Of String, Bitmap) =
            Function(comment)
                AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
                Dim settei = NordaLix.My.Forms.fmdcPrnSettei
                settei.optSenakuPrn1(kind).Checked = True
                settei.ChkTate.CheckState = CheckState.Checked
                settei._comPrnSetOK_5.PerformClick()
                Dim layout = NordaLix.My.Forms.fmdcPrnSetteiT
                layout.CheckKobetu.CheckState = CheckState.Unchecked
                layout.TextCMT.Text = comment
                GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(layout.TextCMT, New Object() {EventArgs.Empty})
                AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_1.PerformClick())
                Dim all As Button, show As Button
                If kind = 8 Then
                    all = NordaLix.My.Forms.fmdcPrnFrm2._comSenPrn2_2 : show = NordaLix.My.Forms.fmdcPrnFrm2._comSenPrn2_0
                Else
                    all = NordaLix.My.Forms.fmdcPrnFrm5._comSenPrn5_2 : show = NordaLix.My.Forms.fmdcPrnFrm5._comSenPrn5_0
                End If
                AnswerBoxes(DialogResult.OK, Sub() all.PerformClick())
                AnswerBoxes(DialogResult.OK, Sub() show.PerformClick())
                Dim preview = NordaLix.My.Forms.frmPreView
                preview.PicPreview.Refresh()
                Application.DoEvents()
                Dim pages = CType(GetType(PrintPreviewControl).GetField("page_infos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview.PicPreview), PreviewPageInfo())
                Dim page As New Bitmap(pages(0).Image)
                CloseChildren()
                Return page
            End Function
        Try
            Dim plain As Bitmap = render("")
            Dim commented As Bitmap = render("■■■■■■■■")
            Dim tableBottom, commentTop As Integer
            commentTop = plain.Height
            For y = 0 To plain.Height - 1
                For x = 0 To plain.Width - 1
                    If plain.GetPixel(x, y).GetBrightness() < 0.5 Then tableBottom = y
                    If commentTop = plain.Height AndAlso plain.GetPixel(x, y) <> commented.GetPixel(x, y) Then commentTop = y
                Next
            Next
            Assert.True(commentTop < plain.Height, "no comment drawn")
            Assert.True(commentTop > tableBottom, "comment from " & commentTop & ", table down to " & tableBottom)
        Finally
            gintCMTFlg = 0
            gstrCMT = ""
            gintTateFlg = 0
            CloseChildren()
        End Try
    End Sub

    ' 科目一覧 with すべての項目を印刷する on Data/file_small.ide: the few subjects of a day block
    ' share one page, so the preview of page 1 knows of no second page.
    <Fact>
    Public Sub SubjectListAllItemsKeepsTheSubjectsOnOnePage()
        OpenIde("file_small.ide")
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei
            settei._optSenakuPrn1_12.Checked = True
            settei.ChkTate.CheckState = CheckState.Unchecked
            settei.CheckPrnALL.CheckState = CheckState.Checked
            AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_1.PerformClick())
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm6
            Assert.True(pick.Visible)
            pick._comSenPrn2_2.PerformClick()
            Assert.Empty(AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn2_0.PerformClick()))
            Dim preview = NordaLix.My.Forms.frmPreView
            Assert.True(preview.Visible)
            preview.PicPreview.Refresh()
            Application.DoEvents()
            Assert.True(WKPrnTable(0).iNum > 1, "subjects " & WKPrnTable(0).iNum)
            Assert.Equal(1, gintMAXPage)
        Finally
            gintPRNALLFLG = 0
            CloseChildren()
        End Try
    End Sub

    ' The print settings opened while the printer the settings name is no longer installed (the
    ' start takes that name from them): the stored paper (Letter, landscape) is read and applied on
    ' the printer there is.
    <Fact>
    Public Sub PrintSettingsReadTheStoredPaperWhenTheirPrinterIsGone()
        OpenIde("file_small.ide")
        Dim kept = {gstrRDevName, gintRPaperSize, gintROrientation, gintRPaperBin}
        SaveSetting(gconstRegName, "Print" & gstrPrtReg, "PaperSize", CStr(PaperKind.Letter))
        SaveSetting(gconstRegName, "Print" & gstrPrtReg, "Orientation", "True")
        gstrRDevName = "Gone"
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
            Assert.True(NordaLix.My.Forms.fmdcPrnSettei.Visible)
            Assert.Equal(PaperKind.Letter, gintRPaperSize)
            Assert.True(Main.CmnDialogPrint.Document.DefaultPageSettings.Landscape)
        Finally
            CloseChildren()
            gstrRDevName = kept(0) : gintRPaperSize = kept(1) : gintROrientation = kept(2) : gintRPaperBin = kept(3)
            Main.CmnDialogPrint.Document.DefaultPageSettings.Landscape = gintROrientation
        End Try
    End Sub

    ' 科目一覧 printed across and down the days (縦) with 選択 on, on Data/ai_small.ide (see
    ' AIMenuTests) with its elective (数学 of both classes, each in its own room) placed on 月2: the
    ' room line names the two rooms.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub SubjectListPrintsAnElectivesRoomsOnTheRoomLine(ByVal down As Boolean)
        OpenIde("ai_small.ide")
        Sentaku(1).JYU.intDnum(1) = 1 : Sentaku(1).JYU.intHnum(1) = 2 : Sentaku(1).JYU.intHOPT(1) = 30
        sJSSETALL(True)
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuInsatuS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei
            settei._optSenakuPrn1_12.Checked = True
            settei.ChkTate.CheckState = If(down, CheckState.Checked, CheckState.Unchecked)
            settei.CheckPrnALL.CheckState = CheckState.Unchecked
            settei._OptSen_1.Checked = True
            AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_1.PerformClick())
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm6
            pick._comSenPrn2_2.PerformClick()
            AnswerBoxes(DialogResult.OK, Sub() pick._comSenPrn2_0.PerformClick())
            Dim preview = NordaLix.My.Forms.frmPreView
            Assert.True(preview.Visible)
            ' This job's file is the new list of subjects of ＡＩテスト.
            Dim text As String = PrintToPdfText(preview, Function(t) t.Contains("科目の授業一覧") And t.Contains("ＡＩテスト")).text
            Assert.Contains("2組教室", text.Replace(vbLf, ""))
        Finally
            gintSenflg = 0
            gintPrinter = False
            CloseChildren()
        End Try
    End Sub

    <Fact>
    Public Sub TextOutputWritesClassTimetableAndNameList()
        OpenIde("file_small.ide")
        Dim table As String = TempPath("class.txt")
        Dim names As String = TempPath("names.txt")
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuTEXTS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei1
            Assert.True(settei.Visible)
            ' No character put before each field: the default, one space, reads back empty once
            ' Mono's registry has kept it, so the output would depend on what ran before.
            settei.CheckMoji.CheckState = CheckState.Unchecked
            For Each job In {New With {.Type = settei._Option3_5, .File = table}, New With {.Type = settei._Option3_32, .File = names}}
                Dim pick = NordaLix.My.Forms.fmdcPrnFrm2
                Dim file As String = job.File
                Dim boxes = AnswerBoxes(DialogResult.OK, Sub()
                                                             job.Type.Checked = True
                                                             settei._comPrnSetOK_2.PerformClick()
                                                             pick._comSenPrn2_2.PerformClick()
                                                             ChooseFile(Main.CmnDialogSave, file, Sub() pick._comSenPrn2_0.PerformClick())
                                                         End Sub)
                Assert.Contains(If(file = table, "ファイルへの出力が終了しました", "クラス名などのデータを書き出しました"), boxes)
            Next
            Dim empty As Func(Of Integer, String) = Function(n) String.Concat(Enumerable.Repeat(",""""", n))
            Dim rows = Lines(table)
            Assert.Equal("""＜クラスの授業時間割＞""", rows(0))
            Assert.Equal("""クラス名 "",""1年1組""", rows(2))
            Assert.Equal(""" "",""月"",""火""" & empty(10), rows(3))
            Assert.Equal({"""1"",""国語""", """ "",""山田""", """ "",""1組教室""", """ "",""国語"""}.Select(Function(r) r & empty(11)), rows.Skip(4).Take(4))
            Assert.Contains("""2"","""",""数学""" & empty(10), rows)
            Assert.Contains("""合計時間"",1,"" 時間""", rows)
            Assert.Equal({",1年1組,1年1組,1,,山田,0", ",1年2組,1年2組,2,,佐藤,0"}, Lines(names))
        Finally
            CloseChildren()
        End Try
    End Sub

    ' 教室名 text output: each room line holds the room's person in charge (担当) in field 7, the
    ' column the room reader and the room grid take it from.
    <Fact>
    Public Sub RoomNameOutputWritesThePersonInChargeWhereTheReaderTakesIt()
        OpenIde("file_small.ide")
        Room(2).strZoku3 = "佐藤"
        Dim names As String = TempPath("rooms.txt")
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuTEXTS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei1
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm5
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub()
                                                         settei._Option3_33.Checked = True
                                                         settei._comPrnSetOK_2.PerformClick()
                                                         pick._comSenPrn5_2.PerformClick()
                                                         ChooseFile(Main.CmnDialogSave, names, Sub() pick._comSenPrn5_0.PerformClick())
                                                     End Sub)
            Assert.Contains("教室名などのデータを書き出しました", boxes)
            Dim fields = Lines(names).Single(Function(l) l.Split(","c)(1) = "理科室").Split(","c)
            Assert.Equal({"", "佐藤"}, {fields(6), fields(7)})
        Finally
            CloseChildren()
        End Try
    End Sub

    ' 授業簡単設定 text output of 1年1組 on Data/lesson_base.ide, its group 選択A taken as one block of
    ' four periods in a row: the group's hours field (4) carries the mark of a long block, as a
    ' lesson's line does.
    <Fact>
    Public Sub LessonSetupOutputMarksAGroupOfFourPeriodsInARow()
        OpenIde("lesson_base.ide")
        Sentaku(1).JYU.numMAX = 4
        For k = 1 To 4 : Sentaku(1).JYU.intJnum(k) = 1 : Sentaku(1).JYU.intKnum(k) = k : Next
        Dim file As String = TempPath("lessons.idx")
        Try
            AnswerBoxes(DialogResult.OK, Sub() Main.menuTEXTS.PerformClick())
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei1
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm2
            AnswerBoxes(DialogResult.OK, Sub()
                                             settei._Option3_36.Checked = True
                                             settei._comPrnSetOK_2.PerformClick()
                                             pick._comSenPrn2_3.PerformClick()
                                             pick.chkSenPrn2(1).CheckState = CheckState.Checked
                                             ChooseFile(Main.CmnDialogSave, file, Sub() pick._comSenPrn2_0.PerformClick())
                                         End Sub)
            Dim fields = Lines(file).Single(Function(l) l.Split(":"c)(4) = "選択A").Split(":"c)
            Assert.Equal("4③", fields(3))
        Finally
            CloseChildren()
        End Try
    End Sub

    ' 教室時間割 text output of 普通教室 on Data/lesson_base.ide, 国語's second period put on 火1
    ' beside 選択A, the group given by its name only (授業名のみ, 該当分のみ, 内訳も出力する): the
    ' cell keeps the lesson before the group's name.
    <Fact>
    Public Sub RoomTimetableOutputKeepsTheLessonBeforeAGroupName()
        OpenIde("lesson_base.ide")
        JUGYO(1).JYU.intDnum(2) = 2 : JUGYO(1).JYU.intHnum(2) = 1
        sJSSETALL(True)
        Dim file As String = TempPath("rooms.txt")
        Try
            AnswerBoxes(DialogResult.OK, Sub() Main.menuTEXTS.PerformClick())
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei1
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm5
            settei.CheckMoji.CheckState = CheckState.Unchecked
            settei._Option3_10.Checked = True
            settei._OptSen_0.Checked = True
            settei._OptsenM_1.Checked = True
            settei.CheckSuchi.CheckState = CheckState.Checked
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub()
                                                         settei._comPrnSetOK_2.PerformClick()
                                                         pick._comSenPrn5_2.PerformClick()
                                                         ChooseFile(Main.CmnDialogSave, file, Sub() pick._comSenPrn5_0.PerformClick())
                                                     End Sub)
            Assert.Contains("ファイルへの出力が終了しました", boxes)
            Assert.Contains(Lines(file), Function(l) l.StartsWith("""1"",""国語"",""国語 選択A"""))
        Finally
            CloseChildren()
        End Try
    End Sub

    ' 学事システム用 on Data/lesson_base.ide for 1年1組: all 21 fields chosen, then 連続時限数
    ' (field 20) typed to the last position and then to the first, the other fields shifting
    ' each time; every line (国語 on 月1, 選択A on 火1) holds each field in its column, 21 too.
    ' The timetable opened again reads the saved choice back: the same 21 fields and columns.
    <Fact>
    Public Sub GakujiOutputKeepsAllTwentyOneFieldsInTheirColumns()
        OpenIde("lesson_base.ide")
        Dim file As String = TempPath("gakuji.txt")
        Try
            Dim order As NordaLix.fmdcPrnSettei3 = Nothing
            Dim openOrder = Sub()
                                Main.menuTEXTS.PerformClick()
                                Dim settei = NordaLix.My.Forms.fmdcPrnSettei1
                                settei._Option3_37.Checked = True
                                settei._comPrnSetOK_4.PerformClick()
                                order = NordaLix.My.Forms.fmdcPrnSettei3
                                Assert.True(order.Visible)
                            End Sub
            openOrder()
            order._comSenPrn2_3.PerformClick()
            order._comSenPrn2_2.PerformClick()
            Dim positions As Func(Of String()) = Function() Enumerable.Range(1, 21).Select(Function(k) order.txtSenPrin(k).Text).ToArray()
            Assert.Equal(Enumerable.Range(1, 21).Select(Function(k) CStr(k)), positions())
            Dim moveTwenty = Sub(typed As String)
                                 order.txtSenPrin(20).Select()
                                 order.txtSenPrin(20).Text = typed
                                 order.chkSenPrn2(20).Select()
                                 Application.DoEvents()
                             End Sub
            moveTwenty("21")
            Assert.Equal(Enumerable.Range(1, 19).Select(Function(k) CStr(k)).Concat({"21", "20"}), positions())
            moveTwenty("1")
            Assert.Equal(Enumerable.Range(2, 19).Select(Function(k) CStr(k)).Concat({"1", "21"}), positions())

            Dim export As Func(Of String()) = Function()
                                                  Dim pick = NordaLix.My.Forms.fmdcPrnFrm2
                                                  Dim boxes = AnswerBoxes(DialogResult.OK, Sub()
                                                                                               order._comPrnSetOK_2.PerformClick()
                                                                                               pick._comSenPrn2_3.PerformClick()
                                                                                               pick.chkSenPrn2(1).CheckState = CheckState.Checked
                                                                                               ChooseFile(Main.CmnDialogSave, file, Sub() pick._comSenPrn2_0.PerformClick())
                                                                                           End Sub)
                                                  Assert.Contains("学事システム用データを書き出しました", boxes)
                                                  Return Lines(file)
                                              End Function
            Dim written = export()
            ' 連続時限数 first, then fields 1-19: day letter, day, period, lesson (the elective's
            ' member name), class, room, subject, teacher, the last four by their short names 1 and
            ' 2, the elective's three names; 科目略称１＋通番 last (国語's JUGYO row, then its
            ' elective member).
            Assert.Equal({"1,月,月曜日,1,国語,1年1組,普通教室,国語,山田,1年1組,普通教室,国語,山田,1,普,国,山,,,,国語01",
                          "1,火,火曜日,1,選択,1年1組,普通教室,国語,山田,1年1組,普通教室,国語,山田,1,普,国,山,選択A,選択A,選択A,国語02"}, written)
            OpenIde("lesson_base.ide")
            Assert.Equal(21, gintGakujiOpt(0).iNum)
            openOrder()
            Assert.Equal(Enumerable.Range(2, 19).Select(Function(k) CStr(k)).Concat({"1", "21"}), positions())
            Assert.Equal(written, export())
        Finally
            CloseChildren()
        End Try
    End Sub

    <Fact>
    Public Sub HtmlOutputWritesClassTimetablePages()
        OpenIde("file_small.ide")
        Dim html As String = TempPath("ClassJikan.html")
        Try
            AnswerBoxes(DialogResult.OK, Sub() CallHandler(Main, "menuhtmlS_Click"))
            Dim settei = NordaLix.My.Forms.fmdcPrnSettei2
            Assert.True(settei.Visible)
            settei._Option2_15.Checked = True
            AnswerBoxes(DialogResult.OK, Sub() settei._comPrnSetOK_2.PerformClick())
            Dim pick = NordaLix.My.Forms.fmdcPrnFrm2
            Assert.True(pick.Visible)
            Assert.Equal("HTMLへ", pick._comSenPrn2_0.Text)
            pick._comSenPrn2_2.PerformClick()
            Dim boxes = AnswerBoxes(DialogResult.OK, Sub() ChooseFile(Main.CmnDialogSave, html, Sub() pick._comSenPrn2_0.PerformClick()))
            Assert.Contains("ファイルへの出力が終了しました", boxes)
            Dim text As String = IO.File.ReadAllText(html, System.Text.Encoding.UTF8)
            Assert.StartsWith("<html>", text)
            Assert.Contains("クラス：　1年2組", text)
            Assert.Contains("<td><font size=""+0"">数学<br>佐藤<br>理科室<br>", text)
            Assert.Contains("<td><font size=""+0"">国語<br>山田<br>1組教室<br>", text)
        Finally
            CloseChildren()
        End Try
    End Sub

    ' 終了 asks about unsaved work; Yes goes to Save As, which the trial refuses, and the window
    ' then closes with its bounds kept. The test cancels the close after the program's handler so
    ' the rest of the run keeps its main window.
    <Fact>
    Public Sub EndAsksToSaveThenClosesKeepingBounds()
        OpenIde("file_small.ide")
        gintUpdateFlg = 1
        Dim target As String = TempPath("end.ide")
        Dim closing As FormClosingEventArgs = Nothing
        Dim keep As FormClosingEventHandler = Sub(s, e)
                                                  closing = New FormClosingEventArgs(e.CloseReason, e.Cancel)
                                                  e.Cancel = True
                                              End Sub
        AddHandler Main.FormClosing, keep
        Try
            Dim boxes = AnswerBoxes(DialogResult.Yes, Sub() ChooseFile(Main.CmnDialogSave, target, Sub() CallHandler(Main, "menuEnd_Click")))
            Assert.Equal({"現在の編集内容をファイルに保存しますか", TrialRefusal}, boxes)
            Assert.NotNull(closing)
            Assert.False(closing.Cancel)
            Assert.False(IO.File.Exists(target))
            Assert.Equal(CStr(15 * Main.Width), GetSetting(gconstRegName, "Rect", "width", ""))
            Assert.Equal(CStr(15 * Main.Height), GetSetting(gconstRegName, "Rect", "height", ""))
        Finally
            RemoveHandler Main.FormClosing, keep
            gintUpdateFlg = 0
            CloseChildren()
        End Try
    End Sub

End Class
