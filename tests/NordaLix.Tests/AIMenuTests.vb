Imports System.Reflection

' The 作成と手直し menu, the AI views with their context menus, and the window and help menus of
' mdi2019, on Data/ai_small.ide: 3 days x 3 periods; 1年1組 and 1年2組, each with its own room;
' subjects 国語 and 数学; teachers 山田, 佐藤 and 鈴木. Lessons: 1 1組国語 山田 x3 (the first fixed on
' 月1), 2 1組数学 佐藤 x2, 3 2組国語 山田 x3, 4 2組数学 鈴木 x3 (pieces 1-2 a double period); elective
' 1: 1組数学 佐藤 with 2組数学 鈴木, one piece. Only the fixed piece is placed. Under the default rules
' a class has a subject at most once a day (a double period counts once). Each test starts
' behind the trial check (AppHarness) and waits for a run as the program does: the run returns
' when frmMsg's timer ends it or nothing is left.
Public Class AIMenuTests
    Implements IDisposable

    Private ReadOnly Main As mdi2019

    Public Sub New()
        FreshOptions()
        OpenIde("ai_small.ide")
        Main = NordaLix.My.Forms.mdi2019
    End Sub

    ' The options as fiRegCheck reads them where none are saved (the harness skips the check,
    ' and other tests change them): option set 0, the placement rules, no mask, progress shown
    ' in the list during a run, 関連 listing classes and teachers.
    Private Shared Sub FreshOptions()
        gstrOptReg = "0"
        gintSIKO = 4 : gintABC = 0 : gintNoTndm = 0 : gintONAJI = 1 : gintONAJIJS = 0 : gintONAJIJSEN = 0
        gintOPTMAX = -5 : gintOPTREN = -4 : gintOPTRENBRK = 0 : gintOPTGOZEN = 0 : gintOPTYOKO = 0 : gintTCLSRen = 0
        gintOBIFLG = -4 : gintOSIDASI = 1 : gintOSIDASIRoom = 1 : gintTEIAN = 0 : gintOPTCHO = 0 : gintTryLIMIT = 0
        gintOPT1JKN = 0 : gintOPT1JKI = 1 : gintNIDOBI = 1 : gintTEIANV = 1 : gintSINTYOK = 1 : gintSEIGEN = 300
        gintMASK = fstriNMExpand("0") : gintTeachMASK = 0 : gintClassMASK = 0 : gintLessonMASK = 0 : gintSMASK = 0
        gintGuideMSG = 0 : gintGuideMSGB = 0 : gintSPv3 = 0 : gSPFlg = 0 : gSPFlg2 = 0
        TenaVFLGC = 1 : TenaVFLGR = 0 : TenaVFLGL = 0 : TenaVFLGT = 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
    End Sub

    ' Each placed piece as class, room, teacher, day and period, lessons and elective members
    ' alike (a member takes part in the pieces its flag marks ○).
    Private Shared Function Placements() As List(Of Integer())
        Dim list As New List(Of Integer())
        For j = 1 To gintJyugyo
            For k = 1 To JUGYO(j).JYU.numMAX
                If JUGYO(j).JYU.intDnum(k) > 0 Then list.Add({JUGYO(j).CRLT.intC, JUGYO(j).CRLT.intR, JUGYO(j).CRLT.intT, JUGYO(j).JYU.intDnum(k), JUGYO(j).JYU.intHnum(k)})
            Next
        Next
        For s = 1 To gintSJyugyo
            For k = 1 To Sentaku(s).JYU.numMAX
                If Sentaku(s).JYU.intDnum(k) = 0 Then Continue For
                For m = 1 To Sentaku(s).intCRLTMAX
                    If Sentaku(s).CRLT(m).jFlg(Sentaku(s).JYU.intJnum(k) - 1) = "○"c Then
                        list.Add({Sentaku(s).CRLT(m).intC, Sentaku(s).CRLT(m).intR, Sentaku(s).CRLT(m).intT, Sentaku(s).JYU.intDnum(k), Sentaku(s).JYU.intHnum(k)})
                    End If
                Next
            Next
        Next
        Return list
    End Function

    ' No class, room or teacher holds two pieces at one time, the double period sits in two
    ' periods of one day, and lesson 1 keeps its fixed 月1.
    Private Shared Sub AssertRulesHeld()
        Dim seen As New HashSet(Of String)
        For Each p In Placements()
            Assert.True(seen.Add("C" & p(0) & "@" & p(3) & p(4)), "class " & p(0) & " twice at " & p(3) & "," & p(4))
            Assert.True(seen.Add("R" & p(1) & "@" & p(3) & p(4)), "room " & p(1) & " twice at " & p(3) & "," & p(4))
            Assert.True(seen.Add("T" & p(2) & "@" & p(3) & p(4)), "teacher " & p(2) & " twice at " & p(3) & "," & p(4))
        Next
        If JUGYO(4).JYU.intDnum(1) > 0 Then
            Assert.Equal(JUGYO(4).JYU.intDnum(1), JUGYO(4).JYU.intDnum(2))
            Assert.Equal(JUGYO(4).JYU.intHnum(1) + 1, JUGYO(4).JYU.intHnum(2))
        End If
        Assert.Equal({1, 1, 20}, Piece(1, 1))
    End Sub

    ' Day, period and placement code of piece k of lesson j.
    Private Shared Function Piece(ByVal j As Integer, ByVal k As Integer) As Integer()
        Return {JUGYO(j).JYU.intDnum(k), JUGYO(j).JYU.intHnum(k), JUGYO(j).JYU.intHOPT(k)}
    End Function

    Private Shared Function Placed(ByVal j As Integer) As Integer
        Return Enumerable.Range(1, JUGYO(j).JYU.numMAX).Count(Function(k) JUGYO(j).JYU.intDnum(k) > 0)
    End Function

    ' Every piece placed as a finished run may leave it, the rules held, and the tables rebuilt as
    ' after any edit. A piece is day, period and code (10 single, 11/13 head and tail of a double
    ' period, +10 fixed; 30 an elective piece). 1組: 月1 国語, 月2 elective, 火1 国語, 火3 数学,
    ' 水1 数学, 水3 国語; 2組: 月2 elective, 月3 国語, 火1-2 数学, 火3 国語, 水1 数学, 水2 国語.
    Private Shared Sub PlaceAll()
        Dim spots = {"", "1 1 20,2 1 10,3 3 10", "2 3 10,3 1 10", "1 3 10,2 3 10,3 2 10", "2 1 11,2 2 13,3 1 10"}
        For j = 1 To 4
            Dim k = 0
            For Each s In spots(j).Split(","c)
                Dim v = s.Split(" "c)
                k += 1
                JUGYO(j).JYU.intDnum(k) = CInt(v(0)) : JUGYO(j).JYU.intHnum(k) = CInt(v(1)) : JUGYO(j).JYU.intHOPT(k) = CInt(v(2))
            Next
        Next
        Sentaku(1).JYU.intDnum(1) = 1 : Sentaku(1).JYU.intHnum(1) = 2 : Sentaku(1).JYU.intHOPT(1) = 30
        sJSSETALL(True)
        Assert.Equal(0, gintNOKORI)
    End Sub

    ' The time dialog a run asks first, answered with seconds.
    Private Shared Sub RunFor(ByVal seconds As Integer, ByVal job As Action)
        Dim ask = NordaLix.My.Forms.frmCName
        WhenShown(ask, Sub()
                           ask.txtLIMIT.Value = seconds
                           ask.comOK.PerformClick()
                       End Sub, job)
    End Sub

    ' The subject dialog of the subject-only runs, answered with subject l.
    Private Shared Sub OnSubject(ByVal l As Integer, ByVal job As Action)
        Dim sel = NordaLix.My.Forms.frmMLessonSEL
        WhenShown(sel, Sub()
                           sel.OptionLL(l).Checked = True
                           sel._comSenPrn1_0.PerformClick()
                       End Sub, job)
    End Sub

    ' Answers one of the pickers frmAIT/AIL/AIC/AIR: ticks the entries and goes on.
    Private Shared Sub Picking(ByVal dialog As Object, ByVal picks As Integer(), ByVal job As Action)
        WhenShown(dialog, Sub()
                              Dim boxes As CheckBox() = If(TypeOf dialog Is frmAIT, dialog.chkSenPrn1, dialog.chkSenPrn2)
                              For Each i In picks : boxes(i).Checked = True : Next
                              If TypeOf dialog Is frmAIT Then dialog._comSenPrn1_0.PerformClick() Else dialog._comSenPrn2_0.PerformClick()
                          End Sub, job)
    End Sub

    ' Names lessons through the four pickers in the order the menu asks them: the given teachers,
    ' then every subject, class and room.
    Private Shared Sub Naming(ByVal teachers As Integer(), ByVal job As Action)
        Dim f = NordaLix.My.Forms
        Picking(f.frmAIT, teachers, Sub() Picking(f.frmAIL, {1, 2}, Sub() Picking(f.frmAIC, {1, 2}, Sub() Picking(f.frmAIR, {1, 2}, job))))
    End Sub

    ' Names the elective in frmSChoicee.
    Private Shared Sub NamingElective(ByVal job As Action)
        Dim ch = NordaLix.My.Forms.frmSChoicee
        WhenShown(ch, Sub()
                          ch.chkSenPrn3(1).Checked = True
                          ch._comSenPrn3_0.PerformClick()
                      End Sub, job)
    End Sub

    Private Shared Function IsShown(ByVal name As String) As Boolean
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = name AndAlso f.Visible)
    End Function

    ' A right button press and release at x, y as the window system sends them to ctl.
    Private Shared Sub RightButton(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        Dim wnd = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim at As New IntPtr((y << 16) Or (x And &HFFFF))
        wnd.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H204, New IntPtr(2), at)})
        wnd.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H205, IntPtr.Zero, at)})
        Application.DoEvents()
    End Sub

    ' Right-clicks the grid of frmTenall2 (or of view) on row at day d, period h, wherever the
    ' grid is scrolled to; its menu opens on that piece.
    Private Shared Sub RightClick(ByVal row As Integer, ByVal d As Integer, ByVal h As Integer, Optional ByVal view As Object = Nothing)
        If view Is Nothing Then view = NordaLix.My.Forms.frmTenall2
        Dim slot As Integer = (d - 1) * gintHour + h - view.Xstart + 1
        RightButton(view.Pic1, CInt(view.Xdiff * (slot + 0.5)), CInt(view.Ydiff * (row - view.Ystart + 1.5)))
    End Sub

    ' ＡＩ一覧表示 with the rows showing the classes (row 1 is 1年1組) or the teachers.
    Private Sub ShowList(Optional ByVal teacherRows As Boolean = False)
        AnswerBoxes(DialogResult.OK, Sub() Main.menuITIRAN.PerformClick())
        NordaLix.My.Forms.frmTenall2.Option1(If(teacherRows, 0, 1)).Checked = True
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CreateFromStartPlacesWithinRulesAndShowsLeftPieces()
        ' 佐藤 is banned on 水: his three pieces are all 1組数学 (two lessons and the elective), and
        ' 月 and 火 hold one each, so one stays left when the five seconds run out.
        For h = 1 To 3 : Teach(2).iOPT.iNM(3, h) = 90 : Next
        Dim texts = AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main.menuSMake.PerformClick()))
        AssertRulesHeld()
        Assert.DoesNotContain(Placements(), Function(p) p(2) = 2 And p(3) = 3)
        Assert.Equal(1, gintNOKORI)
        ' The progress shows in the list during the run (the default), so the end only says so.
        Assert.Contains("指定時間になりましたので、時間割作成を中断しました。", texts)
        Assert.Contains("残り駒が、 1駒あります", NordaLix.My.Forms.fmLOG.Text1.Text)
        Assert.True(IsShown("frmTenall2"))
        Assert.True(IsShown("frmNOKORI"))
        Assert.Equal(1, NordaLix.My.Forms.frmNOKORI.grdNOKORI.RowCount)
        Assert.False(IsShown("frmMsg"))
        Assert.Equal(0, gintDAME)
        Assert.True(Main.MainMenu1.Enabled)
    End Sub

    <Fact>
    Public Sub BandRuleRunGoesPastAnLhrPeriod()
        ' 水3 is marked LHR (code 57) in the base settings, and the run first fixes each class's
        ' LHR there. The band rule is on (帯, one period) with 授業と選択授業を別の科目とする off,
        ' so every placed piece, the LHR ones too, is walked past. A run still going after 30 s is
        ' stuck in that walk: 水3 is then made a plain period, which lets the walk end.
        gintKihon.iNM(3, 3) = 57
        gintOBIFLG = 1 : gintNIDOBI = 0
        Dim stuck = False
        Using watch As New Threading.Timer(Sub()
                                              stuck = True
                                              gintKihon.iNM(3, 3) = 1
                                          End Sub, Nothing, 30000, Threading.Timeout.Infinite)
            AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main.menuSMake.PerformClick()))
        End Using
        Assert.False(stuck, "the run did not end")
        Dim lhr = Enumerable.Range(1, gintJyugyo).Where(Function(j) Trim(Lesson(JUGYO(j).CRLT.intL).strName) = "ＬＨＲ").ToList()
        Assert.Equal({1, 2}, lhr.Select(Function(j) JUGYO(j).CRLT.intC))
        For Each j In lhr : Assert.Equal({3, 3, 20}, Piece(j, 1)) : Next
        Assert.True(Main.MainMenu1.Enabled)
    End Sub

    <Fact>
    Public Sub CreateVariantsPlaceElectivesThenDoublePeriodsThenOnlyFixed()
        ' 確定＋選択+連続授業のみ: the elective and 2組数学's double period; the eight single pieces stay left.
        Dim texts = AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main._menuSMake2_3.PerformClick()))
        AssertRulesHeld()
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(2, Placed(4))
        Assert.Equal(0, JUGYO(4).JYU.intDnum(3))
        Assert.Equal(8, gintNOKORI)
        Assert.Contains("指定の駒入れを試行しました。", texts)
        Assert.True(IsShown("frmTenall2") And IsShown("frmNOKORI"))
        CloseChildren()
        ' 確定＋選択授業のみ: the pieces are taken off first, then only the elective goes in.
        texts = AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main._menuSMake2_2.PerformClick()))
        AssertRulesHeld()
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(0, Placed(4))
        Assert.Equal(9, gintNOKORI)
        Assert.Contains("時間割作成を完了しました。", texts)
        CloseChildren()
        ' 確定のみ asks no time: only the fixed piece stays.
        texts = AnswerBoxes(DialogResult.Yes, Sub() Main._menuSMake2_1.PerformClick())
        Assert.Equal(1, Placements().Count)
        Assert.Equal({1, 1, 20}, Piece(1, 1))
        Assert.Equal(10, gintNOKORI)
        Assert.Contains("時間割作成を完了しました。", texts)
        Assert.True(IsShown("frmTenall2") And IsShown("frmNOKORI"))
    End Sub

    <Fact>
    Public Sub DoublePeriodKeepsOffABannedLaterPeriodOfItsSubject()
        ' 数学 is banned in period 2 of every day, the second period of any double period on a
        ' three-period day, so 2組数学's double period cannot go in; nothing of 数学 sits there.
        For d = 1 To 3 : Lesson(JUGYO(4).CRLT.intL).iOPT.iNM(d, 2) = 90 : Next
        AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main._menuSMake2_3.PerformClick()))
        Assert.Equal(0, Placed(4))
        Assert.DoesNotContain(Placements(), Function(p) p(4) = 2)
    End Sub

    <Fact>
    Public Sub CancellingTheTimeDialogLeavesEveryPieceAndOpensNoList()
        PlaceAll()
        Dim ask = NordaLix.My.Forms.frmCName
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() WhenShown(ask, Sub() ask.comCancel.PerformClick(), Sub() Main.menuSMake.PerformClick()))
        Assert.Equal({"時間割作成を中断しました"}, texts)
        Assert.Equal(13, Placements().Count)
        Assert.False(IsShown("frmTenall2"))
        Assert.True(Main.MainMenu1.Enabled)
    End Sub

    <Fact>
    Public Sub ContinueFillsTheRestWithinRules()
        Dim texts = AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main.menuDMake.PerformClick()))
        AssertRulesHeld()
        Assert.Equal(0, gintNOKORI)
        Assert.Equal(13, Placements().Count)
        ' It ends once nothing is left, before the time runs out.
        Assert.Contains("時間割作成を完了しました。", texts)
        Assert.Contains("時間割の作成（続き）を始めました", NordaLix.My.Forms.fmLOG.Text1.Text)
        Assert.True(IsShown("frmTenall2"))
        Assert.False(IsShown("frmNOKORI"))
    End Sub

    <Fact>
    Public Sub ContinueOnOneSubjectPlacesOnlyItsPieces()
        ' 作成（指定科目のみ） on 数学: 1組数学, 2組数学 and the elective.
        AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() OnSubject(2, Sub() Main.menuDMake2.PerformClick())))
        AssertRulesHeld()
        Assert.Equal(2, Placed(2))
        Assert.Equal(3, Placed(4))
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(1, Placed(1))
        Assert.Equal(0, Placed(3))
    End Sub

    <Fact>
    Public Sub ContinueWithElectivesAndDoublesKeepsPlacedPieces()
        ' 1組数学's first piece was put on 月3 by hand; 作成（続き＋選択+連続授業のみ） keeps it.
        JUGYO(2).JYU.intDnum(1) = 1 : JUGYO(2).JYU.intHnum(1) = 3
        sJSSETALL(True)
        AnswerBoxes(DialogResult.Yes, Sub() RunFor(5, Sub() Main.menuSMake3.PerformClick()))
        AssertRulesHeld()
        Assert.Equal({1, 3, 10}, Piece(2, 1))
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(2, Placed(4))
        Assert.Equal(0, Placed(3))
        Assert.True(IsShown("frmTenall2"))
    End Sub

    <Fact>
    Public Sub RedPieceTransferOnOneSubjectPlacesItsPieces()
        ' 赤駒の自動振替 asks no time: it runs for the time chosen last.
        gintSEIGEN = 5
        Dim texts = AnswerBoxes(DialogResult.Yes, Sub() OnSubject(1, Sub() Main.menuSMake4.PerformClick()))
        AssertRulesHeld()
        Assert.Equal(3, Placed(1))
        Assert.Equal(3, Placed(3))
        Assert.Equal(0, Placed(2))
        Assert.Equal(0, Placed(4))
        Assert.Contains("赤駒の自動振替を試行しました。", texts)
        Assert.Contains("時間割の作成（続き　赤駒の自動振替）を始めました", NordaLix.My.Forms.fmLOG.Text1.Text)
        Assert.True(IsShown("frmTenall2"))
    End Sub

    <Fact>
    Public Sub NamedLessonPlacementPlacesOnlyTheNamedTeachersPieces()
        ' 指定授業を駒入れ for 鈴木: 2組数学 and the elective he teaches in.
        AnswerBoxes(DialogResult.Yes, Sub() Naming({3}, Sub() RunFor(5, Sub() Main.menuSHITEI6.PerformClick())))
        AssertRulesHeld()
        Assert.Equal(3, Placed(4))
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(1, Placed(1))
        Assert.Equal(0, Placed(2))
        Assert.Equal(0, Placed(3))
        Assert.Equal("", gstrGoTitle)
        Assert.Equal(0, gintShiteFLG)
    End Sub

    <Fact>
    Public Sub NamedElectivePlacementPlacesOnlyTheElective()
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() NamingElective(Sub() RunFor(5, Sub() Main.menuSHITEIs6.PerformClick())))
        Assert.Contains("指定の選択合同展開ＴＴ授業を処理します", texts)
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        Assert.Equal(3, Placements().Count)
        Assert.Equal(9, gintNOKORI)
        ' The run sets gintSIKO to 3 for its passes and gives the user's 4 back.
        Assert.Equal(4, gintSIKO)
    End Sub

    <Fact>
    Public Sub LessonCheckNamesTheOverloadedTeacher()
        ' 山田 is banned on 火 and 水 but has six pieces.
        For d = 2 To 3
            For h = 1 To 3 : Teach(1).iOPT.iNM(d, h) = 90 : Next
        Next
        Dim log = NordaLix.My.Forms.fmLOG
        ' The check is queued by BeginInvoke; a box it would show is answered so nothing hangs.
        Dim texts = AnswerBoxes(DialogResult.OK, Sub()
                                                     Main.menuchekSJ.PerformClick()
                                                     Dim until = Now.AddSeconds(10)
                                                     Do Until log.Text1.Text.Contains("授業のチェックを終了しました") Or Now > until
                                                         Application.DoEvents()
                                                         Threading.Thread.Sleep(20)
                                                     Loop
                                                 End Sub)
        Assert.Empty(texts)
        Assert.Contains("授業の多すぎる先生がいます。（山田）", log.Text1.Text)
        Assert.DoesNotContain("授業の多すぎるクラスがあります", log.Text1.Text)
        Assert.Contains("授業のチェックを終了しました", log.Text1.Text)
        Assert.True(IsShown("frmTeachJA"))
        Assert.False(IsShown("frmMsg"))
    End Sub

    <Fact>
    Public Sub RemovingSinglePiecesThenAllKeepsFixedPieces()
        PlaceAll()
        ' 単駒すべて駒はずし leaves the double period, the elective and the fixed piece.
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() Main.menuHAZUSHIT.PerformClick())
        Assert.Equal({"連続授業や確定授業は駒はずしできませんでした。単駒の授業のみ駒はずししました"}, texts)
        Assert.Equal({1, 0, 0, 2}, {Placed(1), Placed(2), Placed(3), Placed(4)})
        Assert.Equal({1, 2, 30}, {Sentaku(1).JYU.intDnum(1), Sentaku(1).JYU.intHnum(1), Sentaku(1).JYU.intHOPT(1)})
        ' 全駒はずし takes the double period and the elective too.
        texts = AnswerBoxes(DialogResult.OK, Sub() Main.menuHAZUSHIZ.PerformClick())
        Assert.Equal({"確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい"}, texts)
        Assert.Equal(1, Placements().Count)
        Assert.Equal({1, 1, 20}, Piece(1, 1))
        Assert.Equal(10, gintNOKORI)
        Assert.Equal(0, InClass(2).DDHH(2, 1).intNum(0))
    End Sub

    <Fact>
    Public Sub RemovingNamedLessonsAndTheNamedElective()
        PlaceAll()
        ' 指定授業を駒はずし for 山田: his two lessons, all but the fixed piece.
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() Naming({1}, Sub() Main.menuSHITEI5.PerformClick()))
        Assert.Equal({"確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい"}, texts)
        Assert.Equal({1, 2, 0, 3}, {Placed(1), Placed(2), Placed(3), Placed(4)})
        Assert.True(Sentaku(1).JYU.intDnum(1) > 0)
        ' 指定選択授業を駒はずし: the elective alone.
        AnswerBoxes(DialogResult.OK, Sub() NamingElective(Sub() Main.menuSHITEIs5.PerformClick()))
        Assert.Equal(0, Sentaku(1).JYU.intDnum(1))
        Assert.Equal({1, 2, 0, 3}, {Placed(1), Placed(2), Placed(3), Placed(4)})
    End Sub

    <Fact>
    Public Sub RemovingADayAndPeriodTakesItsWholeDoublePeriod()
        PlaceAll()
        Dim dh = NordaLix.My.Forms.frmJDHHaz
        ' 火1 is marked in the day and period grid (days across, periods down), then 駒はずし.
        AnswerBoxes(DialogResult.OK, Sub() WhenShown(dh, Sub()
                                                              Dim x = dh.Picture1.ClientSize.Width * 3 \ 6, y = dh.Picture1.ClientSize.Height \ 6
                                                              GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dh.Picture1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                                                              dh.Command4.PerformClick()
                                                          End Sub, Sub() Main.menuHAZUSHIDH_Click(Nothing, EventArgs.Empty)))
        ' 1組国語's 火1 piece leaves, and 2組数学's double period (火1-火2) leaves together.
        Assert.Equal({0, 0, 10}, Piece(1, 2))
        Assert.Equal(0, JUGYO(4).JYU.intDnum(1))
        Assert.Equal(0, JUGYO(4).JYU.intDnum(2))
        Assert.Equal({3, 1, 10}, Piece(4, 3))
        Assert.Equal({2, 2, 3}, {Placed(1), Placed(2), Placed(3)})
        Assert.True(Main.Enabled)
        Assert.Equal(2, gintNOKORI)
    End Sub

    <Fact>
    Public Sub FixingAllThenReleasingSinglesThenAll()
        PlaceAll()
        Main.menuSHITEIA.PerformClick()
        Assert.Equal({2, 1, 20}, Piece(1, 2))
        Assert.Equal({2, 1, 21}, Piece(4, 1))
        Assert.Equal({2, 2, 23}, Piece(4, 2))
        Assert.Equal(40, Sentaku(1).JYU.intHOPT(1))
        ' 単駒すべて確定解除: single lessons only; the double period and the elective stay fixed.
        Main.menuSHITEIC.PerformClick()
        Assert.Equal({1, 1, 10}, Piece(1, 1))
        Assert.Equal({2, 1, 10}, Piece(1, 2))
        Assert.Equal({2, 1, 21}, Piece(4, 1))
        Assert.Equal(40, Sentaku(1).JYU.intHOPT(1))
        Main.menuSHITEIB.PerformClick()
        Assert.Equal({2, 1, 11}, Piece(4, 1))
        Assert.Equal({2, 2, 13}, Piece(4, 2))
        Assert.Equal(30, Sentaku(1).JYU.intHOPT(1))
        Assert.Equal(0, gintNOKORI)
    End Sub

    <Fact>
    Public Sub FixingAndReleasingNamedLessonsAndTheElective()
        PlaceAll()
        ' 指定授業を確定授業に for 鈴木: 2組数学 and the elective; 山田's and 佐藤's lessons stay.
        Naming({3}, Sub() Main.menuSHITEI3.PerformClick())
        Assert.Equal({2, 1, 21}, Piece(4, 1))
        Assert.Equal({2, 2, 23}, Piece(4, 2))
        Assert.Equal({3, 1, 20}, Piece(4, 3))
        Assert.Equal(40, Sentaku(1).JYU.intHOPT(1))
        Assert.Equal({2, 3, 10}, Piece(2, 1))
        Assert.Equal({2, 1, 10}, Piece(1, 2))
        Naming({3}, Sub() Main.menuSHITEI4.PerformClick())
        Assert.Equal({2, 1, 11}, Piece(4, 1))
        Assert.Equal({3, 1, 10}, Piece(4, 3))
        Assert.Equal(30, Sentaku(1).JYU.intHOPT(1))
        Assert.Equal({1, 1, 20}, Piece(1, 1))
        ' The elective through its own picker.
        AnswerBoxes(DialogResult.OK, Sub() NamingElective(Sub() Main.menuSHITEIs3.PerformClick()))
        Assert.Equal(40, Sentaku(1).JYU.intHOPT(1))
        Assert.Equal({2, 1, 11}, Piece(4, 1))
        AnswerBoxes(DialogResult.OK, Sub() NamingElective(Sub() Main.menuSHITEIs4.PerformClick()))
        Assert.Equal(30, Sentaku(1).JYU.intHOPT(1))
    End Sub

    <Fact>
    Public Sub ListViewShowsRelatedLessonsInInfoAndTileViews()
        PlaceAll()
        ShowList()
        Dim f = NordaLix.My.Forms.frmTenall2
        Assert.Same(Main, f.MdiParent)
        ' 水3 of 1年1組 holds 1組国語's third piece.
        RightClick(1, 3, 3)
        Assert.True(Main.popITIRAN.Visible)
        Assert.Equal({1, 3, 3, 3}, {TeMigi.sJJ, TeMigi.sKnum, TeMigi.sDD, TeMigi.sHH})
        Main.pop1Kanren.PerformClick()
        ' 関連 lists the piece's class and teacher (as crltV * 10 + number) and shows them in
        ' frmJohoV.
        Dim related = Enumerable.Range(1, TenatblVCnt).Select(Function(i) TenatblV(i).crltV * 10 + TenatblV(i).crltNumV).ToArray()
        Assert.Equal({11, 41}, related)
        Dim info = NordaLix.My.Forms.frmJohoV
        Assert.True(info.Visible)
        ' Its tile view button (shown in the editions above this one) switches to frmTenav3 and
        ' keeps that choice, so the next 関連 fills frmTenav3 directly.
        CallHandler(info, "Command2_Click")
        Dim tiles = NordaLix.My.Forms.frmTenav3
        Try
            Assert.True(tiles.Visible)
            Assert.Equal(1, gintSPv3)
            Assert.Equal("1", GetSetting(gconstRegName, "OPTION", "SPv3", "0"))
            RightClick(2, 2, 1)
            Main.pop1Kanren.PerformClick()
            Assert.False(IsShown("frmJohoV"))
            Assert.True(tiles.Visible)
            Assert.Equal({12, 43}, Enumerable.Range(1, TenatblVCnt).Select(Function(i) TenatblV(i).crltV * 10 + TenatblV(i).crltNumV).ToArray())
        Finally
            ' Its own button goes back to frmJohoV and stores that choice.
            CallHandler(tiles, "Button1_Click")
        End Try
        Assert.Equal(0, gintSPv3)
        Assert.True(IsShown("frmJohoV"))
        Assert.False(tiles.Visible)
    End Sub

    <Fact>
    Public Sub SwapProposalShowsItsMovesAndCarriesThemOut()
        PlaceAll()
        ShowList()
        ' 水1 of 1年1組 holds 1組数学's second piece.
        RightClick(1, 3, 1)
        Main.pop1Huri.PerformClick()
        Dim teian = NordaLix.My.Forms.frmTEIAN
        Try
            Assert.Equal("振替提案", teian.Text)
            Assert.False(Main.Enabled)
            Assert.True(teian.List1.Items.Count > 0, "no proposal: " & teian.Label2.Text)
            ' Picking a proposal shows its pieces in frmTeianV (提案の見方 on by default).
            gintTEIANV = 1
            teian.List1.SelectedIndex = -1
            teian.List1.SelectedIndex = 0
            Assert.True(IsShown("frmTeianV"), "frmTeianV")
            Dim shown = Enumerable.Range(1, TenatblVCnt).Select(Function(i) TenatblV(i).crltV * 10 + TenatblV(i).crltNumV).ToList()
            Assert.Contains(11, shown)
            Assert.Contains(42, shown)
            teian.Command1.PerformClick()
        Finally
            If Not teian.IsDisposed Then teian.Close()
        End Try
        Assert.True(Main.Enabled)
        Assert.NotEqual({3, 1}, {JUGYO(2).JYU.intDnum(2), JUGYO(2).JYU.intHnum(2)})
        Assert.True(JUGYO(2).JYU.intDnum(2) > 0)
        AssertRulesHeld()
        Assert.Equal(0, gintNOKORI)
    End Sub

    <Fact>
    Public Sub MoveProposalMovesThePieceToAnotherPeriod()
        PlaceAll()
        ShowList()
        RightClick(1, 3, 1)
        Main.pop1ido.PerformClick()
        Dim teian = NordaLix.My.Forms.frmTEIAN
        Try
            Assert.Equal("移動提案", teian.Text)
            Assert.True(teian.List1.Items.Count > 0, "no proposal: " & teian.Label2.Text)
            teian.Command1.PerformClick()
        Finally
            If Not teian.IsDisposed Then teian.Close()
        End Try
        Assert.NotEqual({3, 1}, {JUGYO(2).JYU.intDnum(2), JUGYO(2).JYU.intHnum(2)})
        Assert.True(JUGYO(2).JYU.intDnum(2) > 0)
        AssertRulesHeld()
        Assert.Equal(0, gintNOKORI)
    End Sub

    <Fact>
    Public Sub ContextMenuRemovesFixesAndBansOnTheClickedPeriod()
        PlaceAll()
        ShowList(teacherRows:=True)
        ' Row 1 is 山田. 確定 fixes his 水3 piece (1組国語), and 確定 again releases it.
        RightClick(1, 3, 3)
        Main.pop1TuKaku.PerformClick()
        Assert.Equal({3, 3, 20}, Piece(1, 3))
        RightClick(1, 3, 3)
        Main.pop1TuKaku.PerformClick()
        Assert.Equal({3, 3, 10}, Piece(1, 3))
        ' 駒はずし takes the piece out; on the fixed 月1 piece it is refused.
        RightClick(1, 3, 3)
        Main.pop1Hazusi.PerformClick()
        Assert.Equal({0, 0, 10}, Piece(1, 3))
        Assert.Equal(1, gintNOKORI)
        RightClick(1, 1, 1)
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() Main.pop1Hazusi.PerformClick())
        Assert.Equal({"確定授業は駒はずしできません。通常授業に変えてから作業して下さい"}, texts)
        Assert.Equal({1, 1, 20}, Piece(1, 1))
        ' 先生禁制 bans 山田's free 月2, and lifts it again; on a period with his lesson it is refused.
        RightClick(1, 1, 2)
        Main.pop1Kinsei.PerformClick()
        Assert.Equal(90, Teach(1).iOPT.iNM(1, 2))
        RightClick(1, 1, 2)
        Main.pop1Kinsei.PerformClick()
        Assert.Equal(gintKihon.iNM(1, 2), Teach(1).iOPT.iNM(1, 2))
        RightClick(1, 1, 3)
        texts = AnswerBoxes(DialogResult.OK, Sub() Main.pop1Kinsei.PerformClick())
        Assert.Equal({"この時限には授業があります"}, texts)
        ' The list keeps its rows for the next start: back to the default, classes.
        NordaLix.My.Forms.frmTenall2.Option1(1).Checked = True
    End Sub

    <Fact>
    Public Sub ContextMenuOpensLessonSettingsAndSupervision()
        PlaceAll()
        ShowList()
        ' 授業設定 opens the lesson list on the clicked piece: 1組国語, piece 3 (column 3 + 6).
        RightClick(1, 3, 3)
        Main.pop1Jyugyou.PerformClick()
        Dim lessons = NordaLix.My.Forms.frmJyugyo
        Assert.True(lessons.Visible)
        Assert.True(lessons.grdJyu(9, 1).Selected)
        ' 自習監督 on a lesson's piece splits it off into a lesson of its own (補:) taught by the
        ' chosen teacher, in the same period.
        RightClick(1, 3, 3)
        Main.pop1Jisyu.PerformClick()
        Dim sel = NordaLix.My.Forms.frmJiTeachSEL
        Assert.True(sel.Visible)
        Dim before = gintJyugyo
        sel.chkSenPrn1(3).Checked = True
        sel._comSenPrn1_0.PerformClick()
        Assert.Equal(before + 1, gintJyugyo)
        Assert.Equal(3, JUGYO(gintJyugyo).CRLT.intT)
        Assert.Equal("補:1組国語", JUGYO(gintJyugyo).strName)
        Assert.Equal({3, 3, 10}, Piece(gintJyugyo, 1))
        Assert.Equal(2, JUGYO(1).JYU.numMAX)
        AssertRulesHeld()
    End Sub

    <Fact>
    Public Sub PieceRewriteMovesOnePieceToAnotherTeacher()
        ' 駒書き換え is hidden in this edition (gintUsers 1); its item still works.
        PlaceAll()
        ShowList()
        RightClick(1, 3, 3)
        Dim rewrite = NordaLix.My.Forms.frmKMKakikae
        AnswerBoxes(DialogResult.OK, Sub() WhenLoaded(rewrite, Sub()
                                                                   rewrite.comboT.SelectedIndex = 2
                                                                   rewrite._Command1_1.PerformClick()
                                                               End Sub, Sub() Main.pop1Kakikae.PerformClick()))
        ' The piece is split off 1組国語 into a lesson of its own taught by 佐藤.
        Dim moved = Enumerable.Range(1, gintJyugyo).Where(Function(j) JUGYO(j).CRLT.intT = 2 And JUGYO(j).CRLT.intL = 1).ToList()
        Assert.Single(moved)
        Assert.Equal({3, 3}, {JUGYO(moved(0)).JYU.intDnum(1), JUGYO(moved(0)).JYU.intHnum(1)})
        Assert.Equal(2, JUGYO(1).JYU.numMAX)
        Assert.StartsWith("変更:", JUGYO(moved(0)).strName)
    End Sub

    <Fact>
    Public Sub TeacherAndTileWindowsMenusActOnTheirPiece()
        PlaceAll()
        ShowList()
        ' frmTenav2 (its button shows in the editions above this one): row 1 is 山田; 駒はずし on
        ' his 水3 piece.
        CallHandler(NordaLix.My.Forms.frmTenall2, "Command11_Click")
        Dim teach = NordaLix.My.Forms.frmTenav2
        Assert.True(teach.Visible)
        teach.Option1(0).Checked = True
        RightClick(1, 3, 3, teach)
        Assert.True(Main.popITIRAN.Visible)
        Main.pop1Hazusi.PerformClick()
        Assert.Equal({0, 0, 10}, Piece(1, 3))
        ' Its rows are kept for the next start: back to the default, classes.
        teach.Option1(1).Checked = True
        ' frmTenav3 lists 関連 of 2組数学's 火1 piece; 確定 on its row of 鈴木 at 水1.
        gintSPv3 = 1
        Try
            RightClick(2, 2, 1)
            Main.pop1Kanren.PerformClick()
            Dim tiles = NordaLix.My.Forms.frmTenav3
            Assert.True(tiles.Visible)
            Dim row = Enumerable.Range(1, TenatblVCnt).First(Function(i) TenatblV(i).crltV = 4 And TenatblV(i).crltNumV = 3)
            RightClick(row, 3, 1, tiles)
            Assert.True(Main.popITIRANK.Visible)
            Main.pop1TuKakuK.PerformClick()
            Assert.Equal({3, 1, 20}, Piece(4, 3))
        Finally
            gintSPv3 = 0
        End Try
    End Sub

    ' A move over frmTenav3's grid while it has no picture yet, then a move over 鈴木's 水1 piece:
    ' its tooltip names the piece.
    <Fact>
    Public Sub TileWindowTooltipFollowsTheMouseAfterAMoveBeforeItsPicture()
        PlaceAll()
        ShowList()
        gintSPv3 = 1
        Try
            RightClick(2, 2, 1)
            Main.pop1Kanren.PerformClick()
            Dim tiles = NordaLix.My.Forms.frmTenav3
            Assert.True(tiles.Visible)
            Dim wnd = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim move = Sub(x As Integer, y As Integer) wnd.Invoke(tiles.Pic1, New Object() {Message.Create(tiles.Pic1.Handle, &H200, IntPtr.Zero, New IntPtr((y << 16) Or x))})
            tiles.Pic1.Image = Nothing
            move(1, 1)
            Dim row = Enumerable.Range(1, TenatblVCnt).First(Function(i) TenatblV(i).crltV = 4 And TenatblV(i).crltNumV = 3)
            move(CInt(tiles.Xdiff * (2 * gintHour + 1 - tiles.Xstart + 1.5)), CInt(tiles.Ydiff * (row - tiles.Ystart + 1.5)))
            Assert.StartsWith("先生:鈴木", tiles.ToolTip1.GetToolTip(tiles.Pic1))
        Finally
            gintSPv3 = 0
        End Try
    End Sub

    <Fact>
    Public Sub RoomRowsPastTheRoomCountActOnTheirPiece()
        ' 1年1組's room takes two lessons at a time, so the room rows of frmTenav2 are 1年1組's room
        ' twice and then 1年2組's room in row 3, past the count of rooms; 駒はずし on its 月3 piece
        ' (2組国語).
        Room(1).intLEN = 2
        PlaceAll()
        ShowList()
        CallHandler(NordaLix.My.Forms.frmTenall2, "Command11_Click")
        Dim view = NordaLix.My.Forms.frmTenav2
        Try
            view.Option1(2).Checked = True
            RightClick(3, 1, 3, view)
            Assert.Equal({3, 2}, {TeMigi.sJJ, TeMigi.sRR})
            Main.pop1Hazusi.PerformClick()
            Assert.Equal({0, 0, 10}, Piece(3, 1))
        Finally
            view.Option1(1).Checked = True
        End Try
    End Sub

    <Fact>
    Public Sub LeftPieceStripProposesAPeriodAndPlacesIt()
        PlaceAll()
        JUGYO(2).JYU.intDnum(2) = 0 : JUGYO(2).JYU.intHnum(2) = 0
        sJSSETALL(True)
        ShowList()
        Dim f = NordaLix.My.Forms.frmTenall2
        f.Activate()
        ' The strip below the grid holds the one piece left: 1組数学.
        RightButton(f.Pic3, CInt(f.Pic3.Width / f.iNokoriDisp / 2), f.Pic3.Height \ 2)
        Assert.True(Main.popITIRANN.Visible)
        Main.pop2Koma.PerformClick()
        Dim teian = NordaLix.My.Forms.frmTEIAN
        Try
            Assert.Equal("駒入れ提案", teian.Text)
            Assert.True(teian.List1.Items.Count > 0)
            teian.Command1.PerformClick()
        Finally
            If Not teian.IsDisposed Then teian.Close()
        End Try
        Assert.Equal(2, Placed(2))
        Assert.Equal(0, gintNOKORI)
        AssertRulesHeld()
    End Sub

    <Fact>
    Public Sub RemainingPiecesListPrintsInClassOrder()
        PlaceAll()
        AnswerBoxes(DialogResult.OK, Sub() Main.menuHAZUSHIT.PerformClick())
        Main.menuNOKORIKOMA.PerformClick()
        Dim left = NordaLix.My.Forms.frmNOKORI
        Assert.True(left.Visible)
        Assert.Equal(8, left.grdNOKORI.RowCount)
        ' 印刷: fmdcNokoriPrn takes the order (クラス順) and its OK previews the sorted list.
        left.Command1.PerformClick()
        Dim order = NordaLix.My.Forms.fmdcNokoriPrn
        Assert.True(order.Visible)
        Assert.Equal("8", order.lblKekaNokori.Text)
        order.optKekaNokori(2).Checked = True
        order.comKekaNokori(0).PerformClick()
        Dim classes = Enumerable.Range(1, NOKORI(0).intNum).Select(Function(i) NOKORI(i).intC).ToList()
        Assert.Equal(classes.OrderBy(Function(c) c), classes)
        Assert.Equal(6, gintPrnBANGO)
        Assert.True(IsShown("frmPreView"))
    End Sub

    <Fact>
    Public Sub TileViewsOpenAndTheirDisplayItemsSetEveryTile()
        For Each item In {Main.menuTAIRUT, Main.menuTAIRUC, Main.menuTAIRUR, Main.menuTAIRUL}
            AnswerBoxes(DialogResult.OK, Sub() item.PerformClick())
        Next
        Assert.True(IsShown("frmTeachA") And IsShown("frmClassA") And IsShown("frmRoomA") And IsShown("frmLessonA"))
        ' iLock: tens digit 1 hides the tile's upper part, units digit 1 is 手直し mode.
        Dim locks = Function() Class_Renamed.Skip(1).Take(gintClass).Concat(Room.Skip(1).Take(gintRoom)).Select(Function(x) x.iLock).Concat(Lesson.Skip(1).Take(gintLesson).Select(Function(x) x.iLock)).Concat(Teach.Skip(1).Take(gintTeach).Select(Function(x) x.iLock)).Distinct().ToArray()
        Main.menuZen2.PerformClick()
        Assert.Equal({1}, locks())
        Main.menuLock.PerformClick()
        Assert.Equal({11}, locks())
        Main.menuZen1.PerformClick()
        Assert.Equal({10}, locks())
        Main.menuUnlock.PerformClick()
        Assert.Equal({0}, locks())
        ' The same four items of the 設定と表示 menu.
        Main.menuLock2.PerformClick()
        Main.menuZen22.PerformClick()
        Assert.Equal({11}, locks())
        Main.menuUnlock2.PerformClick()
        Main.menuZen12.PerformClick()
        Assert.Equal({0}, locks())
    End Sub

    <Fact>
    Public Sub WindowMenuCascadesTilesAndArrangesIcons()
        ' Two windows that keep no size of their own: the remaining pieces and the check's log.
        Main.menuNOKORIKOMA.PerformClick()
        Main.menuchekSJ.PerformClick()
        Dim a As Form = NordaLix.My.Forms.frmNOKORI, b As fmLOG = NordaLix.My.Forms.fmLOG
        Dim until = Now.AddSeconds(10)
        Do Until b.Text1.Text.Contains("授業のチェックを終了しました") Or Now > until
            Application.DoEvents()
        Loop
        Assert.Equal(2, Main.MdiChildren.Count(Function(c) c.Visible))
        ' 重ねて表示: each window a step down and right of the one before.
        Main._windowitem_0.PerformClick()
        Assert.NotEqual(a.Location, b.Location)
        Assert.Equal(Math.Abs(a.Left - b.Left), Math.Abs(a.Top - b.Top))
        ' 並べて表示: full-width windows one above the other.
        Main._windowitem_1.PerformClick()
        Dim area = a.Parent.ClientSize
        Assert.Equal(area.Width, a.Width)
        Assert.Equal(area.Width, b.Width)
        Assert.False(a.Bounds.IntersectsWith(b.Bounds))
        ' アイコンの整列: an icon moved out of its place goes back there (under Mono a minimized
        ' child's RestoreBounds is its icon).
        a.WindowState = FormWindowState.Minimized : b.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        Dim iconAt = b.RestoreBounds.Location
        b.Location = New Drawing.Point(300, 100)
        Application.DoEvents()
        Assert.NotEqual(iconAt, b.RestoreBounds.Location)
        Main._windowitem_2.PerformClick()
        Assert.Equal(iconAt, b.RestoreBounds.Location)
    End Sub

    <Fact>
    Public Sub HelpSaysWhenTheGuideIsMissingAndStartsItWhenThere()
        Dim app As String = IO.Path.Combine(IO.Path.GetTempPath(), "ai_help_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(app)
        Dim before = gstrAplPath
        ' The app path as the start leaves it, ending in "\".
        gstrAplPath = app & "\"
        Try
            Dim texts = AnswerBoxes(DialogResult.OK, Sub() Main.menuHelp.PerformClick())
            Assert.Equal({"ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。"}, texts)
            ' With the guide there, the viewer is started on it; a machine without a PDF viewer
            ' says so instead.
            IO.File.WriteAllBytes(IO.Path.Combine(app, "詳細ガイド.pdf"), New Byte() {})
            GstrNameOfHelpP = "" : PINFHelp = Nothing
            texts = AnswerBoxes(DialogResult.OK, Sub() Main.menuHelp.PerformClick())
            Assert.Equal(app & "\\詳細ガイド.pdf", PINFHelp.FileName)
            If texts.Count > 0 Then
                Assert.Equal({"ヘルプを開けませんでした。実行中にエラーが発生しました。"}, texts)
                Assert.Null(PRCHelp)
            Else
                Assert.NotEqual("", GstrNameOfHelpP)
            End If
        Finally
            gstrAplPath = before
            IO.Directory.Delete(app, True)
            If GetSetting(gconstRegName, "USER", "NameOfHelp", "") <> "" Then DeleteSetting(gconstRegName, "USER", "NameOfHelp")
        End Try
    End Sub

    <Fact>
    Public Sub VersionShowsTheProgramsVersion()
        Dim v = GetType(mdi2019).Assembly.GetName().Version
        Dim texts = AnswerBoxes(DialogResult.OK, Sub() Main.menuVER.PerformClick())
        Assert.Equal({"現在のバージョン　V " & v.Major & "." & v.Minor & "." & v.Revision & "　"}, texts)
        Main.menuHelpA.PerformClick()
        Assert.Equal("バージョン　V " & v.Major & "." & v.Minor & "." & v.Revision, Main.menuVER.Text)
    End Sub

    <Fact>
    Public Sub GridCellsCopyAndPasteThroughTheirMenu()
        ' PopDGV is the menu of the direct-entry grids (直接入力); a right click on a cell opens it.
        Dim opened As Boolean, copied As String = "", pasted As String = ""
        AnswerBoxes(DialogResult.Yes, Sub()
                                          Main.menuKantanDE.PerformClick()
                                          Dim grid = NordaLix.My.Forms.frmTsuika.DGVclass
                                          Try
                                              Application.DoEvents()
                                              grid.ClearSelection()
                                              grid(1, 0).Selected = True
                                              Dim at = grid.GetCellDisplayRectangle(1, 0, False)
                                              RightButton(grid, at.X + 3, at.Y + 3)
                                              opened = Main.PopDGV.Visible
                                              Main.CopyToClipB.PerformClick()
                                              copied = Clipboard.GetText()
                                              grid.ClearSelection()
                                              grid(1, 1).Selected = True
                                              at = grid.GetCellDisplayRectangle(1, 1, False)
                                              RightButton(grid, at.X + 3, at.Y + 3)
                                              Main.PasteFromClipB.PerformClick()
                                              pasted = CStr(grid(1, 1).Value)
                                          Finally
                                              ' Closing without 反映 asks whether to drop the edit: yes.
                                              NordaLix.My.Forms.frmTsuika.ComClose.PerformClick()
                                          End Try
                                      End Sub)
        Assert.True(opened)
        Assert.Equal("1年1組", copied.Trim())
        Assert.Equal("1年1組", pasted)
    End Sub

End Class
