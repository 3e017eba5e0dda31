Imports zenriria

''' <summary>授業実績メニュー: カレンダ設定・休業の一括設定と解除・休業と行事・授業実績の入力と一括入力/解除・時間割変更</summary>
Public Class ResultsMenuTests
    Public Sub New()
        StartApp()
    End Sub

    ''' <summary>
    ''' Nenkan holds one entry per day indexed from April 1 as 1; strMemo is turned into a String
    ''' and trimmed of spaces, so an untouched memo compares as "".
    ''' </summary>
    Private Shared Function Memo(i As Integer) As String
        Return Trim(New String(Nenkan(i).strMemo))
    End Function

    ''' <summary>カレンダ設定: 4月8日をクリックして休業と行事名を付け、保存で Nenkan に入る</summary>
    <Fact>
    Public Sub CalendarSetDay()
        OpenYear()
        ClickMenu("ToolStripMenuItem12").Finish()
        WaitForm("frmCalSet")
        ' The click is posted, so the day screen opens modally and is driven before the posted
        ' click finishes.
        Dim p = ClickDay(8)
        Dim child = WaitForm("frmCalChilSet")
        Ui(Sub()
               ' The first picture box picks the day's kind; its effect shows below as intJigen(0)
               ' = 9 and intJigen(1) = 0.
               Raise(Frm.frmCalChilSet._picBOX_0, "OnClick", EventArgs.Empty)
               Frm.frmCalChilSet._txtGyoji_0.Text = "創立記念日"
           End Sub)
        ' OK is clicked without finishing, because closing the day screen is what lets the posted
        ' calendar click end.
        Click(child, "_ComOkCancel_0")
        p.Finish()
        ' The calendar itself must also be confirmed; only then do the day's changes reach Nenkan.
        Click(WaitForm("frmCalSet"), "_ComOkCancel_0").Finish()
        Ui(Sub()
               Assert.Equal("創立記念日", Memo(8))
               Assert.Equal(9, Nenkan(8).intJigen(0))
               Assert.Equal(0, Nenkan(8).intJigen(1))
               ' ClickMenu cleared gintUpdateFlg when the year was opened, so 1 shows these edits
               ' marked the year as changed.
               Assert.Equal(1, gintUpdateFlg)
           End Sub)
    End Sub

    ''' <summary>休業一括設定: 期間の日は休業になり、その日の実績も消える</summary>
    <Fact>
    Public Sub HolidayRangeSet()
        OpenYear()
        ' Months are indexes from 0 = April, so (0,1,0,2) selects April 1 to April 2; the returned
        ' text is the confirmation question.
        Assert.Equal("指定期間に休業を一括して設定しますか？", RunRangeDialog("ToolStripMenuItem13", "frmKikan3", 0, 1, 0, 2))
        Ui(Sub()
               Assert.Equal(9, Nenkan(1).intJigen(0))
               Assert.Equal(0, Nenkan(2).intJigen(1))
               ' Setting a day to holiday also clears its records: class slot 2, period 1 of April
               ' 1 becomes 0.
               Assert.Equal(0, ActualRecords(1).ClassSlots(2).LessonNumbers(1))
               ' April 3 lies outside the range and keeps its value 1.
               Assert.Equal(1, Nenkan(3).intJigen(1))
           End Sub)
    End Sub

    ''' <summary>休業一括解除: 期間を授業日に戻すが、土日と祝日は休業のまま</summary>
    <Fact>
    Public Sub HolidayRangeClear()
        OpenYear()
        ' All of April is first set to holiday so the clear below has something to undo.
        RunRangeDialog("ToolStripMenuItem13", "frmKikan3", 0, 1, 0, 30)
        Assert.Equal("指定期間の休業を一括解除しカレンダーの初期状態にしてよいですか？", RunRangeDialog("ToolStripMenuItem14", "frmKikan4", 0, 1, 0, 30))
        Ui(Sub()
               Assert.Equal(0, Nenkan(1).intJigen(0))
               Assert.Equal(1, Nenkan(1).intJigen(2))
               '4月6日は土曜、4月29日は昭和の日
               Assert.Equal(9, Nenkan(6).intJigen(0))
               Assert.Equal(9, Nenkan(29).intJigen(0))
           End Sub)
    End Sub

    ''' <summary>休業・行事一括設定: 期間の各日に行事名と行事の時限を付ける</summary>
    <Fact>
    Public Sub HolidayAndEventRange()
        OpenYear()
        ' This menu opens frmCalChilSet directly, with range fields of its own instead of a
        ' calendar click.
        Dim p = ClickMenu("ToolStripMenuItem1")
        Dim child = WaitForm("frmCalChilSet")
        ' April 10 to April 11, both ends included.
        SetRange(child, 0, 10, 0, 11)
        Ui(Sub()
               Raise(Frm.frmCalChilSet._picBOX_3, "OnClick", EventArgs.Empty)
               Frm.frmCalChilSet._txtGyoji_0.Text = "遠足"
           End Sub)
        Click(child, "_ComOkCancel_0")
        p.Finish()
        ' As with a single day, the menu click ends once the day screen closes, and frmCalSet must
        ' then be confirmed.
        Click(WaitForm("frmCalSet"), "_ComOkCancel_0").Finish()
        Ui(Sub()
               Assert.Equal("遠足", Memo(10))
               Assert.Equal("遠足", Memo(11))
               Assert.Equal(3, Nenkan(11).intJigen(0))
               Assert.Equal(3, Nenkan(10).intJigen(2))
               ' April 12 lies just past the range and keeps an empty memo.
               Assert.Equal("", Memo(12))
           End Sub)
    End Sub

    ''' <summary>授業実績入力: 4月10日を開き、時間割から取り込んで保存する</summary>
    <Fact>
    Public Sub LessonEntryForOneDay()
        OpenYear()
        ClickMenu("ToolStripMenuItem15").Finish()
        WaitForm("frmCalSet")
        Dim p = ClickDay(10)
        Dim child = WaitForm("frmCalChilSet2")
        ' _Command1_0 fills the day from the timetable before OK.
        Click(child, "_Command1_0").Finish()
        Click(child, "_ComOkCancel_0")
        p.Finish()
        Click(WaitForm("frmCalSet"), "_ComOkCancel_0").Finish()
        Ui(Sub()
               '4月10日(水): 1年1組の2時限は国語(山田)
               Assert.Equal(1, ActualRecords(10).ClassSlots(1).LessonNumbers(2))
               Assert.Equal(1, ActualRecords(10).ClassSlots(1).TeacherNumbers(2))
               ' Class slot 2 is expected to stay 0 at period 2, showing only the timetable's
               ' lessons were filled in.
               Assert.Equal(0, ActualRecords(10).ClassSlots(2).LessonNumbers(2))
               Assert.Equal(1, gintUpdateFlg)
           End Sub)
    End Sub

    ''' <summary>授業実績一括入力: 期間の授業日に時間割の授業を入れる</summary>
    <Fact>
    Public Sub BulkLessonEntry()
        ' A fresh year from tt.ide has no records yet, so every nonzero value below comes from the
        ' bulk entry.
        NewYear("tt.ide", 2024)
        ' (0,8,0,12) selects April 8 to April 12.
        Assert.Equal("指定期間に授業実績データを一括して登録しますか？", RunRangeDialog("ToolStripMenuItem16", "frmKikan2", 0, 8, 0, 12))
        Ui(Sub()
               '4月11日(木): 1年2組の3時限は数学(佐藤)。4月1日は期間外
               Assert.Equal(2, ActualRecords(11).ClassSlots(2).LessonNumbers(3))
               Assert.Equal(2, ActualRecords(11).ClassSlots(2).TeacherNumbers(3))
               Assert.Equal(1, ActualRecords(8).ClassSlots(1).LessonNumbers(1))
               ' April 1 lies before the range and stays empty.
               Assert.Equal(0, ActualRecords(1).ClassSlots(1).LessonNumbers(1))
           End Sub)
    End Sub

    ''' <summary>授業実績一括解除: 期間の実績を消す</summary>
    <Fact>
    Public Sub BulkLessonClear()
        OpenYear()
        ' Only April 1 is cleared; April 2 keeps lesson 2 in slot 1, period 1.
        Assert.Equal("指定期間の授業と行事の実績データを一括して削除しますか？", RunRangeDialog("ToolStripMenuItem17", "frmKikan5", 0, 1, 0, 1))
        Ui(Sub()
               Assert.Equal(0, ActualRecords(1).ClassSlots(2).LessonNumbers(1))
               Assert.Equal(2, ActualRecords(2).ClassSlots(1).LessonNumbers(1))
           End Sub)
    End Sub

    ''' <summary>時間割変更: 別の時間割 (.idd) を選ぶと読み直して名簿に加え、設定状況を出す</summary>
    <Fact>
    Public Sub ChangeTimetable()
        OpenYear()
        Dim p = ClickMenu("ToolStripMenuItem18")
        ' The file dialog of the posted click is answered with old.idd from the work folder.
        PickFile(Work("old.idd"))
        p.Finish()
        ' After reloading, the program shows the status report, which is awaited before the
        ' checks.
        WaitForm("frmReport")
        Ui(Sub()
               Assert.Equal(Work("old.idd"), gstrJikanFile)
               Assert.Equal(4, ClassCountMax)
               Assert.Equal("1-2", strCname(4))
               Assert.Equal(1, gintUpdateFlg)
           End Sub)
    End Sub

    ''' <summary>カレンダ設定: 日曜の升目の右端をクリックしても、その日 (4月7日) の画面が開く</summary>
    <Fact>
    Public Sub CalendarClickAtRightEdge()
        OpenYear()
        ClickMenu("ToolStripMenuItem12").Finish()
        WaitForm("frmCalSet")
        ' Same y as ClickDay, but x is the last pixel, pic.Width - 1, of Sunday's column 6; e.g. a
        ' 700-pixel-high box puts row 0 at 700 / 7 × 0.78 + 50 = 128.
        Dim p = Post(Sub()
                         Dim pic = Frm.frmCalSet.picCalender
                         For row = 0 To 5
                             If CalendarGrid(6, row) = 7 Then
                                 ' No Return here: the loop goes on, but only the row holding day
                                 ' 7 matches.
                                 Raise(pic, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, pic.Width - 1, CInt(pic.Height / 7 * 0.78 + (row + 0.5) * pic.Height / 7), 0))
                             End If
                         Next
                     End Sub)
        ' Both screens are cancelled with _ComOkCancel_1, so nothing is saved and only the chosen
        ' day is checked.
        Click(WaitForm("frmCalChilSet"), "_ComOkCancel_1")
        p.Finish()
        Click(WaitForm("frmCalSet"), "_ComOkCancel_1").Finish()
        ' Reading 7 rather than a neighbouring day shows the edge pixel still maps into the Sunday
        ' cell.
        Assert.Equal(7, Ui(Function() CInt(workNenIndex)))
    End Sub

    ''' <summary>授業実績入力: 翌日へ移って取込み全削除し、取りやめると、その日の実績は元のまま</summary>
    <Fact>
    Public Sub LessonEntryNextDayDiscarded()
        OpenYear()
        ClickMenu("ToolStripMenuItem15").Finish()
        WaitForm("frmCalSet")
        Dim p = ClickDay(1)
        Dim child = WaitForm("frmCalChilSet2")
        ' _ComCal_1 moves the screen on to April 2, whose imported lessons _Command1_1 then
        ' deletes.
        Click(child, "_ComCal_1").Finish()
        Click(child, "_Command1_1").Finish()
        ' Cancel asks whether to drop the edits; answering Yes lets the posted click finish.
        Click(child, "_ComOkCancel_1")
        Answer(DialogResult.Yes)
        p.Finish()
        Click(WaitForm("frmCalSet"), "_ComOkCancel_1").Finish()
        ' April 2 still has lesson 2 at slot 1, period 1, so the deletion was never saved.
        Ui(Sub() Assert.Equal(2, ActualRecords(2).ClassSlots(1).LessonNumbers(1)))
    End Sub

    ''' <summary>休業・行事一括設定: 開始に6月1日、終了に5月31日を選んでも、その2日に行事が付く</summary>
    <Fact>
    Public Sub HolidayAndEventReversedRange()
        OpenYear()
        Dim p = ClickMenu("ToolStripMenuItem1")
        Dim child = WaitForm("frmCalChilSet")
        ' (2,1,1,31) gives start June 1 and end May 31; counting from April 1, May 31 is 30 + 31 =
        ' 61 and June 1 is 62.
        SetRange(child, 2, 1, 1, 31)
        Ui(Sub()
               Raise(Frm.frmCalChilSet._picBOX_3, "OnClick", EventArgs.Empty)
               Frm.frmCalChilSet._txtGyoji_0.Text = "運動会"
           End Sub)
        Click(child, "_ComOkCancel_0")
        p.Finish()
        Click(WaitForm("frmCalSet"), "_ComOkCancel_0").Finish()
        Ui(Sub()
               Assert.Equal("運動会", Memo(61))
               Assert.Equal("運動会", Memo(62))
               ' June 2 (63) lies outside and stays empty.
               Assert.Equal("", Memo(63))
           End Sub)
    End Sub

    ''' <summary>休業一括設定: 開始月が終了月より後でも前後を入れ替えて設定する (5月31日と4月30日 → 4/30-5/31)</summary>
    <Fact>
    Public Sub HolidayRangeReversed()
        OpenYear()
        ' (1,31,0,30) gives start May 31 and end April 30; after swapping, indexes 30 to 61 are
        ' covered.
        RunRangeDialog("ToolStripMenuItem13", "frmKikan3", 1, 31, 0, 30)
        Ui(Sub()
               Assert.Equal(9, Nenkan(30).intJigen(0))
               Assert.Equal(9, Nenkan(61).intJigen(0))
               ' April 26 comes before the range and keeps slot 1 at 1.
               Assert.Equal(1, Nenkan(26).intJigen(1))
           End Sub)
    End Sub

    ''' <summary>授業実績一括入力: 開始月が終了月より後でも前後を入れ替えて入れる (5月31日と4月8日 → 4/8-5/31)</summary>
    <Fact>
    Public Sub BulkLessonEntryReversed()
        NewYear("tt.ide", 2024)
        ' (1,31,0,8) gives start May 31 and end April 8, so indexes 8 to 61 after swapping.
        RunRangeDialog("ToolStripMenuItem16", "frmKikan2", 1, 31, 0, 8)
        Ui(Sub()
               Assert.Equal(1, ActualRecords(8).ClassSlots(1).LessonNumbers(1))
               Assert.Equal(0, ActualRecords(1).ClassSlots(1).LessonNumbers(1))
           End Sub)
    End Sub

    ''' <summary>授業実績一括解除: 開始月が終了月より後でも前後を入れ替えて消す (5月31日と4月2日 → 4/2-5/31)</summary>
    <Fact>
    Public Sub BulkLessonClearReversed()
        OpenYear()
        ' (1,31,0,2) swaps to April 2 through May 31; April 1 is outside and keeps its lesson 2.
        RunRangeDialog("ToolStripMenuItem17", "frmKikan5", 1, 31, 0, 2)
        Ui(Sub()
               Assert.Equal(0, ActualRecords(2).ClassSlots(1).LessonNumbers(1))
               Assert.Equal(2, ActualRecords(1).ClassSlots(2).LessonNumbers(1))
           End Sub)
    End Sub
End Class
