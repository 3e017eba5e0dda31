' Lets the user mark cells of a day-by-hour grid as event hours or lesson-cut hours, then writes
' those marks into the shared timetable data. Clicks on the grid (Picture1), the day header (PicY)
' or the hour header (PicJ) cycle cell values 0, 1, 2 in gintJDEL. Each change redraws only the
' touched cells, using the geometry that Picture1_Paint stores in the size fields. Command4_Click
' counts the marks, creates or reuses a Lesson and a Sentaku entry, and opens frmSName. When
' 定義.GYOJIFLG stays 0, it removes clashing placements from JUGYO and Sentaku, then writes the
' event slots and the class and teacher cell values.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Graphics
Friend Class frmSetteiWZ3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Marks for this dialog, indexed (day, hour) from 1: 1 marks an event hour, 2 a lesson-cut
    ''' hour, and 0 draws the cell from gintKihon. The click handlers cycle values in the order 0,
    ''' 1, 2, 0, and Command4_Click reads them to decide what to clear and write.
    ''' </summary>
    Dim gintJDEL As New 定義.tbl1416(True)

    Dim L2 As Short
    Dim l0 As Short 'イテレータ　行
    Dim L1 As Short
    Dim L3 As Short
    Dim JNO As Short
    Dim Jnum As Short
    Dim Xsize As Single 'Ｘｙの大きさ
    Dim Ysize As Single
    ''' <summary>
    ''' Column and row pitch of the grid, which is the client size divided by the day or hour count.
    ''' XGsize and YGsize are the margins that centre each Xsize by Ysize image inside its pitch.
    ''' All six sizes are set only by Picture1_Paint, so it must run before any click redraw; the
    ''' Load handler calls it.
    ''' </summary>
    Dim XOsize As Single
    Dim YOsize As Single
    Dim XGsize As Single
    Dim YGsize As Single
    ''' <summary>
    ''' Index of the last Sentaku entry, and matching ComboS item, whose trimmed JName(0) is "行事",
    ''' or 0 when there is none. It then follows the entry accepted in ComboS and is the target when
    ''' Option1(1) is checked.
    ''' </summary>
    Dim iGYFlg As Short
    ''' <summary>
    ''' Set to 1 by a press inside PicY or PicJ and cleared on release, so a header release only
    ''' toggles marks when the press began within the header's bounds.
    ''' </summary>
    Dim iMBDown As Short

    ''' <summary>
    ''' Stays False during loading so ComboS_TextChanged and Option1_CheckedChanged ignore the
    ''' programmatic changes made by SentakuCHG and the Load handler.
    ''' </summary>
    Dim SFin As Boolean = False

    ''' <summary>
    ''' Rebuilds ComboS so that item n is Sentaku(n), with item 0 as the "参照しない" placeholder, and
    ''' records in iGYFlg the last entry marked "行事".
    ''' </summary>
    Private Sub SentakuCHG()
        iGYFlg = 0
        ComboS.Enabled = False
        ComboS.Items.Clear()
        ComboS.Items.Insert(0, "参照しない")
        If 定義.gintSJyugyo > 0 Then
            ' CShort(True) is -1 in VB, so when gintSNameSFlg is 0 the last Sentaku entry is left
            ' out: with gintSJyugyo = 5 the loop runs 1 to 4, otherwise 1 to 5.
            For L2 = 1 To 定義.gintSJyugyo + CShort(MainAndSub.gintSNameSFlg = 0)
                ComboS.Items.Insert(L2, VB.Trim(定義.Sentaku(L2).strName))
                If VB.Trim(定義.Sentaku(L2).JName(0)) = "行事" Then
                    iGYFlg = L2
                End If
            Next L2
        End If
        ' Selecting item 0 raises TextChanged, which returns at once because SFin is still False
        ' while loading.
        ComboS.SelectedIndex = 0
        ComboS.Visible = True
        ComboS.Enabled = True
    End Sub

    Private Sub ComboS_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.TextChanged
        ' Only entries whose JName(0) is "行事" are accepted. Any other pick shows the message and
        ' returns the selection to the last accepted index in iGYFlg, which Command4_Click later
        ' updates.
        If SFin = False Then Exit Sub
        If 定義.Sentaku(ComboS.SelectedIndex).JName(0) <> "行事" Then
            MsgBox("行事を選択してください。行事以外は指定できません。", MsgBoxStyle.Critical, "行事以外が選択されています")
            ComboS.SelectedIndex = iGYFlg
        Else
            iGYFlg = CShort(ComboS.SelectedIndex)
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Closes without applying anything: gintJDEL and the shared data are left as they are, and
        ' mdi2019 is re-enabled here as well as in FormClosed.
        Me.Hide()
        mdi2019.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every mark to 0 so each cell shows its gintKihon image again, then redraws the whole
    ''' grid.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim LA As Short
        Dim L0 As Short
        For LA = 1 To 定義.gintDay
            For L0 = 1 To 定義.gintHour
                gintJDEL.iNM(LA, L0) = 0
            Next L0
        Next LA
        Picture1_Paint()
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' The trimmed name is used both to find an existing Lesson and to name any new Lesson and
        ' Sentaku entry, so a blank name is refused.
        If VB.Trim(Text1.Text) = "" Then
            MsgBox("行事名を入力してください", MsgBoxStyle.Critical, "行事の名称が必要です")
            Exit Sub
        End If

        Dim L0 As Short
        Dim l1 As Short
        Dim LA As Short
        Dim L3 As Short
        Dim LEFT As Short
        Dim LCH As Short
        Dim jday As Short
        Dim jLSN As Short
        Dim jCRLT As Short
        Dim jYU As Short
        Dim jGYFlg As Short
        Dim jnou As Short

        ' Counts event cells (value 1) into jday and lesson-cut cells (value 2) into jLSN; three
        ' cells marked 1 and two marked 2 give jday 3 and jLSN 2. jday later becomes the slot
        ' count of a new Sentaku entry and MainAndSub.gintSTANI.
        jday = 0
        jLSN = 0
        For LA = 1 To 定義.gintDay
            For L3 = 1 To 定義.gintHour
                If gintJDEL.iNM(LA, L3) = 1 Then jday = jday + 1
                If gintJDEL.iNM(LA, L3) = 2 Then jLSN = jLSN + 1
            Next L3
        Next LA
        If jday = 0 And jLSN = 0 Then
            MsgBox("行事の時間をクリックして設定してください", MsgBoxStyle.Critical, "行事時間の指定がありません")
            Exit Sub
        End If
        ' Only cuts and no event hours: the user must confirm, since no event slots will be
        ' written.
        If jday = 0 And jLSN > 0 Then
            jYU = MsgBox("行事時間の指定が有りません。授業カットのみ設定しますか？", MsgBoxStyle.YesNo, "行事時間の指定がありません")
            If jYU = MsgBoxResult.No Then Exit Sub
        End If
        ' From here on, a statement that raises an error is skipped and execution continues with
        ' the next one.
        On Error Resume Next
        'ｎ手もどし
        jGYFlg = ItteModosi.TesuCNT
        ' These values and jGYFlg hold the three ItteModosi counters before they are advanced, so
        ' the branch at the end can restore them when 定義.GYOJIFLG is not 0 after the dialog.
        jCRLT = ItteModosi.ItteCount
        jnou = ItteModosi.ItteCountMAX
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1

        定義.gintUpdateFlg = 1
        ' sItteJ(0) and sItteS(0) are called before any JUGYO or Sentaku entry is changed below;
        ' sItteL(0) is called only when a new Lesson is about to be appended.
        ItteModosi.sItteJ(0)
        ItteModosi.sItteS(0)

        ' Looks for a Lesson whose trimmed name equals the entered name. The first match is
        ' reused, so a repeated event name shares one Lesson, and jYU ends as its index or 0.
        jYU = 0
        For LEFT = 1 To 定義.gintLesson
            If VB.Trim(定義.Lesson(LEFT).strName) = VB.Trim(Me.Text1.Text) Then
                jYU = LEFT
                Exit For
            End If
        Next LEFT
        ' No match: a new Lesson is appended at index gintLesson + 1. The three arrays are grown
        ' to gintLesson + 1, keeping one spare slot past the last used index. The new Lesson's
        ' grid is a separate copy of gintKihon.iNM, not a shared reference.
        If jYU = 0 Then
            ItteModosi.sItteL(0)
            定義.gintLesson = 定義.gintLesson + 1
            jYU = 定義.gintLesson
            定義.Lesson(jYU) = 定義.Lesson(0).Clones()
            ReDim Preserve 定義.Lesson(定義.gintLesson + 1)
            ReDim Preserve 定義.InLesson(定義.gintLesson + 1)
            ReDim Preserve 定義.InLesson2(定義.gintLesson + 1)
            On Error Resume Next
            定義.Lesson(定義.gintLesson) = New 定義.tblLesson(True)
            定義.Lesson(定義.gintLesson).intNum = 定義.gintLesson
            定義.Lesson(定義.gintLesson).strName = VB.Trim(Me.Text1.Text)
            定義.Lesson(定義.gintLesson).strName1 = VB.Trim(Me.Text1.Text)
            定義.Lesson(定義.gintLesson).strName2 = VB.Trim(Me.Text1.Text)
            定義.Lesson(定義.gintLesson).strsCHOOL = 定義.gstrGakkoFLG
            定義.Lesson(定義.gintLesson).intLEN = 1
            定義.Lesson(定義.gintLesson).iOPT.iNM = CType(定義.gintKihon.iNM.Clone(), Integer(,))
            定義.InLesson(定義.gintLesson) = New 定義.tblIN(True)
            定義.InLesson2(定義.gintLesson) = New 定義.tblIN2(True)
        End If
        定義.gintUpdateFlg = 1

        ' New event (Option1(0)): a Sentaku entry is appended, again with one spare slot. It gets
        ' JName(0) = "行事", numMAX = jday, and CRLT(1).intL set to the Lesson index in jYU. Its
        ' names and index go to frmSName through MainAndSub, with gintSNameSFlg 9 here and 10 in
        ' the other branch.
        If Option1(0).Checked = True Then
            定義.gintSJyugyo = 定義.gintSJyugyo + 1
            ReDim Preserve 定義.Sentaku(定義.gintSJyugyo + 1)
            定義.Sentaku(0).strName = ""
            定義.Sentaku(0).strName1 = ""
            定義.Sentaku(0).strName2 = ""
            定義.Sentaku(定義.gintSJyugyo) = New 定義.tblGOUDO(True)
            定義.Sentaku(定義.gintSJyugyo).intNum = 定義.gintSJyugyo
            定義.Sentaku(定義.gintSJyugyo).iOPT.iNM = CType(定義.gintKihon.iNM.Clone(), Integer(,))
            定義.Sentaku(定義.gintSJyugyo).strName = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).strName1 = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).strName2 = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).JName(0) = "行事"
            定義.Sentaku(定義.gintSJyugyo).JName1(0) = "行事"
            定義.Sentaku(定義.gintSJyugyo).JName2(0) = "行事"
            定義.Sentaku(定義.gintSJyugyo).JYU.numMAX = jday
            定義.Sentaku(定義.gintSJyugyo).JName(1) = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).JName1(1) = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).JName2(1) = VB.Trim(Me.Text1.Text)
            定義.Sentaku(定義.gintSJyugyo).JYU.intHOPT(1) = 40
            定義.Sentaku(定義.gintSJyugyo).JYU.intJnum(1) = 1
            定義.Sentaku(定義.gintSJyugyo).JYU.intKnum(1) = 1
            定義.Sentaku(定義.gintSJyugyo).CRLT(1).intL = jYU
            MainAndSub.gstrSNAME = VB.Trim(定義.Sentaku(定義.gintSJyugyo).strName)
            MainAndSub.gstrSNAME1 = VB.Trim(定義.Sentaku(定義.gintSJyugyo).strName1)
            MainAndSub.gstrSNAME2 = VB.Trim(定義.Sentaku(定義.gintSJyugyo).strName2)
            ' The 1-to-32 range kept here is replaced by jday right after the If, in both
            ' branches.
            If MainAndSub.gintSTANI <= 0 Or MainAndSub.gintSTANI > 32 Then MainAndSub.gintSTANI = 4
            MainAndSub.gintSNameSS = 定義.gintSJyugyo
            MainAndSub.gintSNameSFlg = 9
        Else
            定義.Sentaku(iGYFlg).JName(0) = "行事"
            定義.Sentaku(iGYFlg).JName1(0) = "行事"
            定義.Sentaku(iGYFlg).JName2(0) = "行事"
            ' Existing event (Option1(1)): the entry chosen in ComboS (iGYFlg) is re-marked "行事",
            ' and its names and index are passed on instead; its numMAX is not changed here.
            MainAndSub.gstrSNAME = VB.Trim(定義.Sentaku(iGYFlg).strName)
            MainAndSub.gstrSNAME1 = VB.Trim(定義.Sentaku(iGYFlg).strName1)
            MainAndSub.gstrSNAME2 = VB.Trim(定義.Sentaku(iGYFlg).strName2)
            MainAndSub.gintSNameSS = iGYFlg
            MainAndSub.gintSNameSFlg = 10
        End If
        MainAndSub.gintSTANI = jday
        定義.GYOJIFLG = 0
        ' frmSName is shown modally over mdi2019. On any result other than OK the method returns,
        ' leaving the Lesson and Sentaku entries and the advanced counters as set above.
        If frmSName.ShowDialog(mdi2019) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' ReDim Preserve (n) keeps existing flags and allows indices 0 to n, so each class,
        ' teacher, room and lesson number up to the current counts can be looked up below.
        ReDim Preserve prin.gintSenClass(定義.gintClass)
        ReDim Preserve prin.gintSenTeach(定義.gintTeach)
        ReDim Preserve prin.gintSenRoom(定義.gintRoom)
        ReDim Preserve prin.gintSenLesson(定義.gintLesson)

        ' Applies the marks only while 定義.GYOJIFLG is still 0. VB names are case-insensitive, so
        ' L1, l0 and L2 below are this method's locals l1, L0 and l2, not the form fields. The
        ' outer For bound l2 is read once when its loop starts, so reusing l2 as the inner counter
        ' does not change how many entries are visited.
        If 定義.GYOJIFLG = 0 Then
            Dim l2 As Short
            Dim L4 As Short
            Dim LB As Short
            Dim JNO As Short
            Dim j1 As Short
            If 定義.gintJyugyo > 0 Then '既存がまず、行事以外の授業から駒消し
                l2 = 定義.gintJyugyo
                ' Walks each lesson's placements from last to first. A placement is removed, by
                ' setting intDnum and intHnum to 0, when its day and hour are marked 1 or 2 in
                ' gintJDEL and its class or teacher is flagged in prin.
                For L1 = 1 To l2
                    If 定義.JUGYO(L1).JYU.numMAX > 0 Then
                        L4 = 定義.JUGYO(L1).JYU.numMAX
                        For l0 = L4 To 1 Step -1
                            If gintJDEL.iNM(定義.JUGYO(L1).JYU.intDnum(l0), 定義.JUGYO(L1).JYU.intHnum(l0)) > 0 And _
                             (prin.gintSenClass(定義.JUGYO(L1).CRLT.intC).FLG = 1 Or prin.gintSenTeach(定義.JUGYO(L1).CRLT.intT).FLG = 1) Then
                                '消す予定時間帯と授業がダブル場合
                                'まず消す
                                定義.JUGYO(L1).JYU.intDnum(l0) = 0
                                定義.JUGYO(L1).JYU.intHnum(l0) = 0
                                ' intJnum links the placements of one run. If the removed
                                ' placement carries HOPT 11 to 13 or 21 to 23, every placement of
                                ' the lesson with the same intJnum is cleared too, so the run is
                                ' removed as a whole.
                                Jnum = 定義.JUGYO(L1).JYU.intJnum(l0)
                                LCH = 定義.JUGYO(L1).JYU.intKnum(l0)
                                Select Case 定義.JUGYO(L1).JYU.intHOPT(l0)
                                    Case 11, 12, 13 '連授業初回
                                        For L2 = 1 To 定義.JUGYO(L1).JYU.numMAX
                                            If Jnum = 定義.JUGYO(L1).JYU.intJnum(L2) Then
                                                定義.JUGYO(L1).JYU.intDnum(L2) = 0
                                                定義.JUGYO(L1).JYU.intHnum(L2) = 0
                                            End If
                                        Next L2
                                    Case 21, 22, 23 '連授業再
                                        For L2 = 1 To 定義.JUGYO(L1).JYU.numMAX
                                            If Jnum = 定義.JUGYO(L1).JYU.intJnum(L2) Then
                                                定義.JUGYO(L1).JYU.intDnum(L2) = 0
                                                定義.JUGYO(L1).JYU.intHnum(L2) = 0
                                            End If
                                        Next L2
                                End Select
                            End If
                        Next l0
                    End If
                Next L1
            End If
            ' Same removal for Sentaku entries, skipping entries already marked "行事" so existing
            ' events keep their slots.
            If 定義.gintSJyugyo > 0 Then
                l2 = 定義.gintSJyugyo
                For L1 = 1 To l2
                    If 定義.Sentaku(L1).JYU.numMAX > 0 And VB.Trim(定義.Sentaku(L1).JName(0)) <> "行事" Then
                        L4 = 定義.Sentaku(L1).JYU.numMAX
                        For l0 = L4 To 1 Step -1
                            JNO = 0
                            ' A CRLT row counts for placement l0 only when the l0-th character of
                            ' its jFlg is "○" and its class or teacher is flagged. For example, if
                            ' the second character of jFlg is anything else, row LB is ignored for
                            ' placement 2.
                            For LB = 1 To 定義.Sentaku(L1).intCRLTMAX
                                If VB.Mid(定義.Sentaku(L1).CRLT(LB).jFlg, l0, 1) = "○" Then
                                    If prin.gintSenClass(定義.Sentaku(L1).CRLT(LB).intC).FLG = 1 Or prin.gintSenTeach(定義.Sentaku(L1).CRLT(LB).intT).FLG = 1 Then
                                        JNO = 1
                                        Exit For
                                    End If
                                End If
                            Next LB
                            If JNO = 1 And gintJDEL.iNM(定義.Sentaku(L1).JYU.intDnum(l0), 定義.Sentaku(L1).JYU.intHnum(l0)) > 0 Then
                                定義.Sentaku(L1).JYU.intDnum(l0) = 0
                                定義.Sentaku(L1).JYU.intHnum(l0) = 0
                                ' As for JUGYO, but with run codes 31 to 33 and 41 to 43: every
                                ' placement sharing the removed one's intJnum is cleared.
                                Jnum = 定義.Sentaku(L1).JYU.intJnum(l0)
                                LCH = 定義.Sentaku(L1).JYU.intKnum(l0)
                                Select Case 定義.Sentaku(L1).JYU.intHOPT(l0)
                                    Case 31, 32, 33 '連授業初回
                                        For L2 = 1 To 定義.Sentaku(L1).JYU.numMAX
                                            If Jnum = 定義.Sentaku(L1).JYU.intJnum(L2) Then
                                                定義.Sentaku(L1).JYU.intDnum(L2) = 0
                                                定義.Sentaku(L1).JYU.intHnum(L2) = 0
                                            End If
                                        Next L2
                                    Case 41, 42, 43 '連授業再
                                        For L2 = 1 To 定義.Sentaku(L1).JYU.numMAX
                                            If Jnum = 定義.Sentaku(L1).JYU.intJnum(L2) Then
                                                定義.Sentaku(L1).JYU.intDnum(L2) = 0
                                                定義.Sentaku(L1).JYU.intHnum(L2) = 0
                                            End If
                                        Next L2
                                End Select
                            End If
                        Next l0
                    End If
                Next L1
            End If
            ' Slots are written into the Sentaku entry set up above: the one appended when
            ' Option1(0) is checked, otherwise the one chosen in ComboS (iGYFlg).
            If Option1(0).Checked = True Then
                L1 = 定義.gintSJyugyo
            Else
                L1 = iGYFlg
            End If
            定義.Sentaku(L1).JName(0) = "行事"
            定義.Sentaku(L1).JName1(0) = "行事"
            定義.Sentaku(L1).JName2(0) = "行事"
            ' l0 numbers event cells in day-major order (all hours of day 1, then day 2), so two
            ' adjacent hours of one day get consecutive indices, which the run check below relies
            ' on. Each cell is first written as a single slot with HOPT 40 and its own intJnum;
            ' hour 1 has no hour above and stays that way.
            l2 = 0
            l0 = 0
            For LA = 1 To 定義.gintDay
                For L3 = 1 To 定義.gintHour
                    If gintJDEL.iNM(LA, L3) = 1 Then
                        l0 = l0 + 1
                        l2 = l0
                        If L3 = 1 Then
                            定義.Sentaku(L1).JYU.intDnum(l0) = LA
                            定義.Sentaku(L1).JYU.intHnum(l0) = L3
                            定義.Sentaku(L1).JYU.intJnum(l0) = l2
                            定義.Sentaku(L1).JYU.intKnum(l0) = l0
                            定義.Sentaku(L1).JYU.intHOPT(l0) = 40
                        Else
                            定義.Sentaku(L1).JYU.intDnum(l0) = LA
                            定義.Sentaku(L1).JYU.intHnum(l0) = L3
                            定義.Sentaku(L1).JYU.intJnum(l0) = l2
                            定義.Sentaku(L1).JYU.intKnum(l0) = l0
                            定義.Sentaku(L1).JYU.intHOPT(l0) = 40
                            ' When the hour above on the same day is also an event hour, the two
                            ' join one run. The previous slot becomes 41 if it was a lone 40,
                            ' otherwise 42; this slot becomes 43 and takes the previous intJnum.
                            ' Day 2 hours 3, 4 and 5 give slots 1, 2, 3 with HOPT 41, 42, 43 and
                            ' intJnum 1, 1, 1.
                            If gintJDEL.iNM(LA, L3 - 1) = 1 Then
                                If 定義.Sentaku(L1).JYU.intHOPT(l0 - 1) = 40 Then
                                    定義.Sentaku(L1).JYU.intHOPT(l0 - 1) = 41
                                Else
                                    定義.Sentaku(L1).JYU.intHOPT(l0 - 1) = 42
                                End If
                                定義.Sentaku(L1).JYU.intHOPT(l0) = 43
                                定義.Sentaku(L1).JYU.intJnum(l0) = 定義.Sentaku(L1).JYU.intJnum(l0 - 1)
                            End If
                        End If
                        定義.gintKihon.iNM(LA, L3) = 1
                        ' Each event cell is also set to 1 in gintKihon and in the iOPT grid of
                        ' every class and teacher flagged in prin.
                        For L4 = 1 To 定義.gintClass
                            If prin.gintSenClass(L4).FLG = 1 Then
                                定義.Class_Renamed(L4).iOPT.iNM(LA, L3) = 1
                            End If
                        Next L4
                        For L4 = 1 To 定義.gintTeach
                            If prin.gintSenTeach(L4).FLG = 1 Then
                                定義.Teach(L4).iOPT.iNM(LA, L3) = 1
                            End If
                        Next L4
                    Else
                        ' A lesson-cut cell writes 0 into each flagged class's iOPT grid and 90
                        ' into each flagged teacher's; gintKihon and the Sentaku slots are not
                        ' touched for these cells.
                        If gintJDEL.iNM(LA, L3) = 2 Then
                            For L4 = 1 To 定義.gintClass
                                If prin.gintSenClass(L4).FLG = 1 Then
                                    定義.Class_Renamed(L4).iOPT.iNM(LA, L3) = 0
                                End If
                            Next L4
                            For L4 = 1 To 定義.gintTeach
                                If prin.gintSenTeach(L4).FLG = 1 Then
                                    定義.Teach(L4).iOPT.iNM(LA, L3) = 90
                                End If
                            Next L4
                        End If
                    End If

                Next L3
            Next LA
            ' After all writes, sJSSETALL(False) is called, frmSJyugyo is shown on the entry that
            ' received the slots, and sfrmPaintALLnMe(Me) is called.
            MainAndSub.sJSSETALL(False)
            frmSJyugyo.ComboS.SelectedIndex = L1
            frmSJyugyo.Visible = True
            MainAndSub.sfrmPaintALLnMe(Me)
        Else
            ' GYOJIFLG changed during the dialog: no placement is cleared or written, and the
            ' three ItteModosi counters get back the values saved before they were advanced.
            ItteModosi.TesuCNT = jGYFlg
            ItteModosi.ItteCount = jCRLT
            ItteModosi.ItteCountMAX = jnou
        End If

        Me.Hide()
        mdi2019.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Binds the designer controls into the Label1, Label3, Option1 and Picture2 arrays. Picture2
    ''' gets 25 slots, but only 1, 7 and 24 are filled, and only Picture2(24) is painted here.
    ''' </summary>
    Private Sub frmSetteiWZ3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ReDim Label1(2), Me.Label3(2), Option1(1)

        Label1(0) = _Label1_0
        Label1(1) = _Label1_1
        Label1(2) = _Label1_2
        Label3(0) = _Label3_0
        Label3(1) = _Label3_1
        Label3(2) = _Label3_2
        Option1(0) = _Option1_0
        Option1(1) = _Option1_1

        ReDim Picture2(24)
        Picture2(24) = _Picture2_24
        Picture2(1) = _Picture2_1
        Picture2(7) = _Picture2_7

        ' SentakuCHG must run before the radio set-up, because iGYFlg decides whether Option1(1),
        ' reuse of an existing event, is enabled; both branches start on Option1(0) with Text1
        ' shown.
        Me.Width = 340
        Me.Height = 414
        SentakuCHG()

        If iGYFlg > 0 Then
            Option1(0).Enabled = True
            Option1(1).Enabled = True
            Option1(0).Checked = True
            Text1.Visible = True
            ComboS.Visible = False
        Else
            Option1(0).Checked = True
            Option1(0).Enabled = True
            Option1(1).Enabled = False
            Text1.Visible = True
            ComboS.Visible = False
        End If
        SFin = True

        Picture2_Paint(Picture2(24))
        Picture1_Paint()
        PicY_Paint()
        PicJ_Paint()
        ' The guide text is shown through frmAutoReport only the first time, because
        ' MESfrmSetteiWZ3 is set to 1 afterwards.
        If 定義.MESfrmSetteiWZ3 = 0 Then
            定義.gstrGuideMES(1) = "クリックして行事の時間と授業カットの時間を指定します。" & _
            "続けてクリックすると[行事]-[授業カット]-[通常時間割]の順に変更できます。" & vbCr & vbCr & _
            "行事と授業カットの時間を指定したら「指定の行事を設定する」ボタンをクリックします。" & _
            "続いて対象の先生、クラスを指定します。" & vbCr & vbCr & "指定された先生の授業カット時間には" & _
            "先制禁制が設定され、指定されたクラスの授業カット時間は授業なしに設定されます。" & vbCr & vbCr & _
            "行事は「選択合同展開ＴＴ授業」の確定授業として登録されます。" & vbCr & vbCr & _
            "「一手戻し」で元に戻せます。"
            定義.gintGuideFLG = 1
            frmAutoReport.Visible = True
            定義.gintGuideNum = 0
            定義.MESfrmSetteiWZ3 = 1
        End If
    End Sub
    ''' <summary>
    ''' Re-enables mdi2019 however the form closes, including the title-bar button, which bypasses
    ''' Command1 and Command4.
    ''' </summary>
    Private Sub frmSetteiWZ3_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mdi2019.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the button becoming checked acts. Showing ComboS moves it to iGYFlg, which now passes
    ''' through ComboS_TextChanged because SFin is True.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged
        If SFin = False Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim Index As Short = CShort(eventSender.Tag)
            If Option1(0).Checked = True Then
                ComboS.Visible = False
                Text1.Visible = True
            Else
                ComboS.SelectedIndex = iGYFlg
                ComboS.Visible = True
                Text1.Visible = False
            End If
        End If
    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim L0 As Short
        Dim l1 As Short

        ' Converts the pointer to a 1-based cell: with XOsize = 120, X = 250 gives Int(2.08) + 1 =
        ' 3, the third day. The mark then cycles 0, 1, 2, 0, and only this cell is redrawn onto
        ' Picture1.Image.
        L0 = CShort(VB.Int(X / XOsize) + 1)
        l1 = CShort(VB.Int(Y / YOsize) + 1)

        If Picture1.Image Is Nothing Then Exit Sub
        Select Case gintJDEL.iNM(L0, l1)
            Case 0
                gintJDEL.iNM(L0, l1) = 1
            Case 1
                gintJDEL.iNM(L0, l1) = 2
            Case 2
                gintJDEL.iNM(L0, l1) = 0
        End Select
        Dim NN As Short
        Dim GG As System.Drawing.Graphics
        GG = System.Drawing.Graphics.FromImage(Picture1.Image)
        NN = 定義.gintKihon.iNM(L0, l1)
        ' Drawing rule shared with Picture1_Paint and the header toggles: a 1 shows ClsO(7), a 2
        ' shows ClsO(24) with a red cross, and a 0 shows the image for the gintKihon value.
        If gintJDEL.iNM(L0, l1) = 1 Then NN = 7 Else If gintJDEL.iNM(L0, l1) = 2 Then NN = 24
        GG.DrawImage(定義.ClsO(NN), XOsize * (L0 - 1) + XGsize, YOsize * (l1 - 1) + YGsize, Xsize, Ysize)
        If NN = 24 Then
            GG.DrawLine(System.Drawing.Pens.Red, XOsize * (L0 - 1) + XGsize, YOsize * (l1 - 1) + YGsize, XOsize * (L0 - 1) + XGsize + Xsize, _
            YOsize * (l1 - 1) + YGsize + Ysize)
            GG.DrawLine(System.Drawing.Pens.Red, XOsize * (L0 - 1) + XGsize + Xsize, YOsize * (l1 - 1) + YGsize, XOsize * (L0 - 1) + XGsize, _
            YOsize * (l1 - 1) + YGsize + Ysize)
        End If
        GG.Dispose()
        MainAndSub.sfrmPaintALLnMe(Me)
        Picture1.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Recomputes the geometry and redraws every cell from gintKihon and gintJDEL, so a resize or a
    ''' new day or hour count is picked up on the next call.
    ''' </summary>
    Private Sub Picture1_Paint()
        Dim L0 As Short
        Dim LA As Short
        Dim L3 As Short
        Dim NN As Short
        Dim gg As System.Drawing.Graphics

        On Error Resume Next
        ClsP(Picture1)

        gg = System.Drawing.Graphics.FromImage(Picture1.Image)

        ' Each image is one (count + 1)-th of the client size, centred in a pitch of one count-th.
        ' Width 600 with 5 days gives Xsize 100, XOsize 120 and XGsize 10, so day 2 starts at x =
        ' 130.
        Xsize = CSng(Picture1.ClientRectangle.Width / (定義.gintDay + 1))
        XOsize = CSng(Picture1.ClientRectangle.Width / 定義.gintDay)
        XGsize = CSng((XOsize - Xsize) / 2)
        Ysize = CSng(Picture1.ClientRectangle.Height / (定義.gintHour + 1))
        YOsize = CSng(Picture1.ClientRectangle.Height / 定義.gintHour)
        YGsize = CSng((YOsize - Ysize) / 2)

        For L0 = 1 To 定義.gintDay
            For L3 = 1 To 定義.gintHour
                NN = 定義.gintKihon.iNM(L0, L3)
                If gintJDEL.iNM(L0, L3) = 1 Then
                    NN = 7
                Else
                    If gintJDEL.iNM(L0, L3) = 2 Then
                        NN = 24
                    End If
                End If
                gg.DrawImage(定義.ClsO(NN), XOsize * (L0 - 1) + XGsize, YOsize * (L3 - 1) + YGsize, Xsize, Ysize)
                If NN = 24 Then
                    gg.DrawLine(System.Drawing.Pens.Red, XOsize * (L0 - 1) + XGsize, YOsize * (L3 - 1) + YGsize, XOsize * (L0 - 1) + XGsize + Xsize, _
                    YOsize * (L3 - 1) + YGsize + Ysize)
                    gg.DrawLine(System.Drawing.Pens.Red, XOsize * (L0 - 1) + XGsize + Xsize, YOsize * (L3 - 1) + YGsize, XOsize * (L0 - 1) + XGsize, _
                    YOsize * (L3 - 1) + YGsize + Ysize)
                End If
            Next L3
        Next L0
        gg.Dispose()
    End Sub

    ''' <summary>
    ''' Fills one legend box: its BackgroundImage becomes the Image to draw on, ClsO(Index) is
    ''' stretched over the client area, and index 24 gets a corner-to-corner red cross. Index comes
    ''' from the control's Tag.
    ''' </summary>
    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        Dim Index As Short = CShort(eventSender.Tag)
        Picture2(Index).Image = Picture2(Index).BackgroundImage
        Dim gg As System.Drawing.Graphics
        gg = System.Drawing.Graphics.FromImage(eventSender.Image)
        gg.DrawImage(定義.ClsO(Index), 0, 0, Picture2(Index).ClientRectangle.Width, Picture2(Index).ClientRectangle.Height)
        If Index = 24 Then
            gg.DrawLine(System.Drawing.Pens.Red, 0, 0, Picture2(Index).ClientRectangle.Width, Picture2(Index).ClientRectangle.Height)
            gg.DrawLine(System.Drawing.Pens.Red, 0, Picture2(Index).ClientRectangle.Height, Picture2(Index).ClientRectangle.Width, 0)
        End If
        gg.Dispose()
    End Sub


    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Only a press within the header's height arms iMBDown for the following release.
        If Y < 0 Or Y > PicJ.Height Then Exit Sub
        iMBDown = 1
    End Sub

    Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim L2 As Short
        Dim l1 As Short
        Dim FLG As Short
        Dim JYU As Short
        Dim LEN As Short
        Dim KOMA As Short
        Dim iD As Short
        Dim L3 As Short
        Dim NCHG As Short
        Dim l4 As Short
        Dim l5 As Short

        ' Dividing by &H100000 maps MouseButtons.Left to 1 and Right to 2. A right release returns
        ' at once; a left release inside the header toggles one hour across all days.
        If Button = 2 Then Exit Sub
        If Button = 1 Then
            L2 = 0
            If Y >= 0 And Y <= PicJ.Height And iMBDown = 1 Then
                ' Maps Y to a 1-based hour: height 400 and 8 hours give rows of 50, so Y = 120
                ' yields Int(119 / 50) + 1 = 3; the clamp keeps Y = 0 on hour 1.
                l1 = CShort(VB.Int((Y - 1) / (PicJ.Height / 定義.gintHour)) + 1)
                If l1 < 1 Then l1 = 1
                sGYOJICHGH(l1)
            End If
        End If
        Picture1_Paint()
        iMBDown = 0
    End Sub

    Private Sub PicJ_Paint()
        Dim MOJI As Single
        Dim YO As Single
        Dim NICHK As Single
        Dim NENG As Single
        Dim NENP As Single
        Dim LP As Short

        ' Labels are drawn only for 1 to 16 hours. MOJI is a twentieth of a row height, capped at
        ' a twentieth of the width, and the font is sized from 20 * MOJI. When the cap applies,
        ' each label moves down by (YO - MOJI) * 10 to stay centred in its row.
        If 定義.gintHour > 0 And 定義.gintHour < 17 Then
            ClsP(PicJ)
            Dim gg As System.Drawing.Graphics
            gg = System.Drawing.Graphics.FromImage(PicJ.Image)
            MOJI = CSng(((PicJ.Height / 定義.gintHour) / 20))
            YO = MOJI
            If MOJI > (PicJ.Width / 20) Then MOJI = CSng(PicJ.Width / 20)
            PicJ.Font = CFontSize(PicJ.Font, (MOJI * 20) / 1.333!)
            For LP = 1 To 定義.gintHour
                NENP = (YO * 20 * (LP - 1)) + ((YO - MOJI) * 10)
                ' NICHK starts at 0, so the first hour takes the one-character branch, and a
                ' longer label is split over two positions only after an earlier row left NICHK
                ' above 10. When gintOBIFLG is above 0, the row number replaces the label text, or
                ' only its second character in the split layout.
                If Len(定義.gstrHour(LP)) > 1 And NICHK > 10 Then
                    NICHK = PicJ.Width - (32 * MOJI)
                    gg.DrawString(VB.Left(定義.gstrHour(LP), 1), PicJ.Font, System.Drawing.Brushes.Black, NICHK, NENP)
                    NICHK = PicJ.Width - (19 * MOJI)
                    If gintOBIFLG <= 0 Then gg.DrawString(VB.Mid(定義.gstrHour(LP), 2, 1), PicJ.Font, System.Drawing.Brushes.Black, NICHK, NENP) Else gg.DrawString(VB.Trim(Str(LP)), PicJ.Font, System.Drawing.Brushes.Black, NICHK, NENP)
                Else
                    NICHK = PicJ.Width - (20 * MOJI)
                    If gintOBIFLG <= 0 Then gg.DrawString(VB.Left(定義.gstrHour(LP), 1), PicJ.Font, System.Drawing.Brushes.Black, NICHK, NENP) Else gg.DrawString(VB.Trim(Str(LP)), PicJ.Font, System.Drawing.Brushes.Black, NICHK, NENP)
                End If
            Next LP
            gg.Dispose()
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If X < 0 Or X > PicY.Width Then Exit Sub
        iMBDown = 1
    End Sub

    Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
        Dim Button As Short = CShort(eventArgs.Button \ &H100000)
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys \ &H10000)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim FLG As Short
        Dim iD As Short
        Dim JYU As Short
        Dim LEN As Short
        Dim KOMA As Short
        Dim L2 As Short
        Dim L3 As Short
        Dim NCHG As Short
        Dim l4 As Short
        Dim l5 As Short

        If Button = 2 Then Exit Sub
        If Button = 1 Then
            L2 = 0
            If X >= 0 And X <= PicY.Width And iMBDown = 1 Then
                ' Maps X to a 1-based day as the hour header maps Y: width 500 and 5 days give
                ' columns of 100, so X = 250 yields Int(249 / 100) + 1 = 3.
                iD = CShort(VB.Int((X - 1) / (PicY.Width / 定義.gintDay)) + 1)
                If iD < 1 Then iD = 1
                sGYOJICHGY(iD)
            End If
        End If
        iMBDown = 0
        Picture1_Paint()
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' ClsP(PicY) runs before the day-count check, so with more than 12 days or none the header
    ''' gets no labels; labels are drawn only when gintOBIFLG is 0 or less.
    ''' </summary>
    Private Sub PicY_Paint()
        Dim LP As Short
        Dim MOJI As Single
        Dim YO As Single
        Dim TIMESET As Single
        Dim TEMP As Single
        Dim topp As Single
        ClsP(PicY)
        Dim gg As Graphics
        gg = System.Drawing.Graphics.FromImage(PicY.Image)
        If 定義.gintDay > 12 Then Exit Sub
        If 定義.gintDay <= 0 Then Exit Sub
        MOJI = CSng(PicY.Width / 定義.gintDay / 20)
        YO = MOJI
        If MOJI > (PicY.Height / 20) Then MOJI = CSng(PicY.Height / 20)
        PicY.Font = CFontSize(PicY.Font, CSng(20 * MOJI) / 1.333!)
        topp = 0
        topp = CSng(PicY.Height - (20 * MOJI))
        If gintOBIFLG > 0 Then
            If 定義.gintHour * 定義.gintDay > 99 Then
                PicY.Font = CFontSize(PicY.Font, MOJI * 0.6 * 20)
                topp = CSng(PicY.Height - (14 * MOJI))
            End If
        End If
        For LP = 1 To 定義.gintDay
            TEMP = (YO * 20 * (LP - 1)) + ((YO - MOJI) * 10)  '＋（ＹＯ－ＭＯＪＩ）＊１０
            If gintOBIFLG <= 0 Then
                ' A label starting with one of the seven weekday characters is drawn as that
                ' single character, centred like the hour labels. Any other label shows up to
                ' three characters, 10 pixels into its column.
                Select Case VB.Left(定義.gstrDay(LP), 1)
                    Case "月", "火", "水", "木", "金", "土", "日"
                        gg.DrawString(VB.Left(定義.gstrDay(LP), 1), PicY.Font, System.Drawing.Brushes.Black, TEMP, topp)
                    Case Else
                        TEMP = (YO * 20 * (LP - 1)) + 10
                        gg.DrawString(VB.Left(定義.gstrDay(LP), 3), PicY.Font, System.Drawing.Brushes.Black, TEMP, topp)
                End Select
            End If
        Next LP
        gg.Dispose()
    End Sub

''' <summary>
''' Toggles a whole day column as one unit. The column's state is its first nonzero mark from the
''' top, or 0 if all are 0, and every cell moves to that state's successor. All 0 become 1, a
''' leading 1 makes the column all 2, and a leading 2 clears it, so marks 0, 2, 1 from the top
''' become 0, 0, 0.
''' </summary>
Private Sub sGYOJICHGY(ByRef iD As Short)
    Dim l0 As Short, iFLG As Short
    Dim l5 As Short, l4 As Short
    Dim nn As Short
    iFLG = 0
        For l0 = 1 To 定義.gintHour
            If gintJDEL.iNM(iD, l0) = 1 Then
                iFLG = 1
                Exit For
            ElseIf gintJDEL.iNM(iD, l0) = 2 Then
                iFLG = 2
                Exit For
            End If
        Next
        ' Picture1.Image is created through ClsP if absent, then each cell of the column is
        ' redrawn, with the red cross inset about 10 pixels from the image edges.
        If Picture1.Image Is Nothing Then ClsP(Picture1)
        Dim gg As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
    For l0 = 1 To 定義.gintHour
                Select Case iFLG
                    Case 0
                        gintJDEL.iNM(iD, l0) = 1
                    Case 1
                        gintJDEL.iNM(iD, l0) = 2
                    Case 2
                        gintJDEL.iNM(iD, l0) = 0
                End Select
            nn = 定義.gintKihon.iNM(iD, l0)
            If gintJDEL.iNM(iD, l0) = 1 Then nn = 7 Else If gintJDEL.iNM(iD, l0) = 2 Then nn = 24
            gg.DrawImage(定義.ClsO(nn), XOsize * (iD - 1) + XGsize, YOsize * (l0 - 1) + YGsize, Xsize, Ysize)
            If nn = 24 Then
                gg.DrawLine(System.Drawing.Pens.Red, XOsize * (iD - 1) + XGsize + 10, YOsize * (l0 - 1) + YGsize + 11, XOsize * (iD - 1) + XGsize + Xsize - 10, _
                YOsize * (l0 - 1) + YGsize + Ysize - 10)
                gg. _
                DrawLine(System.Drawing.Pens.Red, XOsize * (iD - 1) + XGsize + Xsize - 10, YOsize * (l0 - 1) + YGsize + 11, XOsize * (iD - 1) + XGsize + 10, _
                YOsize * (l0 - 1) + YGsize + Ysize - 10)
            End If
        Next
        gg.Dispose()
End Sub
    ''' <summary>
    ''' Same toggle for one hour row across all days, scanning days from left to right for the
    ''' leading mark, and redrawn in place with the inset cross.
    ''' </summary>
    Private Sub sGYOJICHGH(ByRef iH As Short)
        Dim l0 As Short, iFLG As Short
        Dim l5 As Short, l4 As Short
        Dim nn As Short
        iFLG = 0
        For l0 = 1 To 定義.gintDay
            If gintJDEL.iNM(l0, iH) = 1 Then
                iFLG = 1
                Exit For
            ElseIf gintJDEL.iNM(l0, iH) = 2 Then
                iFLG = 2
                Exit For
            End If
        Next
        If Picture1.Image Is Nothing Then ClsP(Picture1)
        Dim gg As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
        For l0 = 1 To 定義.gintDay
            Select Case iFLG
                Case 0
                    gintJDEL.iNM(l0, iH) = 1
                Case 1
                    gintJDEL.iNM(l0, iH) = 2
                Case 2
                    gintJDEL.iNM(l0, iH) = 0
            End Select
            nn = 定義.gintKihon.iNM(l0, iH)
            If gintJDEL.iNM(l0, iH) = 1 Then nn = 7 Else If gintJDEL.iNM(l0, iH) = 2 Then nn = 24
            gg.DrawImage(定義.ClsO(nn), XOsize * (l0 - 1) + XGsize, YOsize * (iH - 1) + YGsize, Xsize, Ysize)
            If nn = 24 Then
                gg.DrawLine(System.Drawing.Pens.Red, XOsize * (l0 - 1) + XGsize + 10, YOsize * (iH - 1) + YGsize + 11, XOsize * (l0 - 1) + XGsize + Xsize - 10, _
                YOsize * (iH - 1) + YGsize + Ysize - 10)
                gg. _
                DrawLine(System.Drawing.Pens.Red, XOsize * (l0 - 1) + XGsize + Xsize - 10, YOsize * (iH - 1) + YGsize + 10, XOsize * (l0 - 1) + XGsize + 11, _
                YOsize * (iH - 1) + YGsize + Ysize - 10)
            End If
        Next
        gg.Dispose()
    End Sub
End Class
