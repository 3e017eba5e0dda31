' Rebuilds lookup combo boxes from the global teacher and lesson tables, fills fixed grade lists,
' repaints open MDI timetable views after a lesson entry changes, pads strings to full-width fixed
' lengths, gathers a class's homeroom teacher names, and splits a group of slots off a JUGYO entry
' into a new one. The combo fillers share one sequence: disable the box, clear it, insert a blank
' at index 0, add values, select one, then restore the enabled state. fJSplit grows JUGYO and
' gintJyugyo together and returns the new entry's position through its ByRef arguments, so the
' caller continues on the split-off entry.
Partial Module MainAndSub
    ''' <summary>
    ''' Repaints only the open child windows that show the class, room, lesson or teacher of
    ''' jyuCRLT, and only when the entry has at least one placed slot.
    ''' </summary>
    Public Sub sfrmPaintCRLT(ByRef jyuCRLT As 定義.tblJYUGYO)
        Dim jj As Integer, jyu As Integer
        Dim frm As Object

        If jyuCRLT.JYU.numMAX <= 0 Then Exit Sub

        ' jj becomes 1 once a slot has both a day (intDnum) and a period (intHnum) above zero; an
        ' entry with no such slot leaves every view unchanged.
        jj = 0
        For jyu = 1 To jyuCRLT.JYU.numMAX
            If jyuCRLT.JYU.intDnum(jyu) > 0 And jyuCRLT.JYU.intHnum(jyu) > 0 Then jj = 1 : Exit For
        Next jyu
        If jj <> 1 Then Exit Sub

        ' frm is declared as Object, so lblClass, lblRoom, lblLesson and LblTeach are resolved at
        ' run time by late binding; each form name therefore has to match a form that has the
        ' label it reads.
        For Each frm In mdi2019.MdiChildren
            If frm.Name = "frmClassS" Then
                If Val(frm.lblClass.Text) = jyuCRLT.CRLT.intC Then
                    frmClassS.frmClassS_Paint(frm)
                End If
            ElseIf frm.Name = "frmClassJS" Then
                If Val(frm.lblClass.Text) = jyuCRLT.CRLT.intC Then
                    frmClassJS.frmClassJS_Paint(frm)
                End If
            ElseIf frm.Name = "frmClassJA" Then
                ' The frmClassJA and frmTeachJA views are repainted without a label check, so they
                ' refresh for any entry that gets past the earlier tests.
                frmClassJA.frmClassJA_Paint(frm)
            ElseIf frm.Name = "frmRoomS" Then
                If Val(frm.lblRoom.Text) = jyuCRLT.CRLT.intR Then
                    frmRoomS.frmRoomS_Paint(frm)
                End If
            ElseIf frm.Name = "frmLessonS" Then
                If Val(frm.lblLesson.Text) = jyuCRLT.CRLT.intL Then
                    frmLessonS.frmLessonS_Paint(frm)
                End If
            ElseIf frm.Name = "frmTeachS" Then
                If Val(frm.LblTeach.Text) = jyuCRLT.CRLT.intT Then
                    frmTeachS.frmTeachS_Paint(frm)
                End If
            ElseIf frm.Name = "frmTeachJS" Then
                If Val(frm.LblTeach.Text) = jyuCRLT.CRLT.intT Then
                    frmTeachJS.frmTeachJS_Paint(frm)
                End If
            ElseIf frm.Name = "frmTeachJA" Then
                frmTeachJA.frmTeachJA_Paint(frm)
            End If
        Next frm
    End Sub
    ''' <summary>
    ''' Lists each distinct trimmed strZoku2 of the teachers, in first-seen order, after a blank
    ''' item at index 0.
    ''' </summary>
    Public Sub sComb1Set(ByRef comb1 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim frm As Windows.Forms.Form = comb1.FindForm
        Dim ctrl As Windows.Forms.Control
        Dim bEnabled As Boolean, jj As Integer
        Dim iTeach As Integer, j As Integer

        ' The box is disabled while its items change and is re-enabled at the end only if it
        ' started enabled.
        bEnabled = comb1.Enabled
        If bEnabled = True Then comb1.Enabled = False

        comb1.Items.Clear()
        comb1.Items.Insert(0, "")

        jj = 0
        ' With no teachers, only the blank item remains and no selection is made.
        If Not (gintTeach > 0) Then comb1.Enabled = bEnabled : Exit Sub
        For j = 1 To gintTeach
            ' Teacher 1's value is always inserted at index 1, even when it is blank, so jj counts
            ' that item from the start.
            If j = 1 Then
                comb1.Items.Insert(1, Trim(Teach(j).strZoku2))
                jj = 1
            ElseIf Trim(Teach(j).strZoku2) <> "" Then
                ' A linear search of items 1..jj; when nothing matches, the For loop ends with
                ' iTeach = jj + 1, which is the signal checked next.
                For iTeach = 1 To jj
                    If Trim(Teach(j).strZoku2) = comb1.Items.Item(iTeach).ToString Then Exit For
                Next iTeach
                ' Example: values "A", "", "B", "A" give items "", "A", "B" with jj = 2; the empty
                ' value and the repeated "A" are skipped.
                If iTeach > jj Then
                    jj += 1
                    comb1.Items.Insert(jj, Trim(Teach(j).strZoku2))
                End If
            End If
        Next j

        ' Only controls named ToolTip1 directly on the form get the message; jj = 1 means teacher
        ' 1's value was the only item added.
        For Each ctrl In frm.Controls
            If ctrl.Name = "ToolTip1" Then
                If jj = 1 Then
                    ctrl.Text = "科コメントの登録がありませんでした"
                Else
                    ctrl.Text = "登録されている科コメントにチェックをつけます"
                End If
            End If
        Next ctrl
        ' Selects the last distinct value added, or index 1 when only teacher 1's value was added.
        comb1.SelectedIndex = jj

        If bEnabled = True Then comb1.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Follows the same steps as sComb1Set, but reads strZoku2 from Lesson(1..gintLesson) and
    ''' returns early when gintLesson is not above zero.
    ''' </summary>
    Public Sub sComb1LSNSet(ByRef comb1 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim frm As Windows.Forms.Form = comb1.FindForm
        Dim ctrl As Windows.Forms.Control
        Dim bEnabled As Boolean, jj As Integer
        Dim iTeach As Integer, j As Integer

        bEnabled = comb1.Enabled
        If bEnabled = True Then comb1.Enabled = False

        comb1.Items.Clear()
        comb1.Items.Insert(0, "")

        jj = 0
        If Not (gintLesson > 0) Then comb1.Enabled = bEnabled : Exit Sub
        For j = 1 To gintLesson
            If j = 1 Then
                comb1.Items.Insert(1, Trim(Lesson(j).strZoku2))
                jj = 1
            ElseIf Trim(Lesson(j).strZoku2) <> "" Then
                For iTeach = 1 To jj
                    If Trim(Lesson(j).strZoku2) = comb1.Items.Item(iTeach).ToString Then Exit For
                Next iTeach
                If iTeach > jj Then
                    jj += 1
                    comb1.Items.Insert(jj, Trim(Lesson(j).strZoku2))
                End If
            End If
        Next j

        For Each ctrl In frm.Controls
            If ctrl.Name = "ToolTip1" Then
                If jj = 1 Then
                    ctrl.Text = "科コメントの登録がありませんでした"
                Else
                    ctrl.Text = "登録されている科コメントにチェックをつけます"
                End If
            End If
        Next ctrl
        comb1.SelectedIndex = jj

        If bEnabled = True Then comb1.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Loads a fixed list of 19 grade labels after a blank and selects the one equal to strA; with
    ''' no match, k stays 0, so the blank is selected.
    ''' </summary>
    Public Sub sComb2Set(ByRef comb2 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim bEnabled As Boolean, k As Integer

        bEnabled = comb2.Enabled
        If bEnabled = True Then comb2.Enabled = False

        comb2.Items.Clear()
        comb2.Items.Insert(0, "")

        k = 0

        comb2.Items.Insert(1, "１年")
        If strA = "１年" Then k = 1
        comb2.Items.Insert(2, "２年")
        If strA = "２年" Then k = 2
        comb2.Items.Insert(3, "３年")
        If strA = "３年" Then k = 3
        comb2.Items.Insert(4, "４年")
        If strA = "４年" Then k = 4
        comb2.Items.Insert(5, "５年")
        If strA = "５年" Then k = 5
        comb2.Items.Insert(6, "６年")
        If strA = "６年" Then k = 6
        comb2.Items.Insert(7, "中１年")
        If strA = "中１年" Then k = 7
        comb2.Items.Insert(8, "中２年")
        If strA = "中２年" Then k = 8
        comb2.Items.Insert(9, "中３年")
        If strA = "中３年" Then k = 9

        comb2.Items.Insert(10, "高１年")
        If strA = "高１年" Then k = 10
        comb2.Items.Insert(11, "高２年")
        If strA = "高２年" Then k = 11
        comb2.Items.Insert(12, "高３年")
        If strA = "高３年" Then k = 12
        comb2.Items.Insert(13, "高４年")
        If strA = "高４年" Then k = 13
        comb2.Items.Insert(14, "短１年")
        If strA = "短１年" Then k = 14
        comb2.Items.Insert(15, "短２年")
        If strA = "短２年" Then k = 15

        ' ほか sits at index 16, and ７年 to ９年 follow it at 17 to 19, so the index of a label is not
        ' its grade number.
        comb2.Items.Insert(16, "ほか")
        If strA = "ほか" Then k = 16
        comb2.Items.Insert(17, "７年")
        If strA = "７年" Then k = 17
        comb2.Items.Insert(18, "８年")
        If strA = "８年" Then k = 18
        comb2.Items.Insert(19, "９年")
        If strA = "９年" Then k = 19

        ' Example: strA = "中２年" sets k = 8, and the box shows 中２年.
        comb2.SelectedIndex = k

        If bEnabled = True Then comb2.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Fills a grid column's shared item list with the same 20 entries in the same order, so
    ''' indexes line up with the ComboBox overload.
    ''' </summary>
    Public Sub sComb2Set(ByRef comb2 As System.Windows.Forms.DataGridViewComboBoxColumn, ByVal strA As String)
        Dim k As Integer

        comb2.Items.Clear()
        comb2.Items.Insert(0, "")

        k = 16

        comb2.Items.Insert(1, "１年")
        If strA = "１年" Then k = 1
        comb2.Items.Insert(2, "２年")
        If strA = "２年" Then k = 2
        comb2.Items.Insert(3, "３年")
        If strA = "３年" Then k = 3
        comb2.Items.Insert(4, "４年")
        If strA = "４年" Then k = 4
        comb2.Items.Insert(5, "５年")
        If strA = "５年" Then k = 5
        comb2.Items.Insert(6, "６年")
        If strA = "６年" Then k = 6
        comb2.Items.Insert(7, "中１年")
        If strA = "中１年" Then k = 7
        comb2.Items.Insert(8, "中２年")
        If strA = "中２年" Then k = 8
        comb2.Items.Insert(9, "中３年")
        If strA = "中３年" Then k = 9

        comb2.Items.Insert(10, "高１年")
        If strA = "高１年" Then k = 10
        comb2.Items.Insert(11, "高２年")
        If strA = "高２年" Then k = 11
        comb2.Items.Insert(12, "高３年")
        If strA = "高３年" Then k = 12
        comb2.Items.Insert(13, "高４年")
        If strA = "高４年" Then k = 13
        comb2.Items.Insert(14, "短１年")
        If strA = "短１年" Then k = 14
        comb2.Items.Insert(15, "短２年")
        If strA = "短２年" Then k = 15

        comb2.Items.Insert(16, "ほか")
        If strA = "ほか" Then k = 16
        comb2.Items.Insert(17, "７年")
        If strA = "７年" Then k = 17
        comb2.Items.Insert(18, "８年")
        If strA = "８年" Then k = 18
        comb2.Items.Insert(19, "９年")
        If strA = "９年" Then k = 19

        If strA <> "" And k = 0 Then k = 16

    End Sub

    ''' <summary>
    ''' Follows the same steps as sComb1Set, but lists the teachers' distinct strZoku4 values and
    ''' sets a different ToolTip1 message.
    ''' </summary>
    Public Sub sComb3Set(ByRef comb3 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim frm As Windows.Forms.Form = comb3.FindForm
        Dim ctrl As Windows.Forms.Control
        Dim bEnabled As Boolean, jj As Integer
        Dim iTeach As Integer, j As Integer

        bEnabled = comb3.Enabled
        If bEnabled = True Then comb3.Enabled = False

        comb3.Items.Clear()
        comb3.Items.Insert(0, "")

        jj = 0
        If Not (gintTeach > 0) Then comb3.Enabled = bEnabled : Exit Sub
        For j = 1 To gintTeach
            If j = 1 Then
                comb3.Items.Insert(1, Trim(Teach(j).strZoku4))
                jj = 1
            ElseIf Trim(Teach(j).strZoku4) <> "" Then
                For iTeach = 1 To jj
                    ' The item is compared as an Object, not through ToString as in sComb1Set, so
                    ' the comparison is resolved at run time.
                    If Trim(Teach(j).strZoku4) = comb3.Items.Item(iTeach) Then Exit For
                Next iTeach
                If iTeach > jj Then
                    jj += 1
                    comb3.Items.Insert(jj, Trim(Teach(j).strZoku4))
                End If
            End If
        Next j

        For Each ctrl In frm.Controls
            If ctrl.Name = "ToolTip1" Then
                If jj = 1 Then
                    ctrl.Text = "校務の登録がありませんでした"
                Else
                    ctrl.Text = "登録されている校務にチェックをつけます"
                End If
            End If
        Next ctrl
        comb3.SelectedIndex = jj

        If bEnabled = True Then comb3.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Returns a string of length iNN converted to full-width characters. Longer input is cut, and
    ''' shorter input is padded with full-width spaces.
    ''' </summary>
    Public Function fSTRNW(ByVal strAA As String, ByVal iNN As Integer) As String
        Dim strB As String

        strB = strAA + "　　　　　　　　　　　　　　　　　　　　　"
        strB = Left(strB, iNN)
        fSTRNW = StrConv(strB, vbWide)
    End Function

    ''' <summary>
    ''' Rebuilds strZoku3 of class CC from scratch as the trimmed names of every teacher whose
    ''' intRoom equals CC, joined with "、" in teacher order. It is left empty when no teacher
    ''' matches.
    ''' </summary>
    Public Sub sTanninSet(ByRef CC As Integer)
        Dim iTeach As Integer
        Class_Renamed(CC).strZoku3 = ""
        For iTeach = 1 To gintTeach
            If Teach(iTeach).intRoom = CC Then
                If Trim(Class_Renamed(CC).strZoku3) = "" Then
                    Class_Renamed(CC).strZoku3 = Trim(Teach(iTeach).strName)
                Else
                    Class_Renamed(CC).strZoku3 = Trim(Class_Renamed(CC).strZoku3) + "、" + Trim(Teach(iTeach).strName)
                End If
            End If
        Next iTeach
    End Sub
    ''' <summary>
    ''' Moves the slots of JUGYO(JJ) whose intJnum equals Jn into a new entry at the end of JUGYO.
    ''' It returns 1 and changes nothing when every slot belongs to Jn, including when numMAX is 0.
    ''' </summary>
    Public Function fJSplit(ByRef JJ As Integer, ByRef Jn As Integer) As Integer
        Dim jyu As Integer, numC As Integer

        numC = 0
        For jyu = 1 To JUGYO(JJ).JYU.numMAX
            If Jn = JUGYO(JJ).JYU.intJnum(jyu) Then numC += 1
        Next jyu
        If numC = JUGYO(JJ).JYU.numMAX Then
            fJSplit = 1
            Exit Function
        End If

        ' The array is kept one element past gintJyugyo, and that spare element is initialized, so
        ' an entry always exists just beyond the last one in use.
        gintJyugyo += 1
        ReDim Preserve JUGYO(gintJyugyo + 1)
        JUGYO(gintJyugyo + 1).Initialize()
        ' The new entry starts as a clone of JJ so that its other fields carry over; its slot list
        ' is rebuilt below.
        JUGYO(gintJyugyo) = tJYUGYOClones(JUGYO(JJ))
        sItteJ(gintJyugyo)
        JUGYO(gintJyugyo).JYU.numMAX = 0
        ' The loop bound is still JJ's old numMAX, because the decrement happens only after the
        ' loop.
        For jyu = 1 To JUGYO(JJ).JYU.numMAX
            JUGYO(gintJyugyo).JYU.intDnum(jyu) = 0
            JUGYO(gintJyugyo).JYU.intHnum(jyu) = 0
            JUGYO(gintJyugyo).JYU.intJnum(jyu) = 0
            JUGYO(gintJyugyo).JYU.intKnum(jyu) = 0
            JUGYO(gintJyugyo).JYU.intHOPT(jyu) = 0
            ' Matching slots are packed from position 1 into the new entry, each as group 1 with
            ' intKnum equal to its new position. This reads JJ's slot jyu before the shift below
            ' overwrites it.
            If Jn = JUGYO(JJ).JYU.intJnum(jyu) Then
                JUGYO(gintJyugyo).JYU.numMAX += 1
                JUGYO(gintJyugyo).JYU.intDnum(JUGYO(gintJyugyo).JYU.numMAX) = JUGYO(JJ).JYU.intDnum(jyu)
                JUGYO(gintJyugyo).JYU.intHnum(JUGYO(gintJyugyo).JYU.numMAX) = JUGYO(JJ).JYU.intHnum(jyu)
                JUGYO(gintJyugyo).JYU.intHOPT(JUGYO(gintJyugyo).JYU.numMAX) = JUGYO(JJ).JYU.intHOPT(jyu)
                JUGYO(gintJyugyo).JYU.intJnum(JUGYO(gintJyugyo).JYU.numMAX) = 1
                JUGYO(gintJyugyo).JYU.intKnum(JUGYO(gintJyugyo).JYU.numMAX) = JUGYO(gintJyugyo).JYU.numMAX
            End If
            ' From the first slot with intJnum >= Jn onward, each slot takes the values numC
            ' positions further on, and its intJnum is lowered by numC. For example, with Jn = 2
            ' and numC = 2, slot 2 takes slot 4's values.
            If Jn <= JUGYO(JJ).JYU.intJnum(jyu) Then
                ' The code treats 32 as the last slot index, so a slot with no source that far
                ' along is zeroed.
                If jyu + numC <= 32 Then
                    JUGYO(JJ).JYU.intDnum(jyu) = JUGYO(JJ).JYU.intDnum(jyu + numC)
                    JUGYO(JJ).JYU.intHnum(jyu) = JUGYO(JJ).JYU.intHnum(jyu + numC)
                    JUGYO(JJ).JYU.intHOPT(jyu) = JUGYO(JJ).JYU.intHOPT(jyu + numC)
                    JUGYO(JJ).JYU.intJnum(jyu) = JUGYO(JJ).JYU.intJnum(jyu + numC) - numC
                Else
                    JUGYO(JJ).JYU.intDnum(jyu) = 0
                    JUGYO(JJ).JYU.intHnum(jyu) = 0
                    JUGYO(JJ).JYU.intHOPT(jyu) = 0
                    JUGYO(JJ).JYU.intJnum(jyu) = 0
                    JUGYO(JJ).JYU.intKnum(jyu) = 0
                End If
            End If
        Next jyu
        JUGYO(JJ).JYU.numMAX -= numC
        ' The caller's JJ and Jn now point at the new entry and its single group 1.
        JJ = gintJyugyo
        Jn = 1
        fJSplit = 0
    End Function
End Module
