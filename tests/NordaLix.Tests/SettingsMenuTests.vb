' The jobs of mdi2019's 設定と表示 menu, run behind the trial check on start.ide or on the small
' files under Data/set_*.
Public Class SettingsMenuTests
    Implements IDisposable

    Private ReadOnly main As mdi2019
    ' The base settings (frmsinki) and the name wizard (frmSetteiWZ) save their choices: put back.
    Private ReadOnly restore As Action = KeepSettings()
    Private ReadOnly before As Object() = {gstrAplPath, gintItteFLG}

    Public Sub New()
        OpenIde("start.ide")
        main = NordaLix.My.Forms.mdi2019
        ' The trial check sets the program folder from the registry; here it is Data/set_apl.
        gstrAplPath = DataFile("set_apl") & "/"
        ' It also turns undo recording on (registry ITTE, default 2).
        gintItteFLG = 2
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        restore()
        gstrAplPath = before(0) : gintItteFLG = before(1)
    End Sub

    ' 詳細な簡単設定 (名称の簡単設定) in the program folder that the README's start gives, the output
    ' folder with the shipped subject sets and 特別教室.dat, the school's gakuji.ini put beside them:
    ' classes made for 2 years of 2 classes with a room each, then the rooms of 特別教室.dat; the
    ' subjects of the 中学校 and 高校普通科 sets; the teachers of the file that gakuji.ini names, one
    ' the homeroom teacher of class 1-1. No file is missing. Names are set before any lesson.
    <Fact>
    Public Sub NameWizardMakesClassesSubjectsAndTeachers()
        gintJyugyo = 0
        Dim apl As String = AppDomain.CurrentDomain.BaseDirectory
        ' The folder as the check leaves it, ending in "\".
        gstrAplPath = apl.TrimEnd("/"c) & "\"
        Dim school = {"gakuji.ini", "set_teach.csv"}
        For Each f In school : IO.File.Copy(DataFile("set_apl/" & f), IO.Path.Combine(apl, f), True) : Next
        Dim wiz As frmSetteiWZ = NordaLix.My.Forms.frmSetteiWZ
        Dim boxes As List(Of String)
        Try
            boxes = AnswerBoxes(DialogResult.No,
                Sub() WhenShown(wiz, Sub()
                                         wiz.OptClass(0).Checked = True
                                         wiz.Text1(0).Text = "2" : wiz.Text1(1).Text = "2"
                                         wiz.ComTUGI(0).PerformClick()
                                         For i = 0 To 15 : wiz.CheckKamoku(i).Checked = (i = 1 Or i = 2) : Next
                                         wiz.ComTUGI(1).PerformClick()
                                         Assert.True(wiz.OptTeach(2).Checked)
                                         wiz.ComTUGI(2).PerformClick()
                                     End Sub, Sub() main.menuKantan.PerformClick()))
        Finally
            For Each f In school : IO.File.Delete(IO.Path.Combine(apl, f)) : Next
        End Try
        Dim names = Function(file As String) IO.File.ReadAllLines(IO.Path.Combine(apl, file)).Select(Function(l) l.Split(","c)(1))
        Assert.DoesNotContain(boxes, Function(b) b.Contains("ファイルが開けません"))
        Assert.Equal(4, gintClass)
        Assert.Equal(names("特別教室.dat"), Enumerable.Range(5, gintRoom - 4).Select(Function(i) Room(i).strName))
        Assert.Equal(names("中学校.dat").Concat(names("高校普通科.dat")), Enumerable.Range(1, gintLesson).Select(Function(i) Lesson(i).strName))
        Assert.Equal({"佐藤", "鈴木"}, {Teach(1).strName, Teach(2).strName})
        Assert.Equal("佐藤", Class_Renamed(1).strZoku3)
    End Sub

    ' 詳細な簡単設定: a class text file that is not there is refused on the class page (次へ stays),
    ' and the wizard, closed there without applying, leaves the classes as they were.
    <Fact>
    Public Sub NameWizardRefusesAMissingClassFile()
        gintJyugyo = 0
        Dim classes = Enumerable.Range(1, gintClass).Select(Function(i) Class_Renamed(i).strName).ToArray()
        Dim wiz As frmSetteiWZ = NordaLix.My.Forms.frmSetteiWZ
        Dim onClassPage As Boolean
        Dim boxes = AnswerBoxes(DialogResult.No,
            Sub() WhenShown(wiz, Sub()
                                     wiz.OptClass(2).Checked = True
                                     wiz.TextCSVFile(0).Text = DataFile("set_none.csv")
                                     ' A click focuses the button, which the file check asks for.
                                     wiz.ComTUGI(0).Select()
                                     wiz.ComTUGI(0).PerformClick()
                                     onClassPage = wiz.FClass.Visible And Not wiz.FLesson.Visible
                                     wiz.Close()
                                 End Sub, Sub() main.menuKantan.PerformClick()))
        Assert.StartsWith("指定されたテキストデータファイルは、存在しないか", boxes(0))
        Assert.Equal({"簡単設定の内容を有効にして終了しますか"}, boxes.Skip(1))
        Assert.True(onClassPage)
        Assert.Equal(classes, Enumerable.Range(1, gintClass).Select(Function(i) Class_Renamed(i).strName))
    End Sub

    ' エクセル出力ファイルからの簡単設定: an empty or missing class file name is refused; then classes
    ' (with their rooms), rooms, subjects and teachers are read from text files.
    <Fact>
    Public Sub TextFileWizardReadsTheListsAfterRefusingAnEmptyName()
        gintJyugyo = 0
        Dim wiz As frmSetteiWZ1a = NordaLix.My.Forms.frmSetteiWZ1a
        Dim stayed As Boolean
        Dim boxes = AnswerBoxes(DialogResult.No,
            Sub() WhenShown(wiz, Sub()
                                     wiz.ChkClass.CheckState = CheckState.Checked
                                     wiz.TextCSVFile(0).Text = ""
                                     wiz.ComTUGI(2).PerformClick()
                                     stayed = wiz.Visible
                                     ' A click focuses the button, which the file check asks for.
                                     wiz.TextCSVFile(0).Text = DataFile("set_none.csv")
                                     wiz.ComTUGI(2).Select()
                                     wiz.ComTUGI(2).PerformClick()
                                     stayed = stayed And wiz.Visible
                                     wiz.TextCSVFile(0).Text = DataFile("set_class.csv")
                                     wiz.ChkRoom.CheckState = CheckState.Checked
                                     wiz.chkRoomOP1.CheckState = CheckState.Checked
                                     wiz.TextCSVFile(3).Text = DataFile("set_room.csv")
                                     wiz.ChkLesson.CheckState = CheckState.Checked
                                     wiz.TextCSVFile(1).Text = DataFile("set_lesson.csv")
                                     wiz.ChkTeach.CheckState = CheckState.Checked
                                     wiz.TextCSVFile(2).Text = DataFile("set_teach.csv")
                                     wiz.ComTUGI(2).Select()
                                     wiz.ComTUGI(2).PerformClick()
                                 End Sub, Sub() main.menuKantanE.PerformClick()))
        Assert.True(stayed)
        Assert.Equal("読み込むテキストファイルを指定してください。", boxes(0))
        Assert.StartsWith("指定されたテキストデータファイルは、存在しないか", boxes(1))
        Assert.Equal({"1年1組", "1年2組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName})
        Assert.Equal("1年", Class_Renamed(2).strZoku2)
        Assert.Equal(4, gintRoom)
        Assert.Equal({"1年2組", "理科室"}, {Room(2).strName, Room(3).strName})
        Assert.Equal({"国語", "理科"}, {Lesson(1).strName, Lesson(2).strName})
        Assert.Equal(3, Lesson(2).intRoom)
        Assert.Equal(2, Teach(1).intRoom)
        Assert.Equal("田中", Class_Renamed(2).strZoku3)
        Assert.True(main.Enabled)
    End Sub

    ' エクセル出力ファイルからの簡単設定 with a subject file whose second line has a colour that is
    ' not a number: the broken file is reported, and the subject tables still reach every subject
    ' read.
    <Fact>
    Public Sub TextFileWizardSizesTheSubjectTablesAfterABrokenLine()
        gintJyugyo = 0
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "set_lesson_" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, "国語,国語" & vbCrLf & "理科,理科,,,,理科室,,赤" & vbCrLf)
        Dim wiz As frmSetteiWZ1a = NordaLix.My.Forms.frmSetteiWZ1a
        Dim boxes As List(Of String)
        Try
            boxes = AnswerBoxes(DialogResult.No,
                Sub() WhenShown(wiz, Sub()
                                         wiz.ChkLesson.CheckState = CheckState.Checked
                                         wiz.TextCSVFile(1).Text = file
                                         wiz.ComTUGI(2).Select()
                                         wiz.ComTUGI(2).PerformClick()
                                     End Sub, Sub() main.menuKantanE.PerformClick()))
        Finally
            IO.File.Delete(file)
        End Try
        Assert.Contains(boxes, Function(b) b.Contains("ファイルの内容が壊れています"))
        Assert.Equal({"国語", "理科"}, {Lesson(1).strName, Lesson(2).strName})
        Assert.True(UBound(InLesson) > gintLesson AndAlso UBound(InLesson2) > gintLesson)
    End Sub

    ' 既存の時間割ファイルからの簡単設定: a missing file is reported; another timetable's classes and
    ' teachers (Japanese names in Shift-JIS, as the program writes .ide) replace the current ones, its
    ' rooms and subjects are left out.
    <Fact>
    Public Sub TimetableFileWizardTakesNamesOfAnotherTimetable()
        gintJyugyo = 0
        Dim wiz As frmSetteiWZ1b = NordaLix.My.Forms.frmSetteiWZ1b
        Dim pick = Sub(file As String) WhenShown(wiz, Sub()
                                                          wiz.ChkClass.CheckState = CheckState.Checked
                                                          wiz.ChkTeach.CheckState = CheckState.Checked
                                                          wiz.TextCSVFile(0).Text = DataFile(file)
                                                          wiz.TextCSVFile(2).Text = DataFile(file)
                                                          wiz.ComTUGI(2).Select()
                                                          wiz.ComTUGI(2).PerformClick()
                                                          If wiz.Visible Then wiz.ComMae(0).PerformClick()
                                                      End Sub, Sub() main.menuKantanJK.PerformClick())
        Dim boxes = AnswerBoxes(DialogResult.No, Sub() pick("set_none.ide"))
        Assert.StartsWith("指定された時間割ファイルは、存在しないか", boxes(0))
        Assert.DoesNotContain("指定されたファイルが見つかりません。", boxes)
        AnswerBoxes(DialogResult.No, Sub() pick("set_names.ide"))
        Assert.Equal({"3年1組", "普通教室", "国語", "小林", "中村"}, {Trim(Class_Renamed(1).strName), Trim(Room(1).strName), Trim(Lesson(1).strName), Trim(Teach(1).strName), Trim(Teach(2).strName)})
        Assert.Equal({1, 1, 1, 2}, {gintClass, gintRoom, gintLesson, gintTeach})
        Assert.True(main.Enabled)
    End Sub

    ' 詳細な簡単設定 and 既存の時間割ファイルからの簡単設定 closed from the title bar, the question
    ' answered Cancel: the wizard stays shown and asks again at the next close; its Cancel button
    ' then ends it and frees the main window.
    <Fact>
    Public Sub NameWizardsStayShownWhenTheirCloseIsCancelled()
        gintJyugyo = 0
        For Each pick In {(CType(NordaLix.My.Forms.frmSetteiWZ, Form), main.menuKantan), (NordaLix.My.Forms.frmSetteiWZ1b, main.menuKantanJK)}
            Dim w As Form = pick.Item1
            Dim shown As New List(Of Boolean)
            Dim boxes = AnswerBoxes(DialogResult.Cancel,
                Sub() WhenShown(w, Sub()
                                       For i = 1 To 2 : w.Close() : shown.Add(w.Visible) : Next
                                       CObj(w).ComMae(0).PerformClick()
                                   End Sub, Sub() pick.Item2.PerformClick()))
            Assert.Equal({True, True}, shown)
            Assert.Equal({"簡単設定の内容を有効にして終了しますか", "簡単設定の内容を有効にして終了しますか"}, boxes)
            Assert.True(main.Enabled)
        Next
    End Sub

    ' 直接入力して設定: a class typed into a new row of the class grid is applied with the other grids.
    <Fact>
    Public Sub DirectEntryAppliesTheNamesTypedInTheGrids()
        Dim grid As frmTsuika = Nothing
        AnswerBoxes(DialogResult.OK, Sub()
                                         CallHandler(main, "menuKantanDE_Click")
                                         Application.DoEvents()
                                         grid = main.MdiChildren.OfType(Of frmTsuika).Single()
                                     End Sub)
        ' [行追加] adds a row to the grid of the tab shown.
        grid.gyoTsuika.PerformClick()
        grid.DGVclass.Rows(1).Cells(1).Value = "1年2組"
        Dim boxes = AnswerBoxes(DialogResult.OK, Sub() grid.BtnReplace.PerformClick())
        Assert.Equal("正しく適用されました。", boxes.Last())
        Assert.Equal({2, 1}, {gintClass, gintRoom})
        Assert.Equal({"1年1組", "1年2組", "普通教室"}, {Class_Renamed(1).strName, Class_Renamed(2).strName, Room(1).strName})
        ' The class count changed: the lesson loses its class and period, keeps its subject.
        Assert.Equal({0, 1, 0}, {JUGYO(1).CRLT.intC, JUGYO(1).CRLT.intL, CInt(JUGYO(1).JYU.intDnum(1))})
    End Sub

    ' 行事の簡単設定 belongs to the SchoolPack edition: with gintUsers = 1 it stays hidden when the menu
    ' opens.
    <Fact>
    Public Sub EventWizardStaysHiddenInThisEdition()
        AnswerBoxes(DialogResult.OK, Sub() main.menuSettei.ShowDropDown())
        Try
            Assert.False(main.menuKantanG.Available)
            Assert.True(main.menuKantanK.Available)
        Finally
            main.menuSettei.HideDropDown()
        End Try
    End Sub

    ' 試験時間割の作成: each year gets an exam class and room, the file takes the exam name and the
    ' exam view opens.
    <Fact>
    Public Sub ExamTimetableAddsAnExamClassForEachYear()
        gintUpdateFlg = 0
        Class_Renamed(1).strZoku1 = gstrNEN(1)
        AnswerBoxes(DialogResult.OK, Sub()
                                         main.menuKantanT_Click(Nothing, EventArgs.Empty)
                                         NordaLix.My.Forms.frmsinki._Command1_0.PerformClick()
                                         Application.DoEvents()
                                     End Sub)
        Assert.Equal("試験時間割.ide", gstrDataFileName)
        Assert.Equal({2, 2}, {gintClass, gintRoom})
        Assert.Equal({"１年試験時間割", "１年試験時間割"}, {Class_Renamed(2).strName, Room(2).strName})
        ' Closing the exam view goes on to the choice of supervising teachers.
        Dim exam As frmTestV = main.MdiChildren.OfType(Of frmTestV).Single()
        Dim sel As frmTTeachSEL = NordaLix.My.Forms.frmTTeachSEL
        Dim asked As Boolean
        AnswerBoxes(DialogResult.OK, Sub() WhenShown(sel, Sub()
                                                               asked = True
                                                               sel.Close()
                                                           End Sub, Sub() exam.Close()))
        Assert.True(asked)
    End Sub

    ' 試験時間割の作成 on to its supervisors: every teacher (全選択) for one exam class, not limited to
    ' their own year. Each open period of the class gets one supervisor, also after every teacher
    ' has had the class once.
    <Fact>
    Public Sub ExamSupervisorsFillEveryPeriodOfOneClass()
        OpenAllPeriods()
        gintUpdateFlg = 0
        Class_Renamed(1).strZoku1 = gstrNEN(1)
        AnswerBoxes(DialogResult.OK, Sub()
                                         main.menuKantanT.PerformClick()
                                         NordaLix.My.Forms.frmsinki._Command1_0.PerformClick()
                                         Application.DoEvents()
                                     End Sub)
        Dim exam As frmTestV = main.MdiChildren.OfType(Of frmTestV).Single()
        Dim teachers As frmTTeachSEL = NordaLix.My.Forms.frmTTeachSEL
        Dim classes As frmTClassSEL = NordaLix.My.Forms.frmTClassSEL
        Dim before As Integer = gintJyugyo
        ' A search that never ends is let go after 10 s (the watch keeps clearing the class that
        ' the teachers remember), so the test fails instead of hanging.
        Dim done As New Threading.ManualResetEvent(False)
        Dim hung As Boolean
        Dim watch As New Threading.Thread(Sub()
                                              If done.WaitOne(10000) Then Exit Sub
                                              hung = True
                                              Do
                                                  Dim remembered = prin.WKintPrnOptTeach
                                                  For t = 0 To remembered.Length - 1 : remembered(t).iJUN = 0 : Next
                                              Loop Until done.WaitOne(1)
                                          End Sub)
        watch.Start()
        Try
            AnswerBoxes(DialogResult.OK, Sub() WhenLoaded(teachers, Sub()
                                                                        teachers._comSenPrn1_2.PerformClick()
                                                                        WhenLoaded(classes, Sub()
                                                                                                classes.CheckNCG.CheckState = CheckState.Unchecked
                                                                                                classes._comSenPrn1_3.PerformClick()
                                                                                                classes.chkSenPrn3(2).CheckState = CheckState.Checked
                                                                                                classes._comSenPrn1_0.PerformClick()
                                                                                            End Sub, Sub() teachers._comSenPrn1_0.PerformClick())
                                                                    End Sub, Sub() exam.Close()))
        Finally
            done.Set()
            watch.Join()
        End Try
        Assert.False(hung, "the supervisor search did not end")
        Dim open As Integer = (From d In Enumerable.Range(1, gintDay), h In Enumerable.Range(1, gintHour)
                               Where (gintKihon.iNM(d, h) = 1 Or gintKihon.iNM(d, h) = 9) And Class_Renamed(2).iOPT.iNM(d, h) = 1).Count()
        Assert.True(open > gintTeach)
        Assert.Equal(open, gintJyugyo - before)
        Assert.All(Enumerable.Range(before + 1, open), Sub(j) Assert.Equal({"試験監督", "2"}, {JUGYO(j).strName, CStr(JUGYO(j).CRLT.intC)}))
    End Sub

    ' 年度変更（持ち上がり）: the top year goes, the others move up with their names, and the asked
    ' number of new first-year classes comes in front; the lessons follow their classes.
    <Fact>
    Public Sub YearChangeMovesTheClassesUpAYear()
        main.menuClass_Click(Nothing, EventArgs.Empty)
        NordaLix.My.Forms.frmClassA.Command2_Click(Nothing, EventArgs.Empty)
        Class_Renamed(2).strName = "3年1組"
        Class_Renamed(1).strZoku1 = gstrNEN(1)
        Class_Renamed(2).strZoku1 = gstrNEN(3)
        Dim boxes As List(Of String) = Nothing
        AnswerInput("2", Sub() boxes = AnswerBoxes(DialogResult.No, Sub() main.menuKantanN_Click(Nothing, EventArgs.Empty)))
        Assert.Equal("年度変更（持ち上がり）の設定を終わりました。", boxes.Last())
        Assert.Equal(3, gintClass)
        Assert.Equal({"1年１", "1年２", "2年1組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName, Class_Renamed(3).strName})
        Assert.Equal(gstrNEN(2), Class_Renamed(3).strZoku1)
        Assert.Equal(3, JUGYO(1).CRLT.intC)
    End Sub

    ' 年度変更 with a number of new classes typed as a word: the job stops with nothing changed and
    ' no error, and undo recording, held off during the job, is on again.
    <Fact>
    Public Sub YearChangeStopsOnAClassCountThatIsNoNumber()
        Class_Renamed(1).strZoku1 = gstrNEN(1)
        Dim names = Enumerable.Range(1, gintClass).Select(Function(i) Class_Renamed(i).strName).ToArray()
        AnswerInput("二", Sub() AnswerBoxes(DialogResult.No, Sub() main.menuKantanN.PerformClick()))
        Assert.Equal(names, Enumerable.Range(1, gintClass).Select(Function(i) Class_Renamed(i).strName))
        Assert.Equal(gstrNEN(1), Class_Renamed(1).strZoku1)
        Assert.Equal(2, gintItteFLG)
    End Sub

    ' 基本設定変更: a third day is added and the name changed; the placed lesson stays and every
    ' class takes the new grid.
    <Fact>
    Public Sub BaseSettingsChangeAddsADay()
        OpenAllPeriods()
        AnswerBoxes(DialogResult.OK, Sub()
                                         main.menuJName_Click(Nothing, EventArgs.Empty)
                                         Dim f As frmsinki = NordaLix.My.Forms.frmsinki
                                         f._Text1_1.Text = "変更後"
                                         f._Text2_0.Text = "3"
                                         LeaveBox(f._Text2_0)
                                         f._Command1_0.PerformClick()
                                         Application.DoEvents()
                                     End Sub)
        Assert.Equal(3, gintDay)
        Assert.Equal("変更後", gstrJName)
        ' The new day starts closed until its periods are clicked open; the classes follow the grid.
        Assert.Equal({1, 0}, {gintKihon.iNM(2, 2), gintKihon.iNM(3, 1)})
        Assert.Equal({1, 0}, {Class_Renamed(1).iOPT.iNM(2, 2), Class_Renamed(1).iOPT.iNM(3, 1)})
        Assert.Equal({1, 1}, {CInt(JUGYO(1).JYU.intDnum(1)), CInt(JUGYO(1).JYU.intHnum(1))})
    End Sub

    ' 基本設定変更 with only 高専 ticked: a subject added next shows the level 高専 in its details.
    <Fact>
    Public Sub TechnicalCollegeLevelOfTheBaseSettingsShowsOnANewSubject()
        AnswerBoxes(DialogResult.OK, Sub()
                                         main.menuJName_Click(Nothing, EventArgs.Empty)
                                         Dim f As frmsinki = NordaLix.My.Forms.frmsinki
                                         For Each c In {f._Check1_0, f._Check1_1, f._Check1_2, f._Check1_3, f._Check1_4}
                                             c.CheckState = If(c Is f._Check1_3, CheckState.Checked, CheckState.Unchecked)
                                         Next
                                         f._Command1_0.PerformClick()
                                         Application.DoEvents()
                                     End Sub)
        main.menuLesson_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmLessonA = NordaLix.My.Forms.frmLessonA
        tiles.Command2_Click(Nothing, EventArgs.Empty)
        tiles.Picture1_DoubleClick(tiles.Picture1(2), EventArgs.Empty)
        Assert.True(main.MdiChildren.OfType(Of frmLessonS).Single()._OptGaku_3.Checked)
    End Sub

    ' 時間割名変更
    <Fact>
    Public Sub TimetableNameChanges()
        main.menuJName2_Click(Nothing, EventArgs.Empty)
        Dim f As frmJName = NordaLix.My.Forms.frmJName
        Assert.Equal(gstrJName, f.Text1.Text)
        f.Text1.Text = "二学期"
        f._Command1_1.PerformClick()
        Assert.Equal("二学期", gstrJName)
    End Sub

    ' 詳細表示の設定 and the display modes: an open subject view hides its top part and switches to
    ' correction mode, and back.
    <Fact>
    Public Sub DisplayModesChangeTheOpenViews()
        main.menuLesson_Click(Nothing, EventArgs.Empty)
        NordaLix.My.Forms.frmLessonA.Picture1_DoubleClick(New PictureBox With {.Tag = 1}, EventArgs.Empty)
        Dim view As frmLessonS = main.MdiChildren.OfType(Of frmLessonS).Single()
        main.menuLock2_Click(Nothing, EventArgs.Empty)
        Assert.Equal(10, Lesson(1).iLock)
        Assert.False(view._txtName_0.Visible)
        main.menuZen22_Click(Nothing, EventArgs.Empty)
        Assert.Equal(11, Lesson(1).iLock)
        Assert.True(view.Frame3.Visible)
        main.menuUnlock_Click(Nothing, EventArgs.Empty)
        Assert.True(view._txtName_0.Visible)
        main.menuZen1_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, Lesson(1).iLock)
        Assert.True(view.Frame2.Visible)
    End Sub

    ' 授業の簡単設定 with lessons already there: 追加 keeps them, the list is read from a file (one
    ' with a blank line and a line of one field is read first, not reported as corrupt) and its rows
    ' become lessons; an unknown subject and teacher are added.
    <Fact>
    Public Sub LessonWizardAddsTheLessonsOfAFile()
        Dim choice As frmSetteiWZ2a = NordaLix.My.Forms.frmSetteiWZ2a
        Dim wiz As frmSetteiWZ2 = NordaLix.My.Forms.frmSetteiWZ2
        Dim row As Object = Nothing
        Dim boxes = AnswerBoxes(DialogResult.OK,
            Sub() WhenShown(choice, Sub()
                                        choice._Option1_1.Checked = True
                                        WhenShown(wiz, Sub()
                                                           ChooseFile(main.CmnDialogOpen, DataFile("set_wrong.idx"), Sub() wiz.Command3.PerformClick())
                                                           ChooseFile(main.CmnDialogOpen, DataFile("set_lessons.idx"), Sub() wiz.Command3.PerformClick())
                                                           row = wiz.grdJyu.Item(0, 1).Value
                                                           wiz.Command1.PerformClick()
                                                       End Sub, Sub() choice.Command1.PerformClick())
                                    End Sub, Sub() main.menuKantanJ_Click(Nothing, EventArgs.Empty)))
        Assert.DoesNotContain("授業設定データファイルが読み込めません。ファイルの内容が壊れているか、違う形式のファイルが指定されています", boxes)
        Assert.Equal("数学", row)
        Assert.Equal({"数学", "佐藤"}, {Lesson(2).strName, Teach(2).strName})
        Assert.Equal(2, gintJyugyo)
        Assert.Equal("国語", JUGYO(1).strName)
        Assert.Equal({1, 2, 2, 2}, {JUGYO(2).CRLT.intC, JUGYO(2).CRLT.intL, JUGYO(2).CRLT.intT, JUGYO(2).JYU.numMAX})
    End Sub

    ' 授業の簡単設定 on a fresh start (nothing has sized the units per subject yet), on
    ' Data/ai_small.ide with its lessons taken away: 追加 with 山田 and 佐藤, 国語 and 数学 with 4 and 2
    ' units typed, both classes of 1年, then 完了; each class takes its own room. Then the wizard again
    ' in the same session through 削除してやり直す: 鈴木 with 数学 of 5 units replaces them.
    <Fact>
    Public Sub LessonWizardMakesTheLessonsChosenAndAgainInTheSameSession()
        OpenIde("ai_small.ide")
        gintJyugyo = 0 : gintSJyugyo = 0
        gintKTANI = Nothing   ' as the program starts
        Dim choice As frmSetteiWZ2a = NordaLix.My.Forms.frmSetteiWZ2a
        Dim wiz As frmSetteiWZ2 = NordaLix.My.Forms.frmSetteiWZ2
        Dim teachSel As frmKTeachSEL = NordaLix.My.Forms.frmKTeachSEL
        Dim subj As frmKLessonSEL = NordaLix.My.Forms.frmKLessonSEL
        Dim cls As frmKClassSEL = NordaLix.My.Forms.frmKClassSEL
        ' In the open wizard: 追加, the teachers, the subjects with their units, every class, 完了.
        Dim add = Sub(teachers As Integer(), subjects As Integer(), units As String())
                      WhenLoaded(teachSel, Sub()
                                               For Each t In teachers : teachSel.chkSenPrn1(t).CheckState = CheckState.Checked : Next
                                               WhenLoaded(subj, Sub()
                                                                    For i = 0 To subjects.Length - 1
                                                                        AnswerInput(units(i), Sub() subj.chkSenPrn1(subjects(i)).CheckState = CheckState.Checked)
                                                                    Next
                                                                    WhenLoaded(cls, Sub()
                                                                                        For c = 1 To gintClass : cls.chkSenPrn1(c).CheckState = CheckState.Checked : Next
                                                                                        cls._comSenPrn1_0.PerformClick()
                                                                                    End Sub, Sub() subj._comSenPrn1_0.PerformClick())
                                                                End Sub, Sub() teachSel._comSenPrn1_0.PerformClick())
                                           End Sub, Sub() wiz.Command2.PerformClick())
                      wiz.Command1.PerformClick()
                  End Sub
        ' Each lesson as class, room, subject, teacher and units.
        Dim lessons = Function() Enumerable.Range(1, gintJyugyo).Select(Function(j) {Trim(Class_Renamed(JUGYO(j).CRLT.intC).strName), Trim(Room(JUGYO(j).CRLT.intR).strName),
                                                                              Trim(Lesson(JUGYO(j).CRLT.intL).strName), Trim(Teach(JUGYO(j).CRLT.intT).strName), CStr(JUGYO(j).JYU.numMAX)}).ToArray()
        AnswerBoxes(DialogResult.OK, Sub() WhenShown(wiz, Sub() add({1, 2}, {1, 2}, {"4", "2"}), Sub() main.menuKantanJ.PerformClick()))
        Assert.Equal({({"1年1組", "1組教室", "国語", "山田", "4"}), ({"1年2組", "2組教室", "国語", "山田", "4"}), ({"1年1組", "1組教室", "数学", "佐藤", "2"}), ({"1年2組", "2組教室", "数学", "佐藤", "2"})}, lessons())
        Dim boxes = AnswerBoxes(DialogResult.OK,
            Sub() WhenShown(choice, Sub()
                                        choice._Option1_0.Checked = True
                                        WhenShown(wiz, Sub() add({3}, {2}, {"5"}), Sub() choice.Command1.PerformClick())
                                    End Sub, Sub() main.menuKantanJ.PerformClick()))
        Assert.Contains("授業と選択・合同・展開・ＴＴ授業の内容を削除しました", boxes)
        Assert.Equal({({"1年1組", "1組教室", "数学", "鈴木", "5"}), ({"1年2組", "2組教室", "数学", "鈴木", "5"})}, lessons())
    End Sub

    ' 会議の簡単設定: a meeting is added as a selective lesson, named in frmSName, with the teacher
    ' chosen next; the steps after it make and tick a subject and a class of the meeting's name and
    ' a meeting room.
    <Fact>
    Public Sub MeetingIsAddedAsASelectiveLesson()
        Dim naming As frmSName = NordaLix.My.Forms.frmSName
        Dim teach As frmSTeachSEL = NordaLix.My.Forms.frmSTeachSEL
        Dim subj As frmSLessonSEL = NordaLix.My.Forms.frmSLessonSEL
        Dim cls As frmSClassSEL = NordaLix.My.Forms.frmSClassSEL
        ' 参照 left ticked by an earlier use of the naming dialog is not carried into the meeting.
        naming.Check1.CheckState = CheckState.Checked
        ' Each step's Load ends by ticking what it made for the meeting.
        Dim classStep = Sub() WhenLoaded(cls, Sub() cls._comSenPrn1_0.PerformClick(), Sub() subj._comSenPrn1_0.PerformClick())
        Dim lessonStep = Sub() WhenLoaded(subj, classStep, Sub() teach._comSenPrn1_0.PerformClick())
        Dim teachStep = Sub() WhenLoaded(teach, Sub()
                                                   teach.chkSenPrn3(1).CheckState = CheckState.Checked
                                                   lessonStep()
                                               End Sub, Sub() naming._Command1_1.PerformClick())
        Dim texts = AnswerBoxes(DialogResult.OK,
            Sub() WhenLoaded(naming, Sub()
                                        naming._TextName_0.Text = "職員会議"
                                        teachStep()
                                    End Sub, Sub() main.menuKantanK_Click(Nothing, EventArgs.Empty)))
        Assert.Equal("会議を選択授業として登録します", texts(0))
        Assert.StartsWith("会議を登録しました。", texts.Last())
        Assert.Equal({"職員会議", "職員会議", "会議室"}, {Lesson(2).strName, Class_Renamed(2).strName, Room(2).strName})
        Assert.Equal(1, gintSJyugyo)
        With Sentaku(1)
            Assert.Equal({"職員会議", "会議"}, {Trim(.strName), Trim(.JName(0))})
            Assert.Equal({1, 2, 2, 2, 1}, {.CRLT(1).intT, .CRLT(1).intL, .CRLT(1).intC, .CRLT(1).intR, .JYU.numMAX})
        End With
    End Sub

    ' The class tiles' menu (popupClass): insert a blank class before the first, copy a class and
    ' insert the copy, cut one, delete one, and open the details of one; the lessons follow the
    ' renumbering.
    <Fact>
    Public Sub ClassTileMenuInsertsCopiesCutsDeletesAndOpens()
        main.menuClass_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmClassA = NordaLix.My.Forms.frmClassA
        Dim menu = Sub(index As Integer, item As ToolStripMenuItem)
                       tiles.Picture1_MouseUp(tiles.Picture1(index), New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
                       item.PerformClick()
                       main.popupClass.Close()
                   End Sub
        menu(1, main.popCINS)
        Assert.Equal({"新規", "1年1組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intC)
        menu(2, main.popCCOPY)
        menu(1, main.popCINS)
        Assert.Equal(3, gintClass)
        Assert.Equal({"1年1組", "新規", "1年1組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName, Class_Renamed(3).strName})
        menu(2, main.popCCUT)
        Assert.Equal(2, gintClass)
        Assert.True(main.popCPASTE.Enabled)
        menu(1, main.popCDEL)
        Assert.Equal(1, gintClass)
        Assert.Equal("1年1組", Class_Renamed(1).strName)
        menu(1, main.popCOPEN)
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmClassS" AndAlso Val(CObj(f).lblClass.Text) = 1)
    End Sub

    ' The class tiles' menu on Data/class_tiles.ide (2年A組 with 国語, 2年B組 with 数学): insert
    ' before 2年A組, copy it and paste it over the new class (a first paste after コピー brings the
    ' class as it is), cut 2年B組, delete the pasted one. 数学 loses its cut class, 国語 keeps its own.
    <Fact>
    Public Sub ClassTileMenuPastesACopyThenCutsAndDeletesWithTheLessonsKept()
        OpenIde("class_tiles.ide")
        main.menuClass_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmClassA = NordaLix.My.Forms.frmClassA
        Dim names = Function() Enumerable.Range(1, gintClass).Select(Function(i) Trim(Class_Renamed(i).strName)).ToArray()
        TileMenu(tiles, 1, main.popupClass, main.popCINS)
        TileMenu(tiles, 2, main.popupClass, main.popCCOPY)
        TileMenu(tiles, 1, main.popupClass, main.popCPASTE)
        Assert.Equal({"2年A組", "2年A組", "2年B組"}, names())
        Assert.Equal({2, 3}, {JUGYO(1).CRLT.intC, JUGYO(2).CRLT.intC})
        TileMenu(tiles, 3, main.popupClass, main.popCCUT)
        TileMenu(tiles, 1, main.popupClass, main.popCDEL)
        Assert.Equal({"2年A組"}, names())
        Assert.Equal({1, 0}, {JUGYO(1).CRLT.intC, JUGYO(2).CRLT.intC})
    End Sub

    ' Deleting 2年A組 on Data/class_tiles.ide renumbers 2年B組 to 1; a teacher whose homeroom it is
    ' follows it to 1.
    <Fact>
    Public Sub ClassTileDeleteKeepsTheHomeroomOfTheLastClass()
        OpenIde("class_tiles.ide")
        Teach(1).intRoom = 2
        main.menuClass_Click(Nothing, EventArgs.Empty)
        TileMenu(NordaLix.My.Forms.frmClassA, 1, main.popupClass, main.popCDEL)
        Assert.Equal({1, 1}, {gintClass, Teach(1).intRoom})
    End Sub

    ' Raises a box's Leave event, as moving the focus away does.
    Private Shared Sub LeaveBox(ByVal box As Control)
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {EventArgs.Empty})
    End Sub

    ' Right-clicks tile index of a tile window and runs item of the menu that opens; the item asks
    ' nothing (a failing undo record would ask about memory).
    Private Sub TileMenu(ByVal tiles As Form, ByVal index As Integer, ByVal menu As ContextMenuStrip, ByVal item As ToolStripMenuItem)
        Dim tile As PictureBox = CObj(tiles).Picture1(index)
        tiles.GetType().GetMethod("Picture1_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(tiles, New Object() {tile, New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0)})
        Dim boxes = AnswerBoxes(DialogResult.Cancel, Sub() item.PerformClick())
        menu.Close()
        Assert.Empty(boxes)
    End Sub

    ' 教室: a room added on the tiles is named in its details, sorted first, and the names of a text
    ' file are added (an empty or missing file name is refused first, a room already there is not
    ' doubled).
    <Fact>
    Public Sub RoomTilesAddRenameSortAndAddNamesOfAFile()
        main.menuRoom_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmRoomA = NordaLix.My.Forms.frmRoomA
        tiles.Command2_Click(Nothing, EventArgs.Empty)
        tiles.Picture1_DoubleClick(tiles.Picture1(2), EventArgs.Empty)
        Dim detail As frmRoomS = main.MdiChildren.OfType(Of frmRoomS).Single()
        detail._txtName_0.Text = "理科室"
        LeaveBox(detail._txtName_0)
        Assert.Equal({"理科室", "理科室"}, {Room(2).strName, Room(2).strName1})
        Dim sort As frmRSort = NordaLix.My.Forms.frmRSort
        WhenShown(sort, Sub()
                            sort.chkSenPrn3(2).CheckState = CheckState.Checked
                            sort._comSenPrn3_0.PerformClick()
                        End Sub, Sub() CallHandler(tiles, "Command4_Click"))
        Assert.Equal({"理科室", "普通教室"}, {Room(1).strName, Room(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intR)
        Dim names As frmMeisyoAdd = NordaLix.My.Forms.frmMeisyoAdd
        Dim stayed As Boolean
        Dim boxes = AnswerBoxes(DialogResult.OK, Sub() WhenShown(names, Sub()
                                                                            names._OptClass_2.Checked = True
                                                                            names._ComTUGI_0.PerformClick()
                                                                            names.TextCSVFile.Text = DataFile("set_none.csv")
                                                                            names._ComTUGI_0.Select()
                                                                            names._ComTUGI_0.PerformClick()
                                                                            stayed = names.Visible
                                                                            names.TextCSVFile.Text = DataFile("set_room.csv")
                                                                            names._ComTUGI_0.PerformClick()
                                                                        End Sub, Sub() CallHandler(tiles, "Command5_Click")))
        Assert.True(stayed)
        Assert.Equal("読み込むテキストファイルを指定してください。", boxes(0))
        Assert.StartsWith("指定されたテキストデータファイルは、存在しないか", boxes(1))
        Assert.Equal(2, boxes.Count)
        Assert.Equal(3, gintRoom)
        Assert.Equal("音楽室", Room(3).strName)
        Assert.True(main.Enabled)
    End Sub

    ' The room tiles' menu (popupRoom).
    <Fact>
    Public Sub RoomTileMenuInsertsCopiesPastesCutsDeletesAndOpens()
        main.menuRoom_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmRoomA = NordaLix.My.Forms.frmRoomA
        TileMenu(tiles, 1, main.popupRoom, main.popRINS)
        Assert.Equal({"新規", "普通教室"}, {Room(1).strName, Room(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intR)
        TileMenu(tiles, 2, main.popupRoom, main.popRCOPY)
        TileMenu(tiles, 1, main.popupRoom, main.popRINS)
        Assert.Equal({"普通教室", "新規", "普通教室"}, {Room(1).strName, Room(2).strName, Room(3).strName})
        TileMenu(tiles, 2, main.popupRoom, main.popRCUT)
        Assert.Equal({2, 1}, {gintRoom, If(main.popRPASTE.Enabled, 1, 0)})
        TileMenu(tiles, 1, main.popupRoom, main.popRPASTE)
        Assert.Equal("新規", Room(1).strName)
        TileMenu(tiles, 1, main.popupRoom, main.popRDEL)
        Assert.Equal(1, gintRoom)
        Assert.Equal("普通教室", Room(1).strName)
        TileMenu(tiles, 1, main.popupRoom, main.popROPEN)
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmRoomS" AndAlso Val(CObj(f).lblRoom.Text) = 1)
    End Sub

    ' 科目: a subject added on the tiles is named in its details, sorted first, given an option for
    ' the ticked subjects, and found by name.
    <Fact>
    Public Sub SubjectTilesAddRenameSortSetAnOptionAndFind()
        main.menuLesson_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmLessonA = NordaLix.My.Forms.frmLessonA
        tiles.Command2_Click(Nothing, EventArgs.Empty)
        tiles.Picture1_DoubleClick(tiles.Picture1(2), EventArgs.Empty)
        Dim detail As frmLessonS = main.MdiChildren.OfType(Of frmLessonS).Single()
        detail._txtName_0.Text = "数学"
        LeaveBox(detail._txtName_0)
        Assert.Equal("数学", Lesson(2).strName)
        Dim sort As frmLSort = NordaLix.My.Forms.frmLSort
        WhenShown(sort, Sub()
                            sort.chkSenPrn3(2).CheckState = CheckState.Checked
                            sort._comSenPrn3_0.PerformClick()
                        End Sub, Sub() CallHandler(tiles, "Command4_Click"))
        Assert.Equal({"数学", "国語"}, {Lesson(1).strName, Lesson(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intL)
        Dim sel As frmLessonOPTSel = NordaLix.My.Forms.frmLessonOPTSel
        Dim opt As frmLessonOPTSet = NordaLix.My.Forms.frmLessonOPTSet
        WhenShown(sel, Sub()
                           sel._selOpt_1.Checked = True
                           WhenShown(opt, Sub()
                                              opt.chkSenPrn1(2).CheckState = CheckState.Checked
                                              opt._comSenPrn1_0.PerformClick()
                                          End Sub, Sub() sel._comKekaNokori_0.PerformClick())
                       End Sub, Sub() CallHandler(tiles, "Command7_Click"))
        Assert.Equal({0, 1}, {Lesson(1).int2DayRun, Lesson(2).int2DayRun})
        detail.Close()
        AnswerInput("数", Sub() CallHandler(tiles, "Command6_Click"))
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmLessonS" AndAlso Val(CObj(f).lblLesson.Text) = 1)
    End Sub

    ' The subject tiles' menu (popupLesson).
    <Fact>
    Public Sub SubjectTileMenuInsertsCopiesPastesCutsDeletesAndOpens()
        main.menuLesson_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmLessonA = NordaLix.My.Forms.frmLessonA
        TileMenu(tiles, 1, main.popupLesson, main.popLINS)
        Assert.Equal({"新規", "国語"}, {Lesson(1).strName, Lesson(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intL)
        TileMenu(tiles, 2, main.popupLesson, main.popLCOPY)
        TileMenu(tiles, 1, main.popupLesson, main.popLINS)
        Assert.Equal({"国語", "新規", "国語"}, {Lesson(1).strName, Lesson(2).strName, Lesson(3).strName})
        TileMenu(tiles, 2, main.popupLesson, main.popLCUT)
        Assert.Equal(2, gintLesson)
        TileMenu(tiles, 1, main.popupLesson, main.popLPASTE)
        Assert.Equal("新規", Lesson(1).strName)
        TileMenu(tiles, 1, main.popupLesson, main.popLDEL)
        Assert.Equal(1, gintLesson)
        Assert.Equal("国語", Lesson(1).strName)
        TileMenu(tiles, 1, main.popupLesson, main.popLOPEN)
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmLessonS" AndAlso Val(CObj(f).lblLesson.Text) = 1)
    End Sub

    ' 先生: a teacher renamed in the details keeps the homeroom class, and the quick view of
    ' unavailable times marks a day for the teacher, all but its placed lesson, and clears it again.
    <Fact>
    Public Sub TeacherRenameAndUnavailableDayOfTheQuickView()
        Class_Renamed(1).strZoku3 = "山田"
        main.menuTeach_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmTeachA = NordaLix.My.Forms.frmTeachA
        tiles.Picture1_DoubleClick(tiles.Picture1(1), EventArgs.Empty)
        Dim detail As frmTeachS = main.MdiChildren.OfType(Of frmTeachS).Single()
        detail._txtName_0.Text = "山田太郎"
        Assert.Equal({"山田太郎", "山田太郎"}, {Trim(Teach(1).strName), Class_Renamed(1).strZoku3})
        tiles._Command3_4.PerformClick()
        Dim quick As frmTeachKA = main.MdiChildren.OfType(Of frmTeachKA).Single()
        Dim click = Sub() quick.GetType().GetMethod("Picture1_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(quick, New Object() {quick.Picture1(1), New MouseEventArgs(MouseButtons.Left, 1, 1, quick.Picture1(1).Height \ 2, 0)})
        click()
        Assert.Equal({0, 90}, {Teach(1).iOPT.iNM(1, 1), Teach(1).iOPT.iNM(1, 2)})
        click()
        Assert.Equal(0, Teach(1).iOPT.iNM(1, 2))
    End Sub

    ' 先生: renaming a teacher again renews the short names made from the longer old name, and a
    ' trailing space typed after the name is trimmed in one undo step.
    <Fact>
    Public Sub TeacherRenameRenewsTheShortNamesMadeFromTheOldName()
        main.menuTeach_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmTeachA = NordaLix.My.Forms.frmTeachA
        tiles.Picture1_DoubleClick(tiles.Picture1(1), EventArgs.Empty)
        Dim detail As frmTeachS = main.MdiChildren.OfType(Of frmTeachS).Single()
        detail._txtName_0.Text = "山田太郎先生"
        Assert.Equal("山田太郎", Trim(Teach(1).strName1))
        detail._txtName_0.Text = "佐藤花子先生"
        Assert.Equal({"佐藤花子先生", "佐藤花子"}, {Trim(Teach(1).strName), Trim(Teach(1).strName1)})
        ' A short name edited by hand stays.
        detail._txtName_1.Text = "さとう"
        Dim steps As Integer = TesuCNT
        detail._txtName_0.Text = "佐藤先生 "
        Assert.Equal({"佐藤先生", "さとう", CStr(steps + 1)}, {Trim(Teach(1).strName), Trim(Teach(1).strName1), CStr(TesuCNT)})
    End Sub

    ' 先生の詳細 with a single teacher: 前へ wraps round to that same teacher, and the window the
    ' user works in stays open.
    <Fact>
    Public Sub TeacherDetailsBackWithOneTeacherKeepsTheWindowOpen()
        main.menuTeach_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmTeachA = NordaLix.My.Forms.frmTeachA
        While gintTeach > 1 : TileMenu(tiles, gintTeach, main.popupTeach, main.popTDEL) : End While
        tiles.Picture1_DoubleClick(tiles.Picture1(1), EventArgs.Empty)
        Dim detail As frmTeachS = main.MdiChildren.OfType(Of frmTeachS).Single()
        detail.Command5.PerformClick()
        Application.DoEvents()
        Assert.False(detail.IsDisposed)
        Assert.Equal(1, CInt(Val(detail.LblTeach.Text)))
    End Sub

    ' The teacher tiles' menu (popupTeach).
    <Fact>
    Public Sub TeacherTileMenuInsertsCopiesPastesCutsDeletesAndOpens()
        main.menuTeach_Click(Nothing, EventArgs.Empty)
        Dim tiles As frmTeachA = NordaLix.My.Forms.frmTeachA
        TileMenu(tiles, 1, main.popupTeach, main.popTINS)
        Assert.Equal({"新規", "山田"}, {Teach(1).strName, Teach(2).strName})
        Assert.Equal(2, JUGYO(1).CRLT.intT)
        TileMenu(tiles, 2, main.popupTeach, main.popTCOPY)
        TileMenu(tiles, 1, main.popupTeach, main.popTINS)
        Assert.Equal({"山田", "新規", "山田"}, {Teach(1).strName, Teach(2).strName, Teach(3).strName})
        TileMenu(tiles, 2, main.popupTeach, main.popTCUT)
        Assert.Equal(2, gintTeach)
        TileMenu(tiles, 1, main.popupTeach, main.popTPASTE)
        Assert.Equal("新規", Teach(1).strName)
        TileMenu(tiles, 1, main.popupTeach, main.popTDEL)
        Assert.Equal(1, gintTeach)
        Assert.Equal("山田", Teach(1).strName)
        TileMenu(tiles, 1, main.popupTeach, main.popTOPEN)
        Assert.Contains(main.MdiChildren, Function(f) f.Name = "frmTeachS" AndAlso Val(CObj(f).lblTeach.Text) = 1)
    End Sub

    ' エクセル出力ファイルからの簡単設定 with a blank line in the class file and a space after the
    ' comma before a subject's room: no nameless class is made, and the subject gets its room.
    <Fact>
    Public Sub TextFileWizardSkipsABlankClassLineAndFindsASpacedRoom()
        gintJyugyo = 0
        Dim classes As String = IO.Path.Combine(IO.Path.GetTempPath(), "set_class_" & Guid.NewGuid().ToString("N") & ".csv")
        Dim lessons As String = IO.Path.ChangeExtension(classes, ".lesson.csv")
        IO.File.WriteAllText(classes, "1年,1年1組" & vbCrLf & vbCrLf & "1年,1年2組" & vbCrLf)
        IO.File.WriteAllText(lessons, "理科,理科,,,, 理科室" & vbCrLf)
        Dim wiz As frmSetteiWZ1a = NordaLix.My.Forms.frmSetteiWZ1a
        Try
            AnswerBoxes(DialogResult.No,
                Sub() WhenShown(wiz, Sub()
                                         wiz.ChkClass.CheckState = CheckState.Checked
                                         wiz.TextCSVFile(0).Text = classes
                                         wiz.ChkRoom.CheckState = CheckState.Checked
                                         wiz.TextCSVFile(3).Text = DataFile("set_room.csv")
                                         wiz.ChkLesson.CheckState = CheckState.Checked
                                         wiz.TextCSVFile(1).Text = lessons
                                         wiz.ComTUGI(2).Select()
                                         wiz.ComTUGI(2).PerformClick()
                                     End Sub, Sub() main.menuKantanE.PerformClick()))
        Finally
            ' The wizard keeps its choices: the next one starts without these files.
            wiz.ChkClass.CheckState = CheckState.Unchecked
            wiz.ChkRoom.CheckState = CheckState.Unchecked
            wiz.ChkLesson.CheckState = CheckState.Unchecked
            IO.File.Delete(classes)
            IO.File.Delete(lessons)
        End Try
        Assert.Equal({"1年1組", "1年2組"}, {Class_Renamed(1).strName, Class_Renamed(2).strName})
        Assert.Equal(2, gintClass)
        Assert.Equal("理科室", Room(Lesson(1).intRoom).strName)
    End Sub

End Class
