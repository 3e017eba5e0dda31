' Rates a proposed placement of subject LL on day iD against where LL already sits in class CC's
' weekly timetable. Each function rebuilds per-day counts by scanning every day and hour slot of
' InClass(CC). A direct lesson is counted when its JUGYO entry has subject LL and its intJnum
' differs from jnum. An elective group in Sentaku is counted when one of its CRLT rows has subject
' LL and is flagged "○" at the slot's position. Each function then applies its own rule and
' returns 0 or a nonzero code (23, 36, 37 or 40); only global tables are read, never written.
Imports NordaLix.定義

Partial Module AIgogo
    ''' <summary>
    ''' Returns 0 at once when Lesson(LL).intNOCount is positive. Otherwise it counts LL per day and
    ''' returns 36 when day iD already holds at least 2+AddCnt of them, 23 when it holds exactly
    ''' 1+AddCnt, and 0 in other cases. AddCnt is passed ByRef but only read here.
    ''' </summary>
    Function fLLPerDaysJ(ByVal LL As Integer, CC As Integer, iD As Integer, iH As Integer, jnum As Integer, ByRef AddCnt As Integer) As Integer
        Dim retc As Integer
        Dim j, iW, ix, jx, Cnt As Integer, Sln As Integer, iBunK, Snum As Integer, Sc As Integer
        Dim FreeDay(16) As Integer
        retc = 0
        If Lesson(LL).intNOCount > 0 Then
        Else
            For jx = 1 To gintDay
                FreeDay(jx) = 0
            Next
            For iW = 1 To gintDay
                For ix = 1 To gintHour
                    If InClass(CC).DDHH(iW, ix).intNum(0) > 0 Then
                        ' Sln remembers the last elective group matched in this slot, so the
                        ' entries that follow in the same slot do not count that group again while
                        ' it is still the last match.
                        Sln = 0
                        For j = 1 To InClass(CC).DDHH(iW, ix).intNum(0)
                            ' An intHOPT below 29 marks a direct lesson whose intNum indexes
                            ' JUGYO; 29 and above mark an elective entry whose intNum indexes
                            ' Sentaku.
                            If InClass2(CC).DDHH(iW, ix).intHOPT(j) < 29 Then  'Not Sentaku
                                If JUGYO(InClass(CC).DDHH(iW, ix).intNum(j)).CRLT.intL = LL And (InClass2(CC).DDHH(iW, ix).intJnum(j) <> jnum) Then
                                    FreeDay(iW) += 1
                                End If
                            Else
                                ' Elective groups are counted only when gintONAJIJS is 0;
                                ' fLLPerDaysS gates direct lessons on the same flag instead.
                                If gintONAJIJS = 0 Then
                                    For jx = 1 To Sentaku(InClass(CC).DDHH(iW, ix).intNum(j)).intCRLTMAX    'Sentaku
                                        Snum = InClass(CC).DDHH(iW, ix).intNum(j)
                                        ' jFlg is turned into a string and Mid takes the single
                                        ' 1-based character at this entry's intJnum position.
                                        ' Plain And evaluates every operand, so that lookup runs
                                        ' even when the subject does not match.
                                        If Snum <> Sln And Sentaku(Snum).CRLT(jx).intL = LL And Mid(New String(Sentaku(Snum).CRLT(jx).jFlg), InClass2(CC).DDHH(iW, ix).intJnum(j), 1) = "○" Then
                                            FreeDay(iW) += 1
                                            Sln = Snum
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            Next
            ' Cnt becomes the number of days that hold no LL at all.
            Cnt = 0
            For iW = 1 To gintDay
                If FreeDay(iW) = 0 Then Cnt += 1
            Next
            If FreeDay(iD) = 0 Then
            Else
                ' A single LL on day iD is tolerated when fewer than a quarter of the days are
                ' free of LL. For example, with 5 days and Cnt=1, 0.2 < 0.25 gives 0; with Cnt=2,
                ' 0.4 fails the test, so with AddCnt=0, one LL on iD gives 23 and two give 36.
                If (Cnt / gintDay) < 0.25 And FreeDay(iD) = 1 Then
                Else
                    If FreeDay(iD) >= (2 + AddCnt) Then
                        retc = 36
                    Else
                        If FreeDay(iD) = (1 + AddCnt) Then retc = 23
                    End If
                End If
            End If
        End If
        Return retc
    End Function
    ''' <summary>
    ''' Applies the same day rule as fLLPerDaysJ, with two differences: there is no intNOCount
    ''' shortcut, and gintONAJIJS gates direct lessons while elective groups are always counted.
    ''' retc relies on Integer's default of 0.
    ''' </summary>
    Function fLLPerDaysS(ByVal LL As Integer, CC As Integer, iD As Integer, iH As Integer, jnum As Integer, ByRef AddCnt As Integer) As Integer
        Dim retc As Integer
        Dim j, iW, ix, jx, Cnt As Integer, Sln As Integer, iBunK, Snum As Integer, Sc As Integer
        Dim FreeDay(16) As Integer
        For jx = 1 To gintDay
            FreeDay(jx) = 0
        Next
        For iW = 1 To gintDay
            For ix = 1 To gintHour
                If InClass(CC).DDHH(iW, ix).intNum(0) > 0 Then
                    Sln = 0
                    For j = 1 To InClass(CC).DDHH(iW, ix).intNum(0)
                        If InClass2(CC).DDHH(iW, ix).intHOPT(j) < 29 Then  'Not Sentaku
                            If gintONAJIJS = 0 Then
                                If JUGYO(InClass(CC).DDHH(iW, ix).intNum(j)).CRLT.intL = LL And (InClass2(CC).DDHH(iW, ix).intJnum(j) <> jnum) Then
                                    FreeDay(iW) += 1
                                End If
                            End If
                        Else
                            For jx = 1 To Sentaku(InClass(CC).DDHH(iW, ix).intNum(j)).intCRLTMAX    'Sentaku
                                Snum = InClass(CC).DDHH(iW, ix).intNum(j)
                                If Snum <> Sln And Sentaku(Snum).CRLT(jx).intL = LL And Mid(New String(Sentaku(Snum).CRLT(jx).jFlg), InClass2(CC).DDHH(iW, ix).intJnum(j), 1) = "○" Then
                                    FreeDay(iW) += 1
                                    Sln = Snum
                                    Exit For
                                End If
                            Next

                        End If
                    Next
                End If
            Next
        Next
        Cnt = 0
        For iW = 1 To gintDay
            If FreeDay(iW) = 0 Then Cnt += 1
        Next
        If FreeDay(iD) = 0 Then
        Else
            If (Cnt / gintDay) < 0.25 And FreeDay(iD) = 1 Then
            Else
                If FreeDay(iD) >= (2 + AddCnt) Then
                    retc = 36
                Else
                    If FreeDay(iD) = (1 + AddCnt) Then retc = 23
                End If
            End If
        End If
        Return retc
    End Function
    ''' <summary>
    ''' Returns 37 when LL may be placed on only one occasion a week and that occasion would fall on
    ''' day iD or on a day next to it. Returns 0 when iD is 0, when Lesson(LL).int2DayRun is not 1,
    ''' or when gintOBIFLG is positive.
    ''' </summary>
    Public Function fLLDaysRun(ByVal LL As Integer, CC As Integer, iD As Integer, jnum As Integer) As Integer
        Dim j, iW, ix, jx, Sln As Integer, iBunK, Snum As Integer, Sc As Integer
        Dim FreeDay(16) As Integer
        fLLDaysRun = 0
        If iD = 0 Then Exit Function

        If Lesson(LL).int2DayRun <> 1 Then Exit Function
        If gintOBIFLG > 0 Then Exit Function
        For jx = 0 To gintDay
            FreeDay(jx) = 0
        Next

        For iW = 1 To gintDay
            For ix = 1 To gintHour
                If InClass(CC).DDHH(iW, ix).intNum(0) > 0 Then
                    Sln = 0
                    For j = 1 To InClass(CC).DDHH(iW, ix).intNum(0)
                        If InClass2(CC).DDHH(iW, ix).intHOPT(j) < 29 Then  'Not Sentaku
                            If JUGYO(InClass(CC).DDHH(iW, ix).intNum(j)).CRLT.intL = LL And (InClass2(CC).DDHH(iW, ix).intJnum(j) <> jnum) Then
                                FreeDay(iW) += 1
                            End If
                        Else
                            For jx = 1 To Sentaku(InClass(CC).DDHH(iW, ix).intNum(j)).intCRLTMAX    'Sentaku
                                Snum = InClass(CC).DDHH(iW, ix).intNum(j)
                                If Snum <> Sln And Sentaku(Snum).CRLT(jx).intL = LL And Mid(New String(Sentaku(Snum).CRLT(jx).jFlg), InClass2(CC).DDHH(iW, ix).intJnum(j), 1) = "○" Then
                                    FreeDay(iW) += 1
                                    Sln = Snum
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' FreeDay(0) is used as the weekly total of LL occurrences.
            FreeDay(0) += FreeDay(iW)
        Next
        ' The rule applies only when LL appears exactly once elsewhere in the week and the week
        ' has more than two days, so that neighbouring days are distinct.
        If FreeDay(0) = 0 Or FreeDay(0) > 1 Or gintDay <= 2 Then Exit Function
        If FreeDay(iD) = 0 Then
            ' Neighbours wrap around the week. With 5 days, iD=1 checks days 5 and 2, and iD=5
            ' checks days 4 and 1. If either neighbour holds the single LL, the result is 37.
            Select Case iD
                Case 1
                    If FreeDay(gintDay) = 0 And FreeDay(2) = 0 Then Exit Function
                Case gintDay
                    If FreeDay(gintDay - 1) = 0 And FreeDay(1) = 0 Then Exit Function
                Case Else
                    If (FreeDay(iD - 1) = 0) And (FreeDay(iD + 1) = 0) Then Exit Function
            End Select
            Return 37
        Else
            ' The single existing LL is already on day iD itself.
            Return 37
        End If
    End Function
    Structure tblNOKORI
        Dim Ktype As Integer
        Dim intNum As Integer
        Dim intKnum As Integer
        Dim intJnum As Integer
        Dim intLEN As Integer
        Dim intJ As Integer
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim intTesu As Integer
        Dim Ecnt As Integer
        ''' <summary>
        ''' MemberwiseClone boxes the structure and copies it shallowly, and DirectCast unboxes the
        ''' copy; every field is a value type, so the copy shares no state with the original.
        ''' </summary>
        Public Function Clones() As tblNOKORI
            Return DirectCast(Me.MemberwiseClone(), tblNOKORI)
        End Function

    End Structure
    Structure tblHYOUKA
        Dim StatFLG As Integer
        Dim iABCFLG As Byte
        Dim iOnajiFLG As Byte
        Dim iDMAXFLG As Byte
        Dim i1JIKANFLG As Byte
        Dim iRMAXFLG As Byte
        Dim iOBIFLG As Byte
        Dim iYOKOFLG As Byte
        Dim iAKIFLG As Byte
        ''' <summary>
        ''' Copies the same way as tblNOKORI.Clones; all fields are Integer or Byte.
        ''' </summary>
        Public Function Clones() As tblHYOUKA
            Return DirectCast(Me.MemberwiseClone(), tblHYOUKA)
        End Function
    End Structure
    ''' <summary>
    ''' Returns 40 when int2NoAFTN is set for LL and LL's single weekly occurrence falls after hour
    ''' gintHiruyasumi. Returns 0 when gintHiruyasumi lies outside 1..gintHour, when gintOBIFLG is
    ''' positive, or when the count is not exactly one.
    ''' </summary>
    Function fLL2NoAfterNoon(ByVal LL As Integer, CC As Integer, iD As Integer, jnum As Integer) As Integer
        Dim j, iW, ix, jx, Sln As Integer, iBunK, Snum As Integer, Sc As Integer
        ' Column 0 counts every occurrence of LL on the day, column 1 those up to gintHiruyasumi,
        ' and column 2 those after it; row 0 holds the weekly totals.
        Dim FreeDay(16, 2) As Integer

        fLL2NoAfterNoon = 0
        If Lesson(LL).int2NoAFTN <> 1 Then Exit Function
        If gintHiruyasumi <= 0 Then Exit Function
        If gintHiruyasumi > gintHour Then Exit Function
        If gintOBIFLG > 0 Then Exit Function
        For jx = 0 To gintDay
            FreeDay(jx, 0) = 0
            FreeDay(jx, 1) = 0
            FreeDay(jx, 2) = 0
        Next

        For iW = 1 To gintDay
            For ix = 1 To gintHour
                If InClass(CC).DDHH(iW, ix).intNum(0) > 0 Then
                    Sln = 0
                    For j = 1 To InClass(CC).DDHH(iW, ix).intNum(0)
                        If InClass2(CC).DDHH(iW, ix).intHOPT(j) < 29 Then  'Not Sentaku
                            If JUGYO(InClass(CC).DDHH(iW, ix).intNum(j)).CRLT.intL = LL _
                            AndAlso (InClass2(CC).DDHH(iW, ix).intJnum(j) <> jnum) Then
                                FreeDay(iW, 0) += 1
                                ' Hours 1..gintHiruyasumi count as morning. For example, with
                                ' gintHiruyasumi=4, hour 5 goes to column 2.
                                If ix > gintHiruyasumi Then
                                    FreeDay(iW, 2) += 1
                                Else
                                    FreeDay(iW, 1) += 1
                                End If
                            End If
                        Else
                            For jx = 1 To Sentaku(InClass(CC).DDHH(iW, ix).intNum(j)).intCRLTMAX    'Sentaku
                                Snum = InClass(CC).DDHH(iW, ix).intNum(j)
                                ' AndAlso short-circuits, so Mid runs only after the group and
                                ' subject checks pass.
                                If Snum <> Sln _
                                AndAlso Sentaku(Snum).CRLT(jx).intL = LL _
                                AndAlso Mid(New String(Sentaku(Snum).CRLT(jx).jFlg), InClass2(CC).DDHH(iW, ix).intJnum(j), 1) = "○" Then
                                    FreeDay(iW, 0) += 1
                                    If ix > gintHiruyasumi Then
                                        FreeDay(iW, 2) += 1
                                    Else
                                        FreeDay(iW, 1) += 1
                                    End If
                                    Sln = Snum
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            FreeDay(0, 0) += FreeDay(iW, 0)
            FreeDay(0, 1) += FreeDay(iW, 1)
            FreeDay(0, 2) += FreeDay(iW, 2)
        Next
        If FreeDay(0, 0) = 0 OrElse FreeDay(0, 0) > 1 OrElse gintDay <= 2 Then Exit Function
        ' When the single occurrence is in the morning, the function falls through with its
        ' initial 0.
        If FreeDay(0, 2) = 1 Then Return 40
    End Function
End Module
