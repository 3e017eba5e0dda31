Partial Module AIgogo
    ''' <summary>
    ''' Undoes an elective placement of SNo that starts at entry jnum and grid position (iD, iH).
    ''' For each CRLT row and each period of the run whose flag is ○, it restores iOPT.iNM from
    ''' gintKihon and deletes the matching elective entry from that row's class, room, lesson and
    ''' teacher cells. jLen is ByRef: passing 0 makes the run length computed here and handed back
    ''' to the caller.
    ''' </summary>
    Public Sub sJOutTujyo2(ByVal SNo As Integer, ByVal jnum As Integer, _
                          ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim i As Integer, j As Integer, o As Integer, s As Integer, x As Integer, y As Integer, c As Integer, b As Integer
        Dim HH As Integer, CC As Integer, DD As Integer, III As Integer

        ' Zero or negative positions mean nothing was placed, so there is nothing to remove.
        If iD <= 0 Or iH <= 0 Then Exit Sub
        ' From here any runtime error, such as an index past an array bound, is skipped and
        ' execution continues at the next statement, so a bad index leaves only that one step
        ' undone instead of stopping the removal.
        On Error Resume Next
        ' The run length is the number of JYU entries whose intJnum equals that of entry jnum. For
        ' example, if entries 3, 4 and 5 share intJnum 2 and jnum is 3, jLen becomes 3. Every
        ' match in 1..numMAX is counted, not only adjacent ones.
        If jLen = 0 Then
            DD = Sentaku(SNo).JYU.intJnum(jnum)
            III = Sentaku(SNo).JYU.numMAX
            x = 1
            Do While x <= III
                If DD = Sentaku(SNo).JYU.intJnum(x) Then jLen = jLen + 1
                x = x + 1
            Loop
        End If
        ' Indices above the global counts are reset to 0 both locally and in the stored CRLT row,
        ' so later lookups use row 0 of each grid instead of an out-of-range one.
        For b = 1 To Sentaku(SNo).intCRLTMAX
            j = Sentaku(SNo).CRLT(b).intC
            If j > gintClass Then
                j = 0
                Sentaku(SNo).CRLT(b).intC = 0
            End If
            o = Sentaku(SNo).CRLT(b).intR
            If o > gintRoom Then
                o = 0
                Sentaku(SNo).CRLT(b).intR = 0
            End If
            i = Sentaku(SNo).CRLT(b).intL
            If i > gintLesson Then
                i = 0
                Sentaku(SNo).CRLT(b).intL = 0
            End If
            s = Sentaku(SNo).CRLT(b).intT
            If s > gintTeach Then
                s = 0
                Sentaku(SNo).CRLT(b).intT = 0
            End If
            ' HH walks the run: y is the grid period (iH, iH+1, ...) and CC is the matching
            ' position in the row's jFlg string, so the run is taken as consecutive periods and
            ' consecutive entries.
            For HH = 1 To jLen
                y = iH + HH - 1
                CC = jnum + HH - 1
                ' Only periods this CRLT row takes part in are cleared, mirroring the ○ test in
                ' sJSetTujyo2.
                If Mid(Sentaku(SNo).CRLT(b).jFlg, CC, 1) = "○" Then
                    ' Restores this slot's option value from the base copy gintKihon, replacing
                    ' the 30 to 33 code written at placement.
                    Sentaku(SNo).iOPT.iNM(iD, y) = gintKihon.iNM(iD, y)
                    ' DD is the entry count before removal and stays fixed as the scan bound while
                    ' entries are removed.
                    DD = InClass(j).DDHH(iD, y).intNum(0)
                    x = 1
                    Do While x <= DD
                        If InClass(j).DDHH(iD, y).intNum(x) = SNo And InClass2(j).DDHH(iD, y).intJnum(x) = jnum Then
                            ' Class and room entries are removed only when their code is above 29,
                            ' which is the elective range 30 to 33 set by sJSetTujyo2. Ordinary
                            ' entries with codes 10 to 13 that carry the same number stay. Lesson
                            ' and teacher entries below are tested the same way.
                            If InClass2(j).DDHH(iD, y).intHOPT(x) > 29 Then
                                ' Removal shifts each later entry one slot down across all four
                                ' parallel arrays and zeroes the vacated slot. Slot 10 has no
                                ' successor, so it is only cleared. x is lowered during the shift
                                ' so the scan resumes from an earlier slot and re-examines entries
                                ' that moved down.
                                For c = x To DD
                                    If c < 10 Then
                                        InClass(j).DDHH(iD, y).intNum(c) = InClass(j).DDHH(iD, y).intNum(c + 1)
                                        InClass(j).DDHH(iD, y).intKnum(c) = InClass(j).DDHH(iD, y).intKnum(c + 1)
                                        InClass2(j).DDHH(iD, y).intJnum(c) = InClass2(j).DDHH(iD, y).intJnum(c + 1)
                                        InClass2(j).DDHH(iD, y).intHOPT(c) = InClass2(j).DDHH(iD, y).intHOPT(c + 1)
                                        InClass(j).DDHH(iD, y).intNum(c + 1) = 0
                                        InClass(j).DDHH(iD, y).intKnum(c + 1) = 0
                                        InClass2(j).DDHH(iD, y).intJnum(c + 1) = 0
                                        InClass2(j).DDHH(iD, y).intHOPT(c + 1) = 0
                                        If x > 0 Then x = x - 1
                                    Else
                                        InClass(j).DDHH(iD, y).intNum(c) = 0
                                        InClass(j).DDHH(iD, y).intKnum(c) = 0
                                        InClass2(j).DDHH(iD, y).intJnum(c) = 0
                                        InClass2(j).DDHH(iD, y).intHOPT(c) = 0
                                        If x > 1 Then x = 1
                                    End If
                                Next c
                                ' The count drops by one per removed entry and never goes below 0.
                                If InClass(j).DDHH(iD, y).intNum(0) > 0 Then InClass(j).DDHH(iD, y).intNum(0) -= 1
                            End If
                        End If
                        x = x + 1
                    Loop
                    ' Same removal, applied to this row's room cell.
                    DD = InRoom(o).DDHH(iD, y).intNum(0)
                    x = 1
                    Do While x <= DD
                        If InRoom(o).DDHH(iD, y).intNum(x) = SNo And InRoom2(o).DDHH(iD, y).intJnum(x) = jnum Then
                            If InRoom2(o).DDHH(iD, y).intHOPT(x) > 29 Then
                                For c = x To DD
                                    If c < 10 Then
                                        InRoom(o).DDHH(iD, y).intNum(c) = InRoom(o).DDHH(iD, y).intNum(c + 1)
                                        InRoom(o).DDHH(iD, y).intKnum(c) = InRoom(o).DDHH(iD, y).intKnum(c + 1)
                                        InRoom2(o).DDHH(iD, y).intJnum(c) = InRoom2(o).DDHH(iD, y).intJnum(c + 1)
                                        InRoom2(o).DDHH(iD, y).intHOPT(c) = InRoom2(o).DDHH(iD, y).intHOPT(c + 1)
                                        InRoom(o).DDHH(iD, y).intNum(c + 1) = 0
                                        InRoom(o).DDHH(iD, y).intKnum(c + 1) = 0
                                        InRoom2(o).DDHH(iD, y).intJnum(c + 1) = 0
                                        InRoom2(o).DDHH(iD, y).intHOPT(c + 1) = 0
                                        If x > 0 Then x = x - 1
                                    Else
                                        InRoom(o).DDHH(iD, y).intNum(c) = 0
                                        InRoom(o).DDHH(iD, y).intKnum(c) = 0
                                        InRoom2(o).DDHH(iD, y).intJnum(c) = 0
                                        InRoom2(o).DDHH(iD, y).intHOPT(c) = 0
                                        If x > 0 Then x = 1
                                    End If
                                Next c
                                If InRoom(o).DDHH(iD, y).intNum(0) > 0 Then InRoom(o).DDHH(iD, y).intNum(0) -= 1
                            End If
                        End If
                        x = x + 1
                    Loop
                    ' Lesson cell removal, with the three tests joined in one condition.
                    DD = InLesson(i).DDHH(iD, y).intNum(0)
                    x = 1
                    Do While x <= DD
                        If InLesson(i).DDHH(iD, y).intNum(x) = SNo And InLesson2(i).DDHH(iD, y).intJnum(x) = jnum And InLesson2(i).DDHH(iD, y).intHOPT(x) > 29 Then
                            For c = x To DD
                                If c < 10 Then
                                    InLesson(i).DDHH(iD, y).intNum(c) = InLesson(i).DDHH(iD, y).intNum(c + 1)
                                    InLesson(i).DDHH(iD, y).intKnum(c) = InLesson(i).DDHH(iD, y).intKnum(c + 1)
                                    InLesson2(i).DDHH(iD, y).intJnum(c) = InLesson2(i).DDHH(iD, y).intJnum(c + 1)
                                    InLesson2(i).DDHH(iD, y).intHOPT(c) = InLesson2(i).DDHH(iD, y).intHOPT(c + 1)
                                    InLesson(i).DDHH(iD, y).intNum(c + 1) = 0
                                    InLesson(i).DDHH(iD, y).intKnum(c + 1) = 0
                                    InLesson2(i).DDHH(iD, y).intJnum(c + 1) = 0
                                    InLesson2(i).DDHH(iD, y).intHOPT(c + 1) = 0
                                    If x > 0 Then x = x - 1
                                Else
                                    InLesson(i).DDHH(iD, y).intNum(c) = 0
                                    InLesson(i).DDHH(iD, y).intKnum(c) = 0
                                    InLesson2(i).DDHH(iD, y).intJnum(c) = 0
                                    InLesson2(i).DDHH(iD, y).intHOPT(c) = 0
                                    If x > 0 Then x = 1
                                End If
                            Next c
                            If InLesson(i).DDHH(iD, y).intNum(0) > 0 Then InLesson(i).DDHH(iD, y).intNum(0) -= 1
                        End If
                        x = x + 1
                    Loop
                    ' Teacher cell removal, identical in form to the lesson one.
                    DD = InTeach(s).DDHH(iD, y).intNum(0)
                    x = 1
                    Do While x <= DD
                        If InTeach(s).DDHH(iD, y).intNum(x) = SNo And InTeach2(s).DDHH(iD, y).intJnum(x) = jnum And InTeach2(s).DDHH(iD, y).intHOPT(x) > 29 Then
                            For c = x To DD
                                If c < 10 Then
                                    InTeach(s).DDHH(iD, y).intNum(c) = InTeach(s).DDHH(iD, y).intNum(c + 1)
                                    InTeach(s).DDHH(iD, y).intKnum(c) = InTeach(s).DDHH(iD, y).intKnum(c + 1)
                                    InTeach2(s).DDHH(iD, y).intJnum(c) = InTeach2(s).DDHH(iD, y).intJnum(c + 1)
                                    InTeach2(s).DDHH(iD, y).intHOPT(c) = InTeach2(s).DDHH(iD, y).intHOPT(c + 1)
                                    InTeach(s).DDHH(iD, y).intNum(c + 1) = 0
                                    InTeach(s).DDHH(iD, y).intKnum(c + 1) = 0
                                    InTeach2(s).DDHH(iD, y).intJnum(c + 1) = 0
                                    InTeach2(s).DDHH(iD, y).intHOPT(c + 1) = 0
                                    If x > 0 Then x = x - 1
                                Else
                                    InTeach(s).DDHH(iD, y).intNum(c) = 0
                                    InTeach(s).DDHH(iD, y).intKnum(c) = 0
                                    InTeach2(s).DDHH(iD, y).intJnum(c) = 0
                                    InTeach2(s).DDHH(iD, y).intHOPT(c) = 0
                                    If x > 0 Then x = 1
                                End If
                            Next c
                            If InTeach(s).DDHH(iD, y).intNum(0) > 0 Then InTeach(s).DDHH(iD, y).intNum(0) -= 1
                        End If
                        x = x + 1
                    Loop
                End If
            Next HH
        Next b
    End Sub
    ''' <summary>
    ''' Books ordinary lesson JyUGYO for its run starting at entry jnum into the one class, room,
    ''' lesson and teacher of its single CRLT record. For each period it writes a position code to
    ''' JYU.intHOPT and iOPT.iNM and appends an entry to each of the four cells.
    ''' </summary>
    Public Sub sJSetTujyo(ByVal JyUGYO As Integer, ByVal jnum As Integer, _
                          ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal knum As Integer)
        Dim s As Integer, x As Integer, i As Integer, j As Integer, k As Integer, o As Integer, y As Integer, n As Integer
        If iD <= 0 Or iH <= 0 Then Exit Sub

        i = JUGYO(JyUGYO).CRLT.intC
        j = JUGYO(JyUGYO).CRLT.intR
        k = JUGYO(JyUGYO).CRLT.intL
        o = JUGYO(JyUGYO).CRLT.intT
        ' If the class cell at the starting slot already holds exactly one ordinary entry (code
        ' below 30) for this same lesson, entry and knum, the lesson is taken as already placed
        ' and the call returns without adding a duplicate. Only the first period and only the
        ' class grid are checked.
        If InClass(i).DDHH(iD, iH).intNum(0) = 1 AndAlso InClass2(i).DDHH(iD, iH).intHOPT(1) < 30 Then
            If InClass(i).DDHH(iD, iH).intNum(1) = JyUGYO AndAlso _
               InClass2(i).DDHH(iD, iH).intJnum(1) = jnum AndAlso _
               InClass(i).DDHH(iD, iH).intKnum(1) = knum _
            Then Exit Sub
        End If
        ' A jLen of 0 means the run is counted as in sJOutTujyo2; a nonzero value is used as
        ' given.
        If jLen = 0 Then
            y = JUGYO(JyUGYO).JYU.intJnum(jnum)
            s = JUGYO(JyUGYO).JYU.numMAX
            x = 1
            Do While x <= s
                If y = JUGYO(JyUGYO).JYU.intJnum(x) Then jLen = jLen + 1
                x = x + 1
            Loop
        Else
            jLen = jLen
        End If
        For s = 1 To jLen
            x = iH + s - 1
            y = jnum + s - 1
            ' Codes mark the period's place in the run: 10 for a single period, otherwise 11 for
            ' the first, 13 for the last and 12 in between, so a run of 3 gets 11, 12, 13.
            ' sJOutTujyo2 and the mask functions treat codes below 30 as ordinary lessons.
            If jLen = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(y) = 10
            ElseIf s = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(y) = 11
            ElseIf s = jLen Then
                JUGYO(JyUGYO).JYU.intHOPT(y) = 13
            Else
                JUGYO(JyUGYO).JYU.intHOPT(y) = 12
            End If
            JUGYO(JyUGYO).iOPT.iNM(iD, x) = JUGYO(JyUGYO).JYU.intHOPT(y)
            'class
            n = InClass(i).DDHH(iD, x).intNum(0) + 1
            ' The new entry goes in slot count+1, but the count is capped at 10. A cell holding 9
            ' entries gets slot 10, and once a cell holds 10, each further entry overwrites slot
            ' 10 instead of running past the array.
            If n > 9 Then n = 10
            ' Count, entry and the parallel arrays all use the same index n, so readers can match
            ' them by slot.
            InClass(i).DDHH(iD, x).intNum(0) = n
            InClass(i).DDHH(iD, x).intNum(n) = JyUGYO
            InClass(i).DDHH(iD, x).intKnum(n) = JUGYO(JyUGYO).JYU.intKnum(y)
            InClass2(i).DDHH(iD, x).intJnum(n) = jnum
            InClass2(i).DDHH(iD, x).intHOPT(n) = JUGYO(JyUGYO).iOPT.iNM(iD, x)
            'room
            n = InRoom(j).DDHH(iD, x).intNum(0) + 1
            If n > 9 Then n = 10
            InRoom(j).DDHH(iD, x).intNum(0) = n
            InRoom(j).DDHH(iD, x).intNum(n) = JyUGYO
            InRoom(j).DDHH(iD, x).intKnum(n) = JUGYO(JyUGYO).JYU.intKnum(y)
            InRoom2(j).DDHH(iD, x).intJnum(n) = jnum
            InRoom2(j).DDHH(iD, x).intHOPT(n) = JUGYO(JyUGYO).iOPT.iNM(iD, x)
            'lesson
            n = InLesson(k).DDHH(iD, x).intNum(0) + 1
            If n > 9 Then n = 10
            InLesson(k).DDHH(iD, x).intNum(0) = n
            InLesson(k).DDHH(iD, x).intNum(n) = JyUGYO
            InLesson(k).DDHH(iD, x).intKnum(n) = JUGYO(JyUGYO).JYU.intKnum(y)
            InLesson2(k).DDHH(iD, x).intJnum(n) = jnum
            InLesson2(k).DDHH(iD, x).intHOPT(n) = JUGYO(JyUGYO).iOPT.iNM(iD, x)

            'teach
            n = InTeach(o).DDHH(iD, x).intNum(0) + 1
            If n > 9 Then n = 10
            InTeach(o).DDHH(iD, x).intNum(0) = n
            InTeach(o).DDHH(iD, x).intNum(n) = JyUGYO
            InTeach(o).DDHH(iD, x).intKnum(n) = JUGYO(JyUGYO).JYU.intKnum(y)
            InTeach2(o).DDHH(iD, x).intJnum(n) = jnum
            InTeach2(o).DDHH(iD, x).intHOPT(n) = JUGYO(JyUGYO).iOPT.iNM(iD, x)
        Next s
    End Sub
    ''' <summary>
    ''' Books elective SNo for its run starting at entry jnum. For each CRLT row it visits every
    ''' period whose jFlg character is ○, writes codes 30 to 33, and appends entries to that row's
    ''' class, lesson and teacher cells. The room cell is also filled, subject to team-teaching
    ''' handling. sJOutTujyo2 reverses this booking.
    ''' </summary>
    Public Sub sJSetTujyo2(ByVal SNo As Integer, ByVal jnum As Integer, _
                          ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        ' Int16 locals limit indices and counts to 32767.
        Dim s As Int16, x As Int16, i As Int16, j As Int16, k As Int16, o As Int16, y As Int16, z As Int16, c As Int16, n As Int16

        ' CRLT_TeachOffice tells whether the current row's room is already booked in this call,
        ' and hsIntegerTeachOffice collects the rooms booked so far. Both exist only for this
        ' call.
        Dim CRLT_TeachOffice As Boolean = False
        Dim hsIntegerTeachOffice As New HashSet(Of Integer)

        If iD <= 0 Or iH <= 0 Then Exit Sub
        ' Team-teaching handling applies only when the elective's first name equals this fixed
        ' team-teaching label.
        Dim iscTeachOffice As Boolean = Sentaku(SNo).JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)"


        If jLen = 0 Then
            c = Sentaku(SNo).JYU.intJnum(jnum)
            s = Sentaku(SNo).JYU.numMAX
            x = 1
            Do While x <= s
                If c = Sentaku(SNo).JYU.intJnum(x) Then jLen = jLen + 1
                x += 1
            Loop
        End If
        ' Out-of-range indices are zeroed in place, as in sJOutTujyo2.
        For z = 1 To Sentaku(SNo).intCRLTMAX
            i = Sentaku(SNo).CRLT(z).intC
            If i > gintClass Then
                i = 0
                Sentaku(SNo).CRLT(z).intC = 0
            End If
            j = Sentaku(SNo).CRLT(z).intR
            If j > gintRoom Then
                j = 0
                Sentaku(SNo).CRLT(z).intR = 0
            End If
            ' For team teaching, a row whose room is already in the set skips room booking, so
            ' several rows sharing one room book it only once. While the set is empty, the flag
            ' keeps its previous value.
            If iscTeachOffice AndAlso hsIntegerTeachOffice.Count > 0 Then
                CRLT_TeachOffice = hsIntegerTeachOffice.Contains(j)
            End If

            k = Sentaku(SNo).CRLT(z).intL
            If k > gintLesson Then
                k = 0
                Sentaku(SNo).CRLT(z).intL = 0
            End If
            o = Sentaku(SNo).CRLT(z).intT
            If o > gintTeach Then
                o = 0
                Sentaku(SNo).CRLT(z).intT = 0
            End If

            ' n walks the run: x is the grid period, and y is both the JYU entry index and the
            ' jFlg position.
            For n = 1 To jLen
                x = iH + n - 1
                y = jnum + n - 1
                If Mid(Sentaku(SNo).CRLT(z).jFlg, y, 1) = "○" Then
                    ' Elective codes parallel the ordinary ones shifted by 20: 30 single, 31
                    ' first, 33 last and 32 middle, so a two-period run gets 31 and 33.
                    If jLen = 1 Then
                        Sentaku(SNo).JYU.intHOPT(y) = 30
                    ElseIf n = 1 Then
                        Sentaku(SNo).JYU.intHOPT(y) = 31
                    ElseIf n = jLen Then
                        Sentaku(SNo).JYU.intHOPT(y) = 33
                    Else
                        Sentaku(SNo).JYU.intHOPT(y) = 32
                    End If
                    Sentaku(SNo).iOPT.iNM(iD, x) = Sentaku(SNo).JYU.intHOPT(y)
                    'class
                    s = InClass(i).DDHH(iD, x).intNum(0) + 1
                    ' Same capacity rule as sJSetTujyo: the count is capped at 10 and slot 10 is
                    ' reused once the cell is full.
                    If s > 9 Then
                        s = 10
                        InClass(i).DDHH(iD, x).intNum(0) = s
                    Else
                        InClass(i).DDHH(iD, x).intNum(0) = s
                    End If
                    InClass(i).DDHH(iD, x).intNum(s) = SNo
                    InClass(i).DDHH(iD, x).intKnum(s) = Sentaku(SNo).JYU.intKnum(y)
                    InClass2(i).DDHH(iD, x).intJnum(s) = jnum
                    InClass2(i).DDHH(iD, x).intHOPT(s) = Sentaku(SNo).iOPT.iNM(iD, x)
                    'room
                    If Not CRLT_TeachOffice Then
                        If iscTeachOffice AndAlso n = jLen AndAlso hsIntegerTeachOffice.Contains(j) Then
                            CRLT_TeachOffice = True
                        End If
                        ' Reached only when this row's room has not yet been booked for this
                        ' team-teaching call, or when the elective is not team teaching.
                        s = InRoom(j).DDHH(iD, x).intNum(0) + 1
                        If s > 9 Then
                            s = 10
                            InRoom(j).DDHH(iD, x).intNum(0) = s
                        Else
                            InRoom(j).DDHH(iD, x).intNum(0) = s
                        End If
                        InRoom(j).DDHH(iD, x).intNum(s) = SNo
                        InRoom(j).DDHH(iD, x).intKnum(s) = Sentaku(SNo).JYU.intKnum(y)
                        InRoom2(j).DDHH(iD, x).intJnum(s) = jnum
                        InRoom2(j).DDHH(iD, x).intHOPT(s) = Sentaku(SNo).iOPT.iNM(iD, x)
                    End If
                    'lesson
                    s = InLesson(k).DDHH(iD, x).intNum(0) + 1
                    If s > 9 Then
                        s = 10
                        InLesson(k).DDHH(iD, x).intNum(0) = s
                    Else
                        InLesson(k).DDHH(iD, x).intNum(0) = s
                    End If
                    InLesson(k).DDHH(iD, x).intNum(s) = SNo
                    InLesson(k).DDHH(iD, x).intKnum(s) = Sentaku(SNo).JYU.intKnum(y)
                    InLesson2(k).DDHH(iD, x).intJnum(s) = jnum
                    InLesson2(k).DDHH(iD, x).intHOPT(s) = Sentaku(SNo).iOPT.iNM(iD, x)

                    'teach
                    If o = 21 AndAlso iD = 4 AndAlso x = 5 Then
                        o = o
                    End If
                    s = InTeach(o).DDHH(iD, x).intNum(0) + 1
                    If s > 9 Then
                        s = 10
                        InTeach(o).DDHH(iD, x).intNum(0) = s
                    Else
                        InTeach(o).DDHH(iD, x).intNum(0) = s
                    End If
                    InTeach(o).DDHH(iD, x).intNum(s) = SNo
                    InTeach(o).DDHH(iD, x).intKnum(s) = Sentaku(SNo).JYU.intKnum(y)
                    InTeach2(o).DDHH(iD, x).intJnum(s) = jnum
                    InTeach2(o).DDHH(iD, x).intHOPT(s) = Sentaku(SNo).iOPT.iNM(iD, x)
                    ' After the last period of a row's run, its room joins the set so later rows
                    ' with the same room skip it. This happens only if that last period is flagged
                    ' ○ for the row.
                    If iscTeachOffice AndAlso Not CRLT_TeachOffice AndAlso n = jLen Then hsIntegerTeachOffice.Add(j)
                End If
            Next n
        Next z

    End Sub

    ''' <summary>
    ''' Shows the teacher form for teacher TT. The first MDI child named frmTeachS whose LblTeach
    ''' value equals TT is brought to front and restored, and a new form is created only if none
    ''' matches. Form members are reached late-bound through Object.
    ''' </summary>
    Public Sub sTeachShow(ByVal TT As Integer)
        Dim obj As Object
        Dim s As Integer
        s = 0
        Dim x As Integer
        For x = 0 To mdi2019.MdiChildren.Length - 1 Step 1
            obj = mdi2019.MdiChildren(x)
            If obj.Name = "frmTeachS" Then
                If Val(obj.LblTeach.Text) = TT Then
                    ' s records that a form was found, so only the first match is activated.
                    If s = 0 Then
                        obj.BringToFront()
                        obj.WindowState = 0 'FormWindowState.Normal
                        s = 1
                    Else : End If
                End If
            End If
        Next x

        If s = 0 Then
            Dim frmsS As frmTeachS = New frmTeachS
            ' The teacher number is passed through the shared gintTNO, and that teacher's iLock is
            ' set to 1, both before the form is shown.
            gintTNO = TT
            Teach(gintTNO).iLock = 1
            frmsS.Show()
            frmsS.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the teacher mask applies to an entry, else 0. SSJJ is the entry number and
    ''' hOPT its code. Below 30 it is an ordinary lesson, and the teacher of JUGYO(SSJJ) is checked;
    ''' from 30 up it is an elective, and each CRLT row's teacher is checked. knum picks the jFlg
    ''' position, and with knum 0 or less every row counts.
    ''' </summary>
    Public Function fTeachMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Dim MSK As Integer

        MSK = 0
        ' An empty entry number or code means no booking, so nothing is masked.
        If SSJJ = 0 Or hOPT = 0 Then Return MSK
        ' With the global teacher mask off, the result is 0 whatever the entry.
        If gintTeachMASK = 0 Then GoTo reTu
        If hOPT < 30 Then
            ' Entry numbers above the lesson count return 0.
            If SSJJ <= gintJyugyo Then
                If Teach(JUGYO(SSJJ).CRLT.intT).optMASK = 1 Then MSK = 1
            End If
        Else
            If SSJJ <= gintSJyugyo Then
                Dim kk As Integer
                For kk = 1 To Sentaku(SSJJ).intCRLTMAX
                    Dim flg As Integer
                    ' A row counts only when it takes part at position knum; for example, knum 2
                    ' tests the second character of jFlg.
                    If knum > 0 Then
                        If Mid(Sentaku(SSJJ).CRLT(kk).jFlg, knum, 1) = "○" Then
                            flg = 1
                        Else
                            flg = 0
                        End If
                    Else
                        flg = 1
                    End If
                    ' The first counted row whose teacher has optMASK 1 decides the result, and
                    ' later rows are not checked.
                    If Teach(Sentaku(SSJJ).CRLT(kk).intT).optMASK = 1 And flg = 1 Then
                        MSK = 1
                        Exit For
                    End If
                Next kk
            End If
        End If
reTu:
        Return MSK
    End Function
    ''' <summary>
    ''' Same decision as fTeachMASKCheck, applied to the class of the lesson or of each elective row
    ''' and gated by gintClassMASK.
    ''' </summary>
    Public Function fClassMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Dim MSK As Integer

        MSK = 0
        If SSJJ = 0 Or hOPT = 0 Then Return MSK
        If gintClassMASK = 0 Then GoTo reTu
        If hOPT < 30 Then
            If SSJJ <= gintJyugyo Then
                If Class_Renamed(JUGYO(SSJJ).CRLT.intC).optMASK = 1 Then MSK = 1
            End If
        Else
            If SSJJ <= gintSJyugyo Then
                Dim kk As Integer
                For kk = 1 To Sentaku(SSJJ).intCRLTMAX
                    Dim flg As Integer
                    If knum > 0 Then
                        If Mid(Sentaku(SSJJ).CRLT(kk).jFlg, knum, 1) = "○" Then
                            flg = 1
                        Else
                            flg = 0
                        End If
                    Else
                        flg = 1
                    End If
                    If Class_Renamed(Sentaku(SSJJ).CRLT(kk).intC).optMASK = 1 And flg = 1 Then
                        MSK = 1
                        Exit For
                    End If
                Next kk
            End If
        End If
reTu:
        Return MSK
    End Function
    ''' <summary>
    ''' Same decision as fTeachMASKCheck, applied to the lesson and gated by gintLessonMASK.
    ''' </summary>
    Public Function fLessonMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        Dim MSK As Integer

        MSK = 0
        If SSJJ = 0 Or hOPT = 0 Then Return MSK
        If gintLessonMASK = 0 Then GoTo reTu
        If hOPT < 30 Then
            If SSJJ <= gintJyugyo Then
                ' For ordinary lessons any positive optMASK counts, while the elective branch
                ' below requires exactly 1.
                If Lesson(JUGYO(SSJJ).CRLT.intL).optMASK > 0 Then MSK = 1
            End If
        Else
            If SSJJ <= gintSJyugyo Then
                Dim kk As Integer
                For kk = 1 To Sentaku(SSJJ).intCRLTMAX
                    Dim flg As Integer
                    If knum > 0 Then
                        If Mid(Sentaku(SSJJ).CRLT(kk).jFlg, knum, 1) = "○" Then
                            flg = 1
                        Else
                            flg = 0
                        End If
                    Else
                        flg = 1
                    End If
                    If Lesson(Sentaku(SSJJ).CRLT(kk).intL).optMASK = 1 And flg = 1 Then
                        MSK = 1
                        Exit For
                    End If
                Next kk
            End If
        End If
reTu:
        Return MSK
    End Function
End Module
