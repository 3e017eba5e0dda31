' Handles a mouse press on the Pic1 timetable grid. It turns the pixel position into a day, period
' and row, then uses the option buttons to pick the teacher, class or room table, and loads the
' lesson found in that cell into the shared selection TeDDS. The option code read from the cell's
' HOPT table decides whether the press stops right after a set routine or carries on. A press that
' carries on passes the teacher, class and lesson mask checks, counts how many periods the lesson
' spans, and draws the cell into a cursor-sized bitmap for IcnMakeT2. TeDDS and TeDDD are cleared
' at the start, and TeMigi is reassigned from TeDDS.Clones after each stage, so TeMigi holds
' whatever state the handler reached before it stopped.
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form

    Private Sub _Pic1_0_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        Dim ii As Integer
        ' MouseButtons flags sit above bit 20, so integer division by &H100000 gives 1 for Left, 2
        ' for Right and 4 for Middle, the old numeric button codes.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' CInt(True) is -1 in Visual Basic, so Abs gives 1 while Shift is held down and 0
        ' otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim i As Integer
        Dim num As Integer
        Dim R1 As Integer, R2 As Integer, a As Integer, b As Integer, numc As Integer
        Dim xx, yy As Integer

        With TeDDS
            Call sTeTCRTClear(TeDDS)
            Call sTeTCRTClear(TeDDD)

            TeDDS.sSJ = 0

            ' This first snapshot is taken after both selections are cleared and sSJ is zeroed. An
            ' Exit Sub before the next reassignment therefore leaves TeMigi holding that reset
            ' state.
            TeMigi = TeDDS.Clones

            Dim OptLesX As Integer = 0
            Dim OptLesY As Integer = 0
            Dim Row As Integer = 1

            ' Xdiff and Ydiff are the cell width and height in pixels, so Int of the quotient
            ' gives the zero-based column and row under the pointer. Only the column is clamped at
            ' zero.
            curOptLesxMS = Int(X / Xdiff)
            If curOptLesxMS < 0 Then curOptLesxMS = 0

            curOptLesyMS = Int(Y / Ydiff)

            ' A comparison yields -1 when True, so (curOptLesxMS <> 0) turns the product into
            ' curOptLesxMS + Xstart - 1, or 0 for column 0. For example, column 3 with Xstart 2
            ' reads entry 4 of intNarabiD and intNarabiH, which map a screen column to a day and a
            ' period.
            TeDDS.sDD = intNarabiD((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0))
            TeDDS.sHH = intNarabiH((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0))
            ' Negative day or period values from the lookup tables are clamped to 0 before they
            ' are used as array indexes.
            If TeDDS.sDD < 0 Then TeDDS.sDD = 0
            If TeDDS.sHH < 0 Then TeDDS.sHH = 0

            'マスクチェック
            With gintMASK
                ' When the mask table is switched on by a non-zero iNM(0,0) and the clicked
                ' day/period cell is positive, the press is ignored before any selection is set.
                ' And evaluates both sides, so iNM(sDD, sHH) is read even when the mask is off.
                If .iNM(0, 0) <> 0 And .iNM(TeDDS.sDD, TeDDS.sHH) > 0 Then Exit Sub
            End With

            ' The raw press position is kept in form-level fields before the mode-specific lookup
            ' begins.
            Xon = X
            Yon = Y

            'Shift
            TeDDS.Shift = Shift
            TeDDD.Shift = Shift

            If _Option1_0.Checked = True Then
                '*** 先生 ***
                TeDDS.sTC = 0
                ' This uses the same row formula as the column: row y maps to y + Ystart - 1, and
                ' row 0 maps to 0, which the range check below rejects.
                TeDDS.sTT = (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)

                TeMigi = TeDDS.Clones


                ' A teacher index outside 1..gintTeach only resets sTT; it does not call the clear
                ' routine the way the class branch does.
                If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                    TeDDS.sTT = 0
                    Exit Sub
                Else
                    ' The cell is skipped when slot 0 of intNum is 0 or when the option code in
                    ' slot 1 is 0. Teacher cells always read slot 1 of each table.
                    If InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                        Call sTeTCRTClear(TeDDS)
                        Exit Sub
                    End If
                    If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) = 0 Then
                        Call sTeTCRTClear(TeDDS)
                        Exit Sub
                    End If
                    ' Option codes below 19 load the lesson through sTeJJCRSTSet and the press
                    ' carries on to the mask checks and icon drawing.
                    If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                        TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                        Call sTeJJCRSTSet(TeDDS)

                        TeMigi = TeDDS.Clones

                    Else
                        ' Codes 30 to 38 take the Sentaku path and also carry on to the mask
                        ' checks and icon drawing.
                        If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then
                            TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                            TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                            TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                            TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                            With Sentaku(TeDDS.sJJ)
                                For b = 1 To .intCRLTMAX
                                    ' This picks the first CRLT entry that belongs to this teacher
                                    ' and whose jFlg has "○" at the character position given by
                                    ' the cell's intKnum. That entry number is passed to
                                    ' sTeSSCRSTSet.
                                    If TeDDS.sTT = .CRLT(b).intT And Mid$(.CRLT(b).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then Exit For
                                Next
                                ' When no entry matches, the loop leaves b at intCRLTMAX + 1, so
                                ' the first entry is used instead.
                                If b > .intCRLTMAX Then b = 1
                            End With

                            Call sTeSSCRSTSet(TeDDS, b)

                            TeMigi = TeDDS.Clones

                        Else
                            ' This branch covers every code not already taken: 19 to 29 and 39 and
                            ' above. Codes 19 to 28 land here, and 29 falls through to the next
                            ' test.
                            If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                                TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                                Call sTeJJCRSTSet(TeDDS)

                                TeMigi = TeDDS.Clones
                                ' The set routine runs, TeMigi keeps a copy of the result, and
                                ' then both working selections are cleared. No mask check or drag
                                ' icon follows for these codes.
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub

                            ElseIf InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then
                                TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                                With Sentaku(TeDDS.sJJ)
                                    For b = 1 To .intCRLTMAX
                                        If TeDDS.sTT = .CRLT(b).intT And Mid$(.CRLT(b).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then Exit For
                                    Next
                                    If b > .intCRLTMAX Then b = 1
                                End With

                                Call sTeSSCRSTSet(TeDDS, b)

                                TeMigi = TeDDS.Clones
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub

                            Else
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' a (the lesson index) and b (the option code) are the inputs to the mask check
                ' functions below. b is overwritten here, so the loop index used above no longer
                ' matters.
                a = TeDDS.sJJ
                b = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)


            ElseIf _Option1_1.Checked = True Then
                '*** クラス ***
                TeDDS.sTC = 1
                ' Class rows use the same row-to-index formula, with the result checked against
                ' 1..gintClass.
                TeDDS.sCC = (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)

                TeMigi = TeDDS.Clones

                If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                Else
                    If InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                        Call sTeTCRTClear(TeDDS)
                        Exit Sub
                    End If

                    ' Unlike the teacher branch, this branch has no separate test for an option
                    ' code of 0, so a zero code falls into the below-19 case.
                    If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                        TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                        Call sTeJJCRSTSet(TeDDS)

                        TeMigi = TeDDS.Clones
                    Else
                        If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then
                            TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                            TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                            TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                            TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                            With Sentaku(TeDDS.sJJ)
                                For b = 1 To .intCRLTMAX
                                    ' The class search matches CRLT entries on intC instead of
                                    ' intT. Otherwise it follows the teacher search, including the
                                    ' fallback to the first entry.
                                    If TeDDS.sCC = .CRLT(b).intC And Mid$(.CRLT(b).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then Exit For
                                Next
                                If b > .intCRLTMAX Then b = 1
                            End With

                            Call sTeSSCRSTSet(TeDDS, b)

                            TeMigi = TeDDS.Clones

                        Else
                            If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                                TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                                Call sTeJJCRSTSet(TeDDS)

                                TeMigi = TeDDS.Clones

                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub

                            ElseIf InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then
                                TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                                TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                                TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                                TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

                                With Sentaku(TeDDS.sJJ)
                                    For b = 1 To .intCRLTMAX
                                        If TeDDS.sCC = .CRLT(b).intC And Mid$(.CRLT(b).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then Exit For
                                    Next
                                    If b > .intCRLTMAX Then b = 1
                                End With

                                Call sTeSSCRSTSet(TeDDS, b)

                                TeMigi = TeDDS.Clones
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub

                            Else
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            End If

                        End If
                    End If
                    a = TeDDS.sJJ
                    b = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                End If

            Else
                '*** 教室 ***
                TeDDS.sTC = 2

                ' vRoomNo(0,0) holds the number of room rows. The row index is checked only
                ' against this upper bound before it is used as the second index of vRoomNo.
                If (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0) > vRoomNo(0, 0) Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If

                ' Each display row maps to a room number (R1) and a slot within that room's cell
                ' (R2), so room cells read slot R2 instead of slot 1.
                R1 = vRoomNo(1, (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0))
                R2 = vRoomNo(2, (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0))

                TeDDS.sRR = R1
                TeDDS.sRk = R2

                TeMigi = TeDDS.Clones

                If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                Else
                    If InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                        Call sTeTCRTClear(TeDDS)
                        Exit Sub
                    End If

                    If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2) < 19 Then
                        TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(R2)
                        TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(R2)
                        TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(R2)
                        TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2)

                        Call sTeJJCRSTSet(TeDDS)

                        TeMigi = TeDDS.Clones

                    Else
                        If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2) > 29 And InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2) < 39 Then
                            TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(R2)
                            ii = TeDDS.sJJ
                            TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(R2)
                            TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(R2)
                            TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2)
                            yy = TeDDS.sDD : xx = TeDDS.sHH
                            numc = R2

                            num = 0
                            ' num counts the slots from 1 to R2 that hold a different lesson, so
                            ' numc - num is the number of those slots that hold lesson ii. For
                            ' example, if R2 is 3 and the slots hold ii, 7, ii, then num is 1 and
                            ' two copies are found.
                            For i = 1 To R2
                                If InRoom(R1).DDHH(yy, xx).intNum(i) <> ii Then
                                    num = num + 1
                                End If
                            Next
                            With Sentaku(ii)
                                For b = 1 To .intCRLTMAX
                                    ' When the lesson fills more than one slot up to R2, R2 is at
                                    ' least 2, so slot R2-1 is always a valid slot. An entry
                                    ' matching the previous slot's intJnum with a "○" flag uses up
                                    ' one copy by lowering numc. Once a single copy remains, the
                                    ' plain room match on intR decides.
                                    If numc - num > 1 Then
                                        If TeDDS.sjNUM = InRoom2(R1).DDHH(yy, xx).intJnum(R2 - 1) And Mid$(.CRLT(b).jFlg, TeDDS.sKnum, 1) = "○" Then
                                            numc = numc - 1
                                        Else
                                            If R1 = .CRLT(b).intR And Mid$(.CRLT(b).jFlg, TeDDS.sKnum, 1) = "○" Then
                                                Exit For
                                            End If
                                        End If
                                    Else
                                        If R1 = .CRLT(b).intR And Mid$(.CRLT(b).jFlg, TeDDS.sKnum, 1) = "○" Then
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' This room search falls back to the last CRLT entry, not the
                                ' first. With zero entries, b ends at 0.
                                If b > .intCRLTMAX Then b = .intCRLTMAX
                            End With

                            ' Only this room path copies the chosen entry's teacher, class and
                            ' lesson into TeDDS before calling sTeSSCRSTSet.
                            TeDDS.JNO = b
                            TeDDS.sTT = Sentaku(ii).CRLT(b).intT
                            TeDDS.sCC = Sentaku(ii).CRLT(b).intC
                            TeDDS.sLL = Sentaku(ii).CRLT(b).intL

                            Call sTeSSCRSTSet(TeDDS, b)

                            TeMigi = TeDDS.Clones
                        Else
                            If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2) < 29 Then
                                TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(R2)
                                TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(R2)
                                TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(R2)
                                TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2)

                                Call sTeJJCRSTSet(TeDDS)

                                TeMigi = TeDDS.Clones
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            ElseIf InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2) < 49 Then
                                TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(R2)
                                TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(R2)
                                TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(R2)
                                TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2)

                                With Sentaku(TeDDS.sJJ)
                                    For b = 1 To .intCRLTMAX
                                        If TeDDS.sRR = .CRLT(b).intR And Mid$(.CRLT(b).jFlg, InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(R2), 1) = "○" Then Exit For
                                    Next
                                    If b > .intCRLTMAX Then b = 1
                                End With


                                Call sTeSSCRSTSet(TeDDS, b)

                                TeMigi = TeDDS.Clones
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub

                            Else
                                Call sTeTCRTClear(TeDDS)
                                Call sTeTCRTClear(TeDDD)
                                Exit Sub
                            End If
                        End If
                    End If

                    ' In room mode b takes slot R2's option code rather than slot 1's, and it goes
                    ' to the mask functions the same way.
                    a = TeDDS.sJJ
                    b = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(R2)

                End If
            End If

            'チームティーチばり
            If gintTeachMASK = 1 Then
                ' Or does not short-circuit, so both fTeachMASKCheck and the Teach(sTT).optMASK
                ' lookup run on every press whenever the teacher mask is on. A hit zeroes that
                ' field in TeDDD, clears TeDDS and stops.
                If fTeachMASKCheck(a, b, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1 Then
                    TeDDD.sTT = 0
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
            End If
            If gintClassMASK = 1 Then
                ' The class and lesson masks follow the same pattern: a hit zeroes the matching
                ' field in TeDDD, clears TeDDS and ends the press before any icon is drawn.
                If fClassMASKCheck(a, b, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1 Then
                    TeDDD.sCC = 0
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
            End If
            If gintLessonMASK = 1 Then
                If fLessonMASKCheck(a, b, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1 Then
                    TeDDD.sLL = 0
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
            End If
            '▲チームティーチばり
            TeDDS.sLEN = 0
            ' sLEN counts the entries in the JYU list that share sjNUM, which gives the number of
            ' periods the lesson spans. sSJ was zeroed at the start, so the table read depends on
            ' the value the set routines called above leave in it.
            If TeDDS.sSJ = 1 Then
                With JUGYO(TeDDS.sJJ).JYU
                    For i = 1 To .numMAX
                        If TeDDS.sjNUM = JUGYO(TeDDS.sJJ).JYU.intJnum(i) Then
                            TeDDS.sLEN = TeDDS.sLEN + 1
                        End If
                    Next
                End With
            Else
                With Sentaku(TeDDS.sJJ).JYU
                    For i = 1 To .numMAX
                        If TeDDS.sjNUM = Sentaku(TeDDS.sJJ).JYU.intJnum(i) Then
                            TeDDS.sLEN = TeDDS.sLEN + 1
                        End If
                    Next
                End With
            End If

            ' Only sLEN is copied into TeMigi, not the whole selection, so the earlier snapshot
            ' keeps its other fields.
            TeMigi.sLEN = TeDDS.sLEN


            '2時間以上の授業の場合
            If TeDDS.sLEN = 0 Then
                TeDDS.sLEN = TeDDS.sLEN
            End If
            ' For a lesson spanning several periods, the period is shifted by sjNUM - sKnum and
            ' clamped at 0. For example, with sHH 5, sjNUM 1 and sKnum 3, sHH becomes 3. sKnum is
            ' then set to sjNUM whenever Shift is at most 1, and the key state set above is only 0
            ' or 1.
            If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
                TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
                If TeDDS.sHH < 0 Then TeDDS.sHH = 0
                TeMigi.sHH = TeDDS.sHH
                If TeDDS.Shift <= 1 Then
                    TeDDS.sKnum = TeDDS.sjNUM
                    TeMigi.sKnum = TeDDS.sjNUM
                End If
            End If

            ' The drag image is drawn at the system cursor size, so its dimensions come from
            ' SystemInformation and not from the grid cell.
            DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)

            '新しいずの作成
            GRPICN = Graphics.FromImage(DispIcn)
            SplitFlg = True
            GRPICN.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' The grid's cell width, cell height and font size are saved here, because Disp1 draws
            ' with these globals and the hit test at the top of this handler divides by them.
            Dim ooo As Single = Xdiff
            Dim uuu As Single = Ydiff
            Dim ooj As Single = P1FS
            Xdiff = SystemInformation.CursorSize.Width
            Ydiff = SystemInformation.CursorSize.Height
            ' The font is scaled by the same ratio as the height. For example, a 12-point font in
            ' a 40-pixel row drawn into a 32-pixel cursor becomes 12 * 32 / 40 = 9.6.
            P1FS = P1FS * Ydiff / uuu
            ' The clicked cell is redrawn at its grid position into the cursor bitmap through
            ' GRPICN, while SplitFlg is raised.
            Disp1(curOptLesxMS, curOptLesyMS, 0, GRPICN)

            IcnMakeT2(NewIcn, DispIcn, Me)
            ' The saved geometry is restored only after both Disp1 and IcnMakeT2 have run, so both
            ' see the cursor-sized values and the grid uses its own values afterwards.
            Xdiff = ooo
            Ydiff = uuu
            P1FS = ooj
            ' The Graphics object made from DispIcn is disposed here, but the bitmap itself stays
            ' in DispIcn after the handler returns.
            GRPICN.Dispose()
            SplitFlg = False

        End With
    End Sub
End Class
