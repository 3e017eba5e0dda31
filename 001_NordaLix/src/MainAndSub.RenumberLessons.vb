' Renumbers the JUGYO, Sentaku and Lesson tables so that each entry's intNum equals its position,
' then carries the change into the references to those numbers handled here. Each renumbering
' fills the shared TranTBL array, which maps an old number to its new position, and rewrites
' references through it. It then clears TranTBL, restores gintDAME and ends with sJSSETALL(True).
' The first two routines also walk every day and hour of the class, room, unit and teacher
' timetables, remap the entries of their kind, drop entries that end up 0 and close the gaps.
' fsMTrim strips every space and tab from a string, and subMakeClassRoom appends generated
' classes, each with a same-named room.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module MainAndSub

    ''' <summary>
    ''' Makes JUGYO(1..gintJyugyo).intNum equal 1..gintJyugyo and remaps timetable entries whose
    ''' intHOPT is below 29. For example, old numbers 2, 3, 1 give TranTBL(2)=1, TranTBL(3)=2 and
    ''' TranTBL(1)=3, so a slot entry holding 3 becomes 2.
    ''' </summary>
    Public Sub ReNumJyugyo()
        Dim N, i, ii, K, z As Integer, WAZA(10) As Integer
        Dim MAXK As Integer
        Dim wgintDAME As Integer
        ' gintDAME is held at 1 while the tables are rewritten, and the saved value is put back
        ' before sJSSETALL runs.
        wgintDAME = gintDAME : gintDAME = 1
        ' sItteJ(0) is called only when BackFLG is 0, and before any number is changed.
        If BackFLG = 0 Then sItteJ(0)
        ' TranTBL is indexed by old number. Slots that are not filled stay 0, so an old number
        ' that no JUGYO entry had maps to 0 and its timetable entries are later dropped.
        ReDim TranTBL(gintJyugyo + 1)
        ' MAXK tracks the largest index TranTBL must hold, starting at the entry count plus one.
        MAXK = gintJyugyo + 1
        For N = 1 To gintJyugyo
            ' A larger old number grows the table with Preserve, so earlier mappings survive; with
            ' 3 lessons and an old number 9, TranTBL grows from 0..4 to 0..10.
            If JUGYO(N).intNum > MAXK Then
                MAXK = JUGYO(N).intNum
                ReDim Preserve TranTBL(MAXK + 1)
            End If
            ' The mapping is recorded before intNum is overwritten, because the old value is the
            ' index. If two entries share an old number, the later entry's position wins.
            TranTBL(JUGYO(N).intNum) = N : JUGYO(N).intNum = N
        Next N
        ' Every day and hour is visited, and the same remap-and-compact pass runs over the class,
        ' room, unit and teacher timetables in turn.
        For ii = 1 To gintDay
            For i = 1 To gintHour
                For N = 1 To gintClass
                    ' WAZA(0) counts the entries that survive in this slot, and WAZA(1..10) record
                    ' their original positions, so it is cleared for every slot.
                    Array.Clear(WAZA, 0, WAZA.Length)
                    ' intNum(0) holds the slot's entry count. A slot with none is left untouched,
                    ' including its count.
                    If InClass(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InClass(N).DDHH(ii, i).intNum(0)
                            ' Only entries with intHOPT under 29 hold lesson numbers to remap.
                            ' Other entries keep their number and only take part in the
                            ' compaction.
                            If InClass2(N).DDHH(ii, i).intHOPT(z) < 29 Then '行事以外
                                ' An old number above gintJyugyo is set to 0 instead of being
                                ' looked up, so the entry is dropped below.
                                If Not InClass(N).DDHH(ii, i).intNum(z) > gintJyugyo Then
                                    InClass(N).DDHH(ii, i).intNum(z) = TranTBL(InClass(N).DDHH(ii, i).intNum(z))
                                Else
                                    InClass(N).DDHH(ii, i).intNum(z) = 0
                                End If
                            End If
                            ' An entry whose number is now 0, or was already 0 or negative, is not
                            ' recorded, which removes it from the slot.
                            If InClass(N).DDHH(ii, i).intNum(z) > 0 Then
                                ' The comparison yields -1 when True, so subtracting it adds 1
                                ' while the count is below 10. At 10 the count stays put, and each
                                ' further survivor overwrites WAZA(10).
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        ' Survivors move down to positions 1..K in their original order, and
                        ' copying in place works because WAZA(z) is never less than z. With
                        ' entries 1, 2, 3 and entry 2 cleared, WAZA holds 2, 1, 3, so position 2
                        ' takes position 3's values and the count becomes 2.
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                ' intNum, intKnum, intJnum and intHOPT move together so that one
                                ' entry's fields stay aligned across InClass and InClass2.
                                InClass(N).DDHH(ii, i).intNum(z) = InClass(N).DDHH(ii, i).intNum(WAZA(z))
                                InClass(N).DDHH(ii, i).intKnum(z) = InClass(N).DDHH(ii, i).intKnum(WAZA(z))
                                InClass2(N).DDHH(ii, i).intJnum(z) = InClass2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InClass2(N).DDHH(ii, i).intHOPT(z) = InClass2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        ' The new count is stored even when it is 0, and positions beyond it keep
                        ' their old values.
                        InClass(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
                ' Rooms repeat the class steps on InRoom and InRoom2, taking intHOPT from the
                ' second table.
                For N = 1 To gintRoom
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InRoom(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InRoom(N).DDHH(ii, i).intNum(0)
                            If InRoom2(N).DDHH(ii, i).intHOPT(z) < 29 Then '行事以外
                                If Not InRoom(N).DDHH(ii, i).intNum(z) > gintJyugyo Then
                                    InRoom(N).DDHH(ii, i).intNum(z) = TranTBL(InRoom(N).DDHH(ii, i).intNum(z))
                                Else
                                    InRoom(N).DDHH(ii, i).intNum(z) = 0
                                End If
                            End If
                            If InRoom(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InRoom(N).DDHH(ii, i).intNum(z) = InRoom(N).DDHH(ii, i).intNum(WAZA(z))
                                InRoom(N).DDHH(ii, i).intKnum(z) = InRoom(N).DDHH(ii, i).intKnum(WAZA(z))
                                InRoom2(N).DDHH(ii, i).intJnum(z) = InRoom2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InRoom2(N).DDHH(ii, i).intHOPT(z) = InRoom2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InRoom(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
                For N = 1 To gintLesson '単元
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InLesson(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InLesson(N).DDHH(ii, i).intNum(0)
                            If InLesson2(N).DDHH(ii, i).intHOPT(z) < 29 Then '行事以外
                                If Not InLesson(N).DDHH(ii, i).intNum(z) > gintJyugyo Then
                                    InLesson(N).DDHH(ii, i).intNum(z) = TranTBL(InLesson(N).DDHH(ii, i).intNum(z))
                                Else
                                    InLesson(N).DDHH(ii, i).intNum(z) = 0
                                End If
                            End If
                            If InLesson(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InLesson(N).DDHH(ii, i).intNum(z) = InLesson(N).DDHH(ii, i).intNum(WAZA(z))
                                InLesson(N).DDHH(ii, i).intKnum(z) = InLesson(N).DDHH(ii, i).intKnum(WAZA(z))
                                InLesson2(N).DDHH(ii, i).intJnum(z) = InLesson2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InLesson2(N).DDHH(ii, i).intHOPT(z) = InLesson2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InLesson(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N

                ' Teachers come last with the same steps. The order of the four tables does not
                ' matter, since each reads only its own entries and the unchanged TranTBL.
                For N = 1 To gintTeach '教師月間授業時間数
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InTeach(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InTeach(N).DDHH(ii, i).intNum(0)
                            If InTeach2(N).DDHH(ii, i).intHOPT(z) < 29 Then '行事以外
                                If Not InTeach(N).DDHH(ii, i).intNum(z) > gintJyugyo Then
                                    InTeach(N).DDHH(ii, i).intNum(z) = TranTBL(InTeach(N).DDHH(ii, i).intNum(z))
                                Else
                                    InTeach(N).DDHH(ii, i).intNum(z) = 0
                                End If
                            End If
                            If InTeach(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InTeach(N).DDHH(ii, i).intNum(z) = InTeach(N).DDHH(ii, i).intNum(WAZA(z))
                                InTeach(N).DDHH(ii, i).intKnum(z) = InTeach(N).DDHH(ii, i).intKnum(WAZA(z))
                                InTeach2(N).DDHH(ii, i).intJnum(z) = InTeach2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InTeach2(N).DDHH(ii, i).intHOPT(z) = InTeach2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InTeach(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
            Next i
        Next ii
        ' TranTBL is released only after every timetable has been remapped, so it is valid only
        ' during a renumbering call.
        TranTBL = Nothing
        gintDAME = wgintDAME
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Renumbers the first BintSjyugyo Sentaku entries the same way, but it remaps only timetable
    ''' entries whose intHOPT is above 29. Each such number is looked up in TranTBL with no range
    ''' test, so it must lie within TranTBL's bounds. The count is passed by reference and only
    ''' read.
    ''' </summary>
    Public Sub ReNumSJyugyo(ByRef BintSjyugyo As Integer)
        Dim N, i, ii, K, z As Integer, WAZA(10) As Integer
        Dim wgintDAME As Integer
        wgintDAME = gintDAME : gintDAME = 1
        ' sItteS(0) is called only when BackFLG is 0, and before renumbering.
        If BackFLG = 0 Then sItteS(0)
        ReDim TranTBL(BintSjyugyo + 1)
        For N = 1 To BintSjyugyo
            ' TranTBL grows past UBound whenever an old number exceeds it, so the largest old
            ' number has a slot. Unfilled slots stay 0.
            If Sentaku(N).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Sentaku(N).intNum + 1)
            End If
            ' The old number is used as the index before it is replaced by the position N.
            TranTBL(Sentaku(N).intNum) = N : Sentaku(N).intNum = N
        Next N
        For ii = 1 To gintDay
            For i = 1 To gintHour
                For N = 1 To gintClass
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InClass(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InClass(N).DDHH(ii, i).intNum(0)
                            ' Entries with intHOPT above 29 are remapped here. An entry at exactly
                            ' 29 is remapped neither here nor by ReNumJyugyo.
                            If InClass2(N).DDHH(ii, i).intHOPT(z) > 29 Then '選択
                                InClass(N).DDHH(ii, i).intNum(z) = TranTBL(InClass(N).DDHH(ii, i).intNum(z))
                            End If
                            ' Entries mapped to 0 drop out through the same compaction as in
                            ' ReNumJyugyo, including the cap at 10 recorded positions.
                            If InClass(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InClass(N).DDHH(ii, i).intNum(z) = InClass(N).DDHH(ii, i).intNum(WAZA(z))
                                InClass(N).DDHH(ii, i).intKnum(z) = InClass(N).DDHH(ii, i).intKnum(WAZA(z))
                                InClass2(N).DDHH(ii, i).intJnum(z) = InClass2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InClass2(N).DDHH(ii, i).intHOPT(z) = InClass2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InClass(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
                ' Rooms, then units and then teachers repeat the class steps on their own table
                ' pairs.
                For N = 1 To gintRoom
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InRoom(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InRoom(N).DDHH(ii, i).intNum(0)
                            If InRoom2(N).DDHH(ii, i).intHOPT(z) > 29 Then '選択
                                InRoom(N).DDHH(ii, i).intNum(z) = TranTBL(InRoom(N).DDHH(ii, i).intNum(z))
                            End If
                            If InRoom(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InRoom(N).DDHH(ii, i).intNum(z) = InRoom(N).DDHH(ii, i).intNum(WAZA(z))
                                InRoom(N).DDHH(ii, i).intKnum(z) = InRoom(N).DDHH(ii, i).intKnum(WAZA(z))
                                InRoom2(N).DDHH(ii, i).intJnum(z) = InRoom2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InRoom2(N).DDHH(ii, i).intHOPT(z) = InRoom2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InRoom(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
                For N = 1 To gintLesson '単元
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InLesson(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InLesson(N).DDHH(ii, i).intNum(0)
                            If InLesson2(N).DDHH(ii, i).intHOPT(z) > 29 Then '選択
                                InLesson(N).DDHH(ii, i).intNum(z) = TranTBL(InLesson(N).DDHH(ii, i).intNum(z))
                            End If
                            If InLesson(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InLesson(N).DDHH(ii, i).intNum(z) = InLesson(N).DDHH(ii, i).intNum(WAZA(z))
                                InLesson(N).DDHH(ii, i).intKnum(z) = InLesson(N).DDHH(ii, i).intKnum(WAZA(z))
                                InLesson2(N).DDHH(ii, i).intJnum(z) = InLesson2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InLesson2(N).DDHH(ii, i).intHOPT(z) = InLesson2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InLesson(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N

                For N = 1 To gintTeach '教師月間授業時間数
                    Array.Clear(WAZA, 0, WAZA.Length)
                    If InTeach(N).DDHH(ii, i).intNum(0) > 0 Then '時限教科数
                        For z = 1 To InTeach(N).DDHH(ii, i).intNum(0)
                            If InTeach2(N).DDHH(ii, i).intHOPT(z) > 29 Then '選択
                                InTeach(N).DDHH(ii, i).intNum(z) = TranTBL(InTeach(N).DDHH(ii, i).intNum(z))
                            End If
                            If InTeach(N).DDHH(ii, i).intNum(z) > 0 Then
                                WAZA(0) = WAZA(0) - (WAZA(0) < 10)
                                WAZA(WAZA(0)) = z
                            End If
                        Next z
                        If WAZA(0) > 0 Then
                            K = WAZA(0)
                            For z = 1 To K
                                InTeach(N).DDHH(ii, i).intNum(z) = InTeach(N).DDHH(ii, i).intNum(WAZA(z))
                                InTeach(N).DDHH(ii, i).intKnum(z) = InTeach(N).DDHH(ii, i).intKnum(WAZA(z))
                                InTeach2(N).DDHH(ii, i).intJnum(z) = InTeach2(N).DDHH(ii, i).intJnum(WAZA(z))
                                InTeach2(N).DDHH(ii, i).intHOPT(z) = InTeach2(N).DDHH(ii, i).intHOPT(WAZA(z))
                            Next z
                        End If
                        InTeach(N).DDHH(ii, i).intNum(0) = WAZA(0)
                    End If
                Next N
            Next i
        Next ii
        TranTBL = Nothing
        gintDAME = wgintDAME
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Renumbers Lesson(1..gintLesson) to 1..gintLesson and carries the change into the unit
    ''' references of JUGYO, Sentaku, the gintOPTKam table and any open frmLessonS window. The
    ''' timetable slots are not rewritten here.
    ''' </summary>
    Public Sub ReNumLesson()
        Dim N, i As Integer, sWF As Object
        Dim wgintDAME As Integer
        wgintDAME = gintDAME : gintDAME = 1
        If BackFLG = 0 Then
            ' With BackFLG at 0, sItteL(0) runs, and sItteJ(0) and sItteS(0) run only when their
            ' tables have entries.
            sItteL(0)
            If gintJyugyo > 0 Then sItteJ(0)
            If gintSJyugyo > 0 Then sItteS(0)
        End If
        ' TranTBL is built as in the other routines: it is indexed by old unit number, grown with
        ' Preserve for numbers past its end, and unfilled slots stay 0.
        ReDim TranTBL(gintLesson + 1)
        For i = 1 To gintLesson '単元
            If Lesson(i).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Lesson(i).intNum + 1)
            End If
            TranTBL(Lesson(i).intNum) = i : Lesson(i).intNum = i
        Next i
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' The lesson references held by lessons and electives are moved to the new
                ' numbers. A reference to a lesson that no longer exists becomes 0, also one past
                ' the table's end (a cut lesson's: a cut lowers the count without renumbering).
                JUGYO(i).CRLT.intL = TranNum(JUGYO(i).CRLT.intL)
            Next i
        End If
        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                With Sentaku(i)
                    ' Each elective holds intCRLTMAX unit references, and all of them are
                    ' remapped.
                    For N = 1 To .intCRLTMAX
                        .CRLT(N).intL = TranNum(.CRLT(N).intL)
                    Next N
                End With
            Next i
        End If
        ' Rows 1 to 3 of each gintOPTKam column, for columns 1..gintOPTKamMAX, hold unit numbers.
        If gintOPTKamMAX > 0 Then
            For i = 1 To gintOPTKamMAX
                ' Row 1 may be negative. The sign is kept and only the magnitude is remapped, so
                ' -4, with old unit 4 now at position 2, becomes -2.
                If gintOPTKam(1, i) >= 0 Then
                    gintOPTKam(1, i) = TranNum(gintOPTKam(1, i))
                Else
                    gintOPTKam(1, i) = -TranNum(Math.Abs(gintOPTKam(1, i)))
                End If
                gintOPTKam(2, i) = TranNum(gintOPTKam(2, i))
                gintOPTKam(3, i) = TranNum(gintOPTKam(3, i))
            Next i
        End If
        ' Open MDI children are matched by Name. Late binding under Option Strict Off lets
        ' lblLesson be reached on sWF without a cast.
        For Each sWF In mdi2019.MdiChildren
            If "frmLessonS" = sWF.Name Then
                ' The label's old unit number is read with Val and mapped through TranTBL
                ' directly, so this loop must run before TranTBL is cleared. Str puts a leading
                ' space before positive numbers.
                sWF.lblLesson.Text = Str(TranTBL(Val(sWF.lblLesson.Text)))
                ' The form's double-click handler is then invoked with the window as sender, after
                ' its label holds the new number.
                Call frmLessonS.frmLessonS_DoubleClick(sWF, New EventArgs())
            End If
        Next
        TranTBL = Nothing
        gintDAME = wgintDAME
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Returns strS with every full-width space, half-width space and tab removed wherever it
    ''' occurs, not only at the ends. A space, A, a full-width space, B and a tab give AB, and an
    ''' empty input gives an empty string.
    ''' </summary>
    Public Function fsMTrim(ByVal strS As String) As String
        Dim Wfsmtrim, strP As String
        Dim ii, N As Integer
        Wfsmtrim = "" : N = Len(strS)
        If N <> 0 Then
            For ii = 1 To N
                ' Characters are taken one at a time with Mid, and each kept character is appended
                ' to the result.
                strP = Mid(strS, ii, 1)
                If strP <> "　" And strP <> " " And strP <> vbTab Then
                    Wfsmtrim = Wfsmtrim + strP
                End If
            Next ii
        End If
        fsMTrim = Wfsmtrim
    End Function

    ''' <summary>
    ''' Appends iNen times iCls classes, each with one same-named room, after the existing ones.
    ''' istrN picks the grade part: 1 uses gstrNumNM, 2 uses gstrNumGN and 3 uses both in that
    ''' order. istrC works as bit flags, 1 for gstrNumNM, 2 for gstrNumGN and 4 for gstrNumAB, so 5
    ''' gives NM then AB. Each name is the grade part, then strH, then the class part.
    ''' </summary>
    Public Sub subMakeClassRoom(ByVal iNen As Integer, ByVal iCls As Integer, ByVal strH As String, ByVal istrN As Integer, ByVal istrC As Integer)
        Dim z1, z2 As Integer, s1, s2 As String
        ' With On Error Resume Next, a failing statement is skipped and execution continues with
        ' the next one. Handling is switched off at the end.
        On Error Resume Next
        ' With no classes yet, the class timetable pair is created at indexes 0..1 and the index 0
        ' names are blanked. Rooms get the same setup when none exist.
        If gintClass = 0 Then
            ReDim InClass(1), InClass2(1)
            Call InitTbINand2(InClass, InClass2)
            Class_Renamed(0).strName = "" : Class_Renamed(0).strName1 = "" : Class_Renamed(0).strName2 = ""
        End If
        If gintRoom = 0 Then
            ReDim Room(1)
            Call InitTbClass(Room)
            ReDim InRoom(1), InRoom2(1)
            Call InitTbINand2(InRoom, InRoom2)
            Room(0).strName = "" : Room(0).strName1 = "" : Room(0).strName2 = ""
        End If
        ' Class_Renamed is sized to the current class count before InitTbClass is applied to it.
        ReDim Preserve Class_Renamed(gintClass)
        Call InitTbClass(Class_Renamed)
        For z1 = 1 To iNen
            s1 = ""
            If istrN = 1 Or istrN = 3 Then
                s1 = s1 + gstrNumNM(z1)
            End If
            If istrN = 2 Or istrN = 3 Then
                s1 = s1 + gstrNumGN(z1)
            End If
            For z2 = 1 To iCls
                s2 = ""
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    s2 = s2 + gstrNumNM(z2)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    s2 = s2 + gstrNumGN(z2)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    s2 = s2 + gstrNumAB(z2)
                End If
                ' The counter rises before the arrays grow, so each new class sits at index
                ' gintClass, and Preserve keeps the earlier entries.
                gintClass = gintClass + 1
                ReDim Preserve InClass(gintClass)
                Call InClass(gintClass).Initialize()
                ReDim Preserve InClass2(gintClass)
                Call InClass2(gintClass).Initialize()
                ReDim Preserve Class_Renamed(gintClass)
                Call Class_Renamed(gintClass).Initialize()
                ' intNum equals the array position, which is the numbering the renumbering
                ' routines produce.
                Class_Renamed(gintClass).intNum = gintClass '1pass
                Class_Renamed(gintClass).strName = s1 & strH & s2
                ' strName1 is the name in narrow characters, and strName2 is the narrow name
                ' without strH.
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow)
                Class_Renamed(gintClass).strName2 = StrConv(s1 & s2, vbNarrow)
                ' intRoom points at the room created later in this pass, at index gintRoom + 1;
                ' with 4 rooms before, the class gets room 5.
                Class_Renamed(gintClass).intRoom = gintRoom + 1
                Class_Renamed(gintClass).intLEN = 1
                ' Grades below 20 take gstrNEN(z1), and every grade from 20 up takes gstrNEN(16).
                If z1 < 20 Then
                    Class_Renamed(gintClass).strZoku1 = gstrNEN(z1)
                Else
                    Class_Renamed(gintClass).strZoku1 = gstrNEN(16)
                End If
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom)
                Call Room(gintRoom).Initialize()
                ReDim Preserve InRoom(gintRoom)
                Call InRoom(gintRoom).Initialize()
                ReDim Preserve InRoom2(gintRoom)
                Call InRoom2(gintRoom).Initialize()
                ' The room's intNum and intRoom both equal its own index.
                Room(gintRoom).intNum = gintRoom '1pass
                Room(gintRoom).strName = s1 & strH & s2
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow)
                Room(gintRoom).strName2 = StrConv(s1 & s2, vbNarrow)
                Room(gintRoom).intRoom = gintRoom
                Room(gintRoom).intLEN = 1
                If z1 < 20 Then
                    Room(gintRoom).strZoku1 = gstrNEN(z1)
                Else
                    Room(gintRoom).strZoku1 = gstrNEN(16)
                End If
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""
                Class_Renamed(gintClass).strsCHOOL = gstrGakkoFLG
                ' Clone gives each class and room its own copy of gintKihon.iNM, so later edits to
                ' one copy change neither the others nor gintKihon.
                Class_Renamed(gintClass).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                Room(gintRoom).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
            Next z2
        Next z1
        On Error GoTo 0
    End Sub

End Module
