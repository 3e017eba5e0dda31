Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Instance field, so the guard covers drops on this form window only. Pic1_DoubleClick keeps
    ''' its own flag, so a drop and a double-click do not block each other. Apart from the gintDAME
    ''' exit, every way out of Pic1_DragDrop must set it back to False.
    ''' </summary>
    Private dragDropRunning As Boolean
#Region "Form Events"

#Region "Class Methods"

#Region "Mouse"

    ''' <summary>
    ''' Handles a drop on the timetable grid. The dragged lesson arrives in TeDDS, which is filled
    ''' before the drop. This method fills TeDDD from the cell under the cursor and runs the
    ''' proposal, teacher, class and subject masks. It then does nothing for a drop onto the same
    ''' spot, or asks and changes the owner of the lesson, or moves it using the verdict left in
    ''' TenaARI and the push-out list from sOsiMAKE. X and Y are in pixels. All four parameters are
    ''' ByRef, but the body only reads them.
    ''' </summary>
    Private Sub Pic1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        ' A positive gintDAME blocks editing. This test runs before the guard is taken, so leaving
        ' here needs no clean-up.
        If gintDAME > 0 Then Exit Sub

        ' dragDropRunning is a re-entry guard for the whole drop. Every early exit below clears it first; an
        ' exit that skipped the clear would make every later drop return here and be ignored.
        If dragDropRunning Then Exit Sub
        dragDropRunning = True

        ' Only drags that started on Pic1 or Pic3 carry lesson data in TeDDS; any other control is
        ' ignored.
        If Source.Name = "Pic1" Or Source.Name = "Pic3" Then
        Else
            ' The test is on Source.Name, so any control named Pic1 or Pic3 passes it.
            dragDropRunning = False
            Exit Sub
        End If
        ' Int floors the pixel position to a cell index. A negative column from a drop left of the
        ' grid is clamped to column 0, which maps to index 0 below.
        curOptLesxM = CInt(Int(X / Xdiff))
        ' Xdiff is the cell width in pixels. With Xdiff = 40, X = 130 gives Int(3.25) = 3, and X =
        ' -5 gives Int(-0.125) = -1, which is then raised to 0.
        If curOptLesxM < 0 Then curOptLesxM = 0


        ' The row is derived the same way from Ydiff but is not clamped. The tests on curOptLesy
        ' further down refuse any row that maps outside 1 to TenatblVICnt.
        curOptLesyM = CInt(Int(Y / Ydiff))


        ' This local curOptLesx hides the curOptLesx name that Pic1_DoubleClick reads, so an
        ' assignment to it inside this method never changes that value. Ten6 becomes the target
        ' day and TenD the target hour.
        Dim curOptLesx, TenD, Ten6 As Integer
        ' VB turns True into -1 and False into 0, so a nonzero column gives curOptLesxM + Xstart -
        ' 1 and column 0 gives index 0. Example: curOptLesxM = 3 and Xstart = 2 give (1 - 3 - 2) *
        ' -1 = 4. The same index feeds both intNarabiD and intNarabiH, so the day and hour stay
        ' paired.
        Ten6 = intNarabiD(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))
        TenD = intNarabiH(((1 - curOptLesxM - Xstart) * (curOptLesxM <> 0)))

        ' Several of these locals are reused for unrelated jobs later. Ten1 is first the source
        ' lesson number and later a loop counter. TeanMOD is a slot index, a koma index and a CRLT
        ' entry index. WARIBIKI saves gintSIKO and also counts circle marks. Changing one use
        ' without checking the others can corrupt a later step.
        Dim TeH, TeD, TeT, TeK As Integer, Ten1, Ten2, Ten3, Ten4, Ten5 As Integer, TeanMOD, KOMAMAX, WARIBIKI, DDMAX, Teiann1, Teiann2 As Integer

        ' This uses the same -1/0 trick as the column index. Row 0 maps to 0, which is refused a
        ' few lines below; curOptLesyM = 5 with Ystart = 1 gives row 5 of TenatblVI.
        Dim curOptLesy As Integer = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)

        'ドラッグからドロップ
        Teiann2 = 1
        ' TeDDD gets the target day and hour before any check, so the mask test and every DDHH
        ' lookup below index by this cell. A column index of 0 reads intNarabiD(0) and
        ' intNarabiH(0).
        TeDDD.sDD = Ten6
        TeDDD.sHH = TenD
        ' A source with no day or hour is treated as an unplaced lesson, with both set to 0. The
        ' branches below test for exactly 0/0 to route such a lesson through sTeianGO instead of
        ' the direct reassign-and-stop path.
        If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then TeDDS.sDD = 0 : TeDDS.sHH = 0
        ' A nonzero iNM(0,0) switches the proposal mask on. After that, any positive cell at the
        ' target day and hour refuses the drop before any row logic runs.
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(Ten6, TenD) > 0 Then
            ' Refusal for a masked proposal cell. The message is shown first, then the target
            ' teacher and the whole source selection are cleared, and the guard is released.
            MsgBox("提案マスクされています", MsgBoxStyle.OkOnly, "理由表示")
            TeDDD.sTT = 0
            Call sTeTCRTClear(TeDDS)
            dragDropRunning = False
            Exit Sub
        End If

        ' The Select below has no Case Else. For a row type other than 1 to 4, Ten1 to Ten4
        ' therefore reach the mask checks as 0, and TeDDD gets no new owner fields, only the day
        ' and hour set above.
        Ten1 = 0
        Ten2 = 0
        Ten3 = 0
        Ten4 = 0


        ' Row 0 (header or outside the grid) and rows past TenatblVICnt have no owner to drop
        ' onto.
        If curOptLesy <= 0 Then dragDropRunning = False : Exit Sub
        If curOptLesy > TenatblVICnt Then dragDropRunning = False : Exit Sub
        ' crltV tells what the row under the cursor is: 4 teacher, 3 subject, 2 room, 1 class.
        ' crltNumV is that entity's number, and each branch range-checks it before indexing.
        Select Case TenatblVI(curOptLesy).crltV
            ' Teacher row. The target takes its teacher from the row. Its class, room and subject
            ' come from the lesson already in that teacher's slot, or from the source when the
            ' slot is empty.
            Case 4
                TeT = TenatblVI(curOptLesy).crltNumV
                ' sTC is copied from the source in every one of the four cases. The TeDDS.sTC =
                ' TeDDD.sTC tests further down therefore hold whenever one of these cases ran.
                TeDDD.sTC = TeDDS.sTC
                TeDDD.sTT = TeT
                ' The teacher number must be 1 to gintTeach. Anything else cancels the drop before
                ' InTeach is indexed.
                If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
                    TeDDD.sTT = 0
                    Call sTeTCRTClear(TeDDS)
                    dragDropRunning = False
                    Exit Sub
                End If
                ' intNum(0) nonzero means the target slot is occupied; only the first occupant, at
                ' index 1, is read. An empty slot leaves sJJ 0 and inherits the source's class and
                ' room.
                If InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) Then
                    ' HOPT below 29 means the slot's lesson is looked up in JUGYO (sSJ = 1). From
                    ' 29 up it is looked up in Sentaku (sSJ = 2), whose per-owner fields live in
                    ' CRLT entries.
                    If InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then
                        ' sJJ is the lesson number, sjNUM the block number (Jnum) and sKnum the
                        ' koma number of the first occupant. JUGYO's single CRLT supplies the
                        ' class, room and subject.
                        TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                        TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                        TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                        TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                        TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sSJ = 1
                    Else
                        TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                        TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                        TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                        Dim Tena = Sentaku(TeDDD.sJJ).intCRLTMAX

                        ' This finds the CRLT entry that belongs to this teacher and has a circle
                        ' mark at the koma position. If no entry matches, the loop ends at Tena +
                        ' 1 and entry 1 is used instead.
                        For Teiann1 = 1 To Tena
                            If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intT And Mid(Sentaku(TeDDD.sJJ).CRLT(Teiann1).jFlg, TeDDD.sKnum, 1) = "○" Then Exit For
                        Next
                        If Teiann1 > Sentaku(TeDDD.sJJ).intCRLTMAX Then
                            Teiann1 = 1
                        End If
                        ' The matched entry, or entry 1 as the fallback, supplies the class, room
                        ' and subject of the target. For an elective with several entries, that is
                        ' the entry belonging to this teacher when its jFlg mark allows.
                        TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intC
                        TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intR
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intL
                        TeDDD.sSJ = 2
                    End If
                Else
                    ' Empty teacher slot. sJJ = 0 and sSJ = 0 mark the target as free. sjNUM and
                    ' sKnum are not written on this path, so they keep whatever values they held
                    ' before.
                    TeDDD.sJJ = 0

                    TeDDD.sCC = TeDDS.sCC
                    TeDDD.sRR = TeDDS.sRR
                    TeDDD.sLL = 0
                    TeDDD.sSJ = 0
                End If
                ' Ten1/Ten2 are the source lesson and its HOPT, and Ten3/Ten4 the target's. The
                ' mask checks below take these pairs, so both the moved lesson and the one it
                ' lands on are tested.
                Ten1 = TeDDS.sJJ
                ' For an unplaced source, sDD and sHH were forced to 0 above, so this reads the
                ' HOPT stored at DDHH(0, 0) of the source teacher.
                Ten2 = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                Ten3 = TeDDD.sJJ

                Ten4 = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)
            ' Subject row. The subject comes from the row, and the class, room and teacher come
            ' from the occupant of that subject's slot, or from the source when the slot is empty.
            Case 3
                TeK = TenatblVI(curOptLesy).crltNumV
                TeDDD.sTC = TeDDS.sTC
                TeDDD.sLL = TeK
                ' TeanMOD = 1 serves as the slot index in this branch and in the room branch. Both
                ' therefore read the first occupant, like the teacher and class branches, which
                ' write the 1 directly. Later TeanMOD is reused as a koma and entry counter.
                TeanMOD = 1
                ' The subject number must be 1 to gintLesson before InLesson is indexed.
                If TeDDD.sLL < 1 Or TeDDD.sLL > gintLesson Then
                    Call sTeTCRTClear(TeDDD)
                    dragDropRunning = False
                    Exit Sub
                End If
                If InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) Then


                    ' Same split at HOPT 29 between JUGYO and Sentaku as in the teacher branch.
                    ' Here, though, the Sentaku match needs the entry to carry this subject (intL)
                    ' rather than this teacher.
                    If InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(TeanMOD) < 29 Then
                        TeDDD.sJJ = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(TeanMOD)
                        TeDDD.sjNUM = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(TeanMOD)
                        TeDDD.sKnum = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD)
                        TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                        TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                        TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                        TeDDD.sSJ = 1
                    Else
                        TeDDD.sJJ = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(TeanMOD)
                        TeDDD.sjNUM = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(TeanMOD)
                        TeDDD.sKnum = InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD)
                        Dim Tena = Sentaku(TeDDD.sJJ).intCRLTMAX
                        For Teiann1 = 1 To Tena
                            If TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intL And Mid(Sentaku(TeDDD.sJJ).CRLT(Teiann1).jFlg, InLesson(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD), 1) = "○" Then Exit For
                        Next
                        If Teiann1 > Sentaku(TeDDD.sJJ).intCRLTMAX Then Teiann1 = 1
                        TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intC
                        TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intR
                        TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intT
                        TeDDD.sSJ = 2
                    End If
                Else
                    ' Empty subject slot. Class and teacher come from the source and the room is
                    ' set to 0. A later Teach(TeDDD.sTT) or Class_Renamed(TeDDD.sCC) mask lookup
                    ' therefore uses the source's teacher and class.
                    TeDDD.sJJ = 0
                    TeDDD.sCC = TeDDS.sCC
                    TeDDD.sRR = 0
                    TeDDD.sTT = TeDDS.sTT
                    TeDDD.sSJ = 0
                End If

                Ten1 = TeDDS.sJJ
                Ten2 = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(TeanMOD)
                Ten3 = TeDDD.sJJ
                Ten4 = InLesson2(TeDDD.sLL).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(TeanMOD)

            Case 2

                ' Room row. The room comes from the row, and the class, subject and teacher come
                ' from the occupant of that room's slot.
                TeH = TenatblVI(curOptLesy).crltNumV
                TeDDD.sTC = TeDDS.sTC
                curOptLesx = (1 - curOptLesyM - Ystart) * (curOptLesyM <> 0)
                TeDDD.sRR = TeH
                TeanMOD = 1
                ' The room number must be 1 to gintRoom before InRoom is indexed.
                If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
                    Call sTeTCRTClear(TeDDD)
                    dragDropRunning = False
                    Exit Sub
                End If
                If InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) Then
                    If InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(TeanMOD) < 29 Then
                        TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(TeanMOD)
                        TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(TeanMOD)
                        TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD)
                        TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                        TeDDD.sSJ = 1

                    Else
                        TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(TeanMOD)
                        TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(TeanMOD)
                        TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD)
                        Dim Tena = Sentaku(TeDDD.sJJ).intCRLTMAX
                        For Teiann1 = 1 To Tena
                            ' The Sentaku match needs the entry's room intR to equal this room and
                            ' a circle in jFlg at the occupant's Knum.
                            If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intR And Mid(Sentaku(TeDDD.sJJ).CRLT(Teiann1).jFlg, InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(TeanMOD), 1) = "○" Then Exit For
                        Next
                        If Teiann1 > Sentaku(TeDDD.sJJ).intCRLTMAX Then Teiann1 = 1
                        TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intC
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intL
                        TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intT
                        TeDDD.sSJ = 2
                    End If
                Else
                    ' Empty room slot. Class and teacher come from the source, and the subject is
                    ' 0.
                    TeDDD.sJJ = 0
                    TeDDD.sCC = TeDDS.sCC
                    TeDDD.sLL = 0
                    TeDDD.sTT = TeDDS.sTT
                    TeDDD.sSJ = 0
                End If
                Ten1 = TeDDS.sJJ
                Ten2 = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(TeanMOD)
                Ten3 = TeDDD.sJJ
                Ten4 = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(TeanMOD)
            Case 1

                ' Class row. TeK is reused for the class number. Room, subject and teacher come
                ' from the occupant of the class slot.
                TeK = TenatblVI(curOptLesy).crltNumV
                TeDDD.sTC = TeDDS.sTC
                TeDDD.sCC = TeK

                ' The class number must be 1 to gintClass before InClass is indexed.
                If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
                    Call sTeTCRTClear(TeDDD)
                    dragDropRunning = False
                    Exit Sub
                End If
                If InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) Then
                    If InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then
                        TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                        TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                        TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                        TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                        TeDDD.sSJ = 1
                    Else

                        TeDDD.sJJ = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(1)
                        TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(1)
                        TeDDD.sKnum = InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1)
                        Dim Tena = Sentaku(TeDDD.sJJ).intCRLTMAX
                        For Teiann1 = 1 To Tena
                            If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intC And Mid(Sentaku(TeDDD.sJJ).CRLT(Teiann1).jFlg, InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1), 1) = "○" Then Exit For
                        Next
                        If Teiann1 > Sentaku(TeDDD.sJJ).intCRLTMAX Then Teiann1 = 1
                        TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intR
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intL
                        TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(Teiann1).intT
                        TeDDD.sSJ = 2
                    End If
                Else
                    ' Empty class slot. Room and teacher come from the source. sCC already holds
                    ' the row's class from the assignment above.
                    TeDDD.sJJ = 0

                    TeDDD.sRR = TeDDS.sRR
                    TeDDD.sLL = 0
                    TeDDD.sTT = TeDDS.sTT
                    TeDDD.sSJ = 0
                End If

                Ten1 = TeDDS.sJJ
                Ten2 = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                Ten3 = TeDDD.sJJ
                Ten4 = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)
        End Select


        ' Each mask check runs only while its global switch is 1. VB's Or does not short-circuit,
        ' so all three conditions on the If line are evaluated, including Teach(TeDDD.sTT), even
        ' when an earlier one is already true.
        If gintTeachMASK = 1 Then

            ' The lesson is refused if the source lesson, the target lesson or the target teacher
            ' itself is teacher-masked.
            If fTeachMASKCheck(Ten1, Ten2, TeDDS.sKnum) > 0 Or fTeachMASKCheck(Ten3, Ten4, TeDDD.sKnum) > 0 Or Teach(TeDDD.sTT).optMASK = 1 Then
                MsgBox("先生マスクされています", MsgBoxStyle.OkOnly, "理由表示")
                ' On refusal the target teacher and the source selection are cleared. The other
                ' TeDDD fields keep the values set above.
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                dragDropRunning = False
                Exit Sub
            End If
        End If
        ' Class mask. It follows the same pattern with fClassMASKCheck on both lesson pairs and
        ' the target class's own optMASK.
        If gintClassMASK = 1 Then

            If fClassMASKCheck(Ten1, Ten2, TeDDS.sKnum) > 0 Or fClassMASKCheck(Ten3, Ten4, TeDDD.sKnum) > 0 Or Class_Renamed(TeDDD.sCC).optMASK = 1 Then
                MsgBox("クラスマスクされています", MsgBoxStyle.OkOnly, "理由表示")
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                dragDropRunning = False
                Exit Sub
            End If
        End If
        ' Subject mask, same pattern. For an empty teacher or room target, sLL was set to 0, so
        ' this condition reads Lesson(0).optMASK.
        If gintLessonMASK = 1 Then
            If fLessonMASKCheck(Ten1, Ten2, TeDDS.sKnum) > 0 Or fLessonMASKCheck(Ten3, Ten4, TeDDD.sKnum) > 0 Or Lesson(TeDDD.sLL).optMASK = 1 Then
                MsgBox("科目マスクされています", MsgBoxStyle.OkOnly, "理由表示")
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                dragDropRunning = False
                Exit Sub
            End If
        End If


        ' sLEN is the number of koma sharing the target's Jnum, which is the length of its block.
        ' Example: Jnum values 1, 1, 2, 3, 3, 3 with sjNUM = 3 give sLEN = 3. It stays 0 for an
        ' empty target.
        TeDDD.sLEN = 0
        ' Only an occupied target has a block to measure. sSJ decides whether the Jnum list is
        ' read from JUGYO or from Sentaku.
        If TeDDD.sJJ <> 0 Then
            If TeDDD.sSJ = 1 Then
                DDMAX = JUGYO(TeDDD.sJJ).JYU.numMAX

                ' numMAX is the koma count of the lesson. Each koma whose Jnum equals the target's
                ' block number adds one to sLEN.
                For TeanMOD = 1 To DDMAX
                    If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).JYU.intJnum(TeanMOD) Then TeDDD.sLEN = TeDDD.sLEN + 1

                Next TeanMOD
            Else

                Dim ddMAX_Renamed As Integer
                ddMAX_Renamed = Sentaku(TeDDD.sJJ).JYU.numMAX
                For TeanMOD = 1 To ddMAX_Renamed
                    If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).JYU.intJnum(TeanMOD) Then TeDDD.sLEN = TeDDD.sLEN + 1

                Next TeanMOD
            End If
        End If
        ' Dropping a block onto its own day, hour, lesson and koma changes nothing; the drop only
        ' clears the selection and repaints.
        If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
            ' Same spot: only the source selection is cleared, and every window is repainted. The
            ' verdict Select and sJSSETALL are not reached.
            Call sTeTCRTClear(TeDDS)
            Call sfrmPaintALL()
            dragDropRunning = False
            Exit Sub
        Else


            ' If the drop lands on the same teacher, class, room or subject row the lesson came
            ' from, this is a plain move with no change of owner. sTeianGO fills TenaARI for the
            ' target, and placement happens further down.
            If TenatblVI(curOptLesy).crltV = 4 And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then

                ' TEACHTeNA is filled from the source only: lesson, block, koma, block length and
                ' old day and hour. The same assignments appear in each same-owner branch and in
                ' each unplaced-source path after an owner change.
                TeachTeNaMode = 2
                TEACHTeNA.intTEIAN = 0
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                ' intLEN is the source's block length carried in TeDDS.sLEN, not the target's sLEN
                ' counted above.
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0

                ' gintSIKO is forced to 1 only for this evaluation and restored afterwards;
                ' WARIBIKI is borrowed as the save slot. intDDD/intDHH stay 0 here and are filled
                ' with the real target just before sOsiMAKE.
                WARIBIKI = gintSIKO
                gintSIKO = 1
                ' After this call, control skips the owner-change branches and goes straight to
                ' the verdict Select, which reads TenaARI at the target cell.
                sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                gintSIKO = WARIBIKI
            ElseIf TenatblVI(curOptLesy).crltV = 1 And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then
                TeachTeNaMode = 2
                TEACHTeNA.intTEIAN = 0
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0

                WARIBIKI = gintSIKO
                gintSIKO = 1
                sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                gintSIKO = WARIBIKI
            ElseIf TenatblVI(curOptLesy).crltV = 2 And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then

                TeachTeNaMode = 2
                TEACHTeNA.intTEIAN = 0
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0
                WARIBIKI = gintSIKO
                gintSIKO = 1
                sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                gintSIKO = WARIBIKI
            ElseIf TenatblVI(curOptLesy).crltV = 3 And TeDDS.sTC = TeDDD.sTC And TeDDS.sLL = TeDDD.sLL Then
                TeachTeNaMode = 2
                TEACHTeNA.intTEIAN = 0
                TEACHTeNA.intSJ = TeDDS.sSJ
                TEACHTeNA.intNum = TeDDS.sJJ
                TEACHTeNA.intJnum = TeDDS.sjNUM
                TEACHTeNA.intKnum = TeDDS.sKnum
                TEACHTeNA.intLEN = TeDDS.sLEN
                TEACHTeNA.intSDD = TeDDS.sDD
                TEACHTeNA.intSHH = TeDDS.sHH
                TEACHTeNA.intDDD = 0
                TEACHTeNA.intDHH = 0
                WARIBIKI = gintSIKO
                gintSIKO = 1
                sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                gintSIKO = WARIBIKI
            Else
                ' If the row differs from the source's owner, the drop is a reassignment and needs
                ' confirmation. Answering No clears both endpoints and repaints without changing
                ' data.
                If VB.Interaction.MsgBox("授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", MsgBoxStyle.YesNo, "ＡＩ手直し") = MsgBoxResult.No Then
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    dragDropRunning = False
                    ' The No path repaints only this form with frmTenav3_Paint, while the other
                    ' exits call sfrmPaintALL.
                    frmTenav3_Paint(Me)
                    Exit Sub
                End If
#Region "クラスチェンジ"

                ' Teacher row with a different teacher. The same-teacher case was caught above, so
                ' reaching here with crltV = 4 and an equal sTC already means sTT differs.
                If TenatblVI(curOptLesy).crltV = 4 And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then
                    ' sSJ = 1 means the source lesson lives in JUGYO. Otherwise it lives in
                    ' Sentaku, and the per-entry logic in the Else branch applies.
                    If TeDDS.sSJ = 1 Then

                        ' The step counters rise and sItteJ is called before any field of the
                        ' lesson changes. For an unplaced source, the placement below raises the
                        ' counters again if it succeeds, so such a drop counts twice.
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            ' The block covers koma sjNUM to sjNUM + sLEN - 1, so sjNUM = 4 and
                            ' sLEN = 2 give koma 4 and 5. Only the first koma's day is tested
                            ' before the whole block is stamped.
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                JUGYO(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                ' If the dragged koma had no day yet, the whole block is stamped
                                ' with the target day, and each hour is offset by Jnum - Knum.
                                ' Example: target hour 3, Jnum 5, Knum 5 gives hour 3. This
                                ' happens before sJchange, so the change sees a placed block.
                                JUGYO(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) - JUGYO(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        ' DDMAX counts the lesson's other koma (different Jnum) still marked with
                        ' a circle in jFlg. HOPT 11 to 13 on the dragged koma adds one. DDMAX = 0
                        ' means nothing would be left behind, so the whole lesson is reassigned
                        ' instead of split.
                        DDMAX = 0
                        ' The count is taken only when the source's class, room, subject and
                        ' teacher all match the lesson's CRLT. In any other case DDMAX stays 0.
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For TeanMOD = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) = TeDDS.sjNUM Then
                                Else
                                    ' jFlg is read by koma position, and a koma in the dragged
                                    ' block is skipped whatever its mark. Example: Jnum values 1,
                                    ' 1, 2, 2 with sjNUM = 2 and circles at positions 1 and 2 give
                                    ' DDMAX = 2.
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, TeanMOD, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                DDMAX = DDMAX + 1

                            End If
                        End If

                        ' A split happens only when gSPFlgS is on, the drag carried a Shift state,
                        ' the target differs and DDMAX > 0. In every other case the whole lesson
                        ' changes owner through sJchange.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or DDMAX = 0 Then

                            ' The second argument is the same kind code as crltV. It is 4 for
                            ' teacher here, and 1 class, 2 room and 3 subject in the branches
                            ' below, each with the old and new owner number.
                            sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                        Else


                            ' With Shift = 1 the lesson is split by Jnum (the dragged block only).
                            ' Any other nonzero Shift splits by Knum. Either way sJchange then
                            ' applies to the split-off part.
                            If TeDDS.Shift = 1 Then


                                ' fJSplit takes the block number and fJSplit2 the koma number,
                                ' matching the Jnum or Knum choice made by Shift.
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)

                            Else


                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If


                            sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))


                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteS(TeDDS.sJJ)
                        ' Sentaku source. An unplaced block is stamped the same way as for JUGYO,
                        ' but on the elective's JYU arrays and after sItteS.
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                Sentaku(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(TeanMOD) - Sentaku(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        ' JNO picks which CRLT entry of the elective the drag started from. Later
                        ' split or change decisions for this entry use this index unless the loop
                        ' at the else branch overwrites TeanMOD.
                        TeanMOD = TeDDS.JNO
                        ' The count runs only when the JNO entry matches the source's class, room,
                        ' subject and teacher. The marks come from that entry's own jFlg, because
                        ' each elective entry keeps its own.
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then
                            For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                Else
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            ' For an elective, HOPT 31 to 33 counts as leftover only when the
                            ' entry has more than one circle-marked koma. WARIBIKI is reused here
                            ' as that counter.
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                WARIBIKI = 0
                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then WARIBIKI = WARIBIKI + 1
                                Next
                                If WARIBIKI > 1 Then
                                    DDMAX = DDMAX + 1

                                End If
                            End If

                        End If
                        ' With no split, or when nothing would remain, owner changes go through
                        ' sSchange entry by entry rather than through sJchange.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or DDMAX = 0 Then

                            ' When nothing would remain but a split was requested, only the
                            ' dragged entry JNO is reassigned. Otherwise every CRLT entry of this
                            ' elective that has the source teacher is changed.
                            If DDMAX = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                ' Only the JNO entry is changed, and only if it still has the
                                ' source teacher. If it does not, nothing changes here.
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, TeanMOD)
                            Else
                                ' TeanMOD is reused as the entry index, so after this loop it no
                                ' longer equals JNO. Each entry whose teacher is the source
                                ' teacher gets the new one. For example, if entries 1 and 3 of 3
                                ' have the source teacher, both change.
                                For TeanMOD = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, TeanMOD)
                                Next
                            End If
                        Else


                            ' The split needs the JNO entry to belong to the source teacher. If it
                            ' does not, this branch changes nothing and the drop carries on to the
                            ' unplaced-source test below.
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then
                                ' An elective holds at most 50 CRLT entries. At the cap the split
                                ' is refused, the count is pinned back to 50 and the drop ends
                                ' before any jFlg is touched.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(False)
                                    Call sfrmPaintALL()
                                    dragDropRunning = False
                                    Exit Sub
                                End If
                                ' The new entry's index is the old count plus one, so 3 entries
                                ' give a new entry 4. The count is raised before the copy, so
                                ' intCRLTMAX already points at the new slot.
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                ' The new entry starts as a copy of the dragged one. The loop
                                ' below then moves the selected koma's circle marks from the old
                                ' entry to the new one and blanks every other position in the new
                                ' one, so each koma stays marked in exactly one of the two.
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).Clones()
                                ' JName is kept per entry, so the new entry gets the same name as
                                ' the entry it was split from.
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(TeanMOD)

                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    ' Shift = 1 selects koma by matching Jnum, and Shift > 1
                                    ' selects them by matching Knum. With Shift 0 or below the
                                    ' loop marks nothing, but this branch is only reached with
                                    ' Shift nonzero.
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                            ' The Mid statement overwrites one character in place,
                                            ' so jFlg keeps its length. The blank is a full-width
                                            ' space, one character like the circle mark.
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(Ten1) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    End If
                                Next
                                ' Only the newly split entry gets the new teacher; the original
                                ' entry keeps the source teacher for its remaining koma.
                                sSchange(TeDDS.sJJ, 4, TeDDS.sTT, TeDDD.sTT, Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If
                    End If

                    ' An unplaced source is evaluated by sTeianGO so that TenaARI has a verdict
                    ' for the target, and the drop falls through to placement. A placed source is
                    ' only reassigned: the target cell is marked 99, and the lesson stays where it
                    ' was.
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        ' Unplaced source after the owner change. It is evaluated with the same
                        ' TEACHTeNA fields as a plain move, and the verdict Select below decides
                        ' the placement.
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0

                        WARIBIKI = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = WARIBIKI
                    Else
                        ' Writing 99 makes the target cell read as blocked for the rest of this
                        ' TenaARI state.
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        ' The placed-source path ends here. Both selections are cleared, placement
                        ' is rebuilt by sJSSETALL(False) and every window is repainted. The
                        ' verdict Select is not reached on this drop.
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(False)
                        Call sfrmPaintALL()
                        dragDropRunning = False
                        Exit Sub

                    End If
#End Region

                ElseIf TenatblVI(curOptLesy).crltV = 1 And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
#Region "クラスチェンジ"
                    ' Class row with a different class. The steps are the same as for the teacher
                    ' change, with kind code 1 and class numbers in place of teacher numbers.
                    If TeDDS.sSJ = 1 Then

                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                JUGYO(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) - JUGYO(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For TeanMOD = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) = TeDDS.sjNUM Then
                                Else
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, TeanMOD, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                DDMAX = DDMAX + 1

                            End If
                        End If

                        ' The split test compares class numbers, and sJchange receives kind 1 with
                        ' the old and new class.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or DDMAX = 0 Then

                            sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                        Else


                            If TeDDS.Shift = 1 Then


                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)

                            Else


                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If


                            sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))


                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                Sentaku(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(TeanMOD) - Sentaku(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        TeanMOD = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then
                            For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                Else
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                WARIBIKI = 0
                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then WARIBIKI = WARIBIKI + 1
                                Next
                                If WARIBIKI > 1 Then
                                    DDMAX = DDMAX + 1

                                End If
                            End If

                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or DDMAX = 0 Then

                            If DDMAX = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                ' Only the JNO entry is changed, and only if its class is the
                                ' source class.
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC Then sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, TeanMOD)
                            Else
                                For TeanMOD = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC Then sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, TeanMOD)
                                Next
                            End If
                        Else


                            ' The split for a class change needs the JNO entry to have the source
                            ' class. If it does not, nothing is split or changed here.
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC Then
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(False)
                                    Call sfrmPaintALL()
                                    dragDropRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(TeanMOD)

                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(Ten1) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    End If
                                Next

                                ' The new entry gets the target class. The JNO entry keeps the
                                ' source class for its remaining koma.
                                sSchange(TeDDS.sJJ, 1, TeDDS.sCC, TeDDD.sCC, Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If

                    End If
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0

                        WARIBIKI = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = WARIBIKI
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(False)
                        Call sfrmPaintALL()
                        dragDropRunning = False
                        Exit Sub

                    End If

#End Region
                ElseIf TenatblVI(curOptLesy).crltV = 2 And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
#Region "クラスチェンジ"
                    ' Room row with a different room. The steps are the same, with kind code 2 and
                    ' room numbers.
                    If TeDDS.sSJ = 1 Then

                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                JUGYO(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) - JUGYO(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For TeanMOD = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) = TeDDS.sjNUM Then
                                Else
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, TeanMOD, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                DDMAX = DDMAX + 1

                            End If
                        End If

                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or DDMAX = 0 Then

                            sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                        Else


                            If TeDDS.Shift = 1 Then


                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)

                            Else


                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If


                            sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))


                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                Sentaku(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(TeanMOD) - Sentaku(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        TeanMOD = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then
                            For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                Else
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                WARIBIKI = 0
                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then WARIBIKI = WARIBIKI + 1
                                Next
                                If WARIBIKI > 1 Then
                                    DDMAX = DDMAX + 1

                                End If
                            End If

                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or DDMAX = 0 Then

                            If DDMAX = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR Then sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, TeanMOD)
                            Else
                                For TeanMOD = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR Then sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, TeanMOD)
                                Next
                            End If
                        Else


                            ' TeanMOD was set to JNO above and is not changed in this branch, so
                            ' the JNO test holds and only the room test decides.
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR And TeDDS.JNO = TeanMOD Then
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(False)
                                    Call sfrmPaintALL()
                                    dragDropRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(TeanMOD)

                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(Ten1) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    End If
                                Next

                                ' The new entry gets the target room. The JNO entry keeps the
                                ' source room for its remaining koma.
                                sSchange(TeDDS.sJJ, 2, TeDDS.sRR, TeDDD.sRR, Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If

                    End If
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0

                        WARIBIKI = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = WARIBIKI
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(False)
                        Call sfrmPaintALL()
                        dragDropRunning = False
                        Exit Sub

                    End If
#End Region
                ElseIf TenatblVI(curOptLesy).crltV = 3 And TeDDS.sTC = TeDDD.sTC And TeDDS.sLL <> TeDDD.sLL Then
#Region "クラスチェンジ"
                    ' Subject row with a different subject. The steps are the same, with kind code
                    ' 3 and subject numbers.
                    If TeDDS.sSJ = 1 Then

                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                JUGYO(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) - JUGYO(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For TeanMOD = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(TeanMOD) = TeDDS.sjNUM Then
                                Else
                                    If Mid(JUGYO(TeDDS.sJJ).CRLT.jFlg, TeanMOD, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                DDMAX = DDMAX + 1

                            End If
                        End If

                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or DDMAX = 0 Then

                            sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))
                        Else


                            If TeDDS.Shift = 1 Then


                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)

                            Else


                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If


                            sJchange(CShort(TeDDS.sJJ), 3, CShort(TeDDS.sLL), CShort(TeDDD.sLL))


                        End If
                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        Call sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For TeanMOD = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1

                                Sentaku(TeDDS.sJJ).JYU.intDnum(TeanMOD) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(TeanMOD) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(TeanMOD) - Sentaku(TeDDS.sJJ).JYU.intKnum(TeanMOD)
                            Next TeanMOD


                        End If
                        DDMAX = 0
                        TeanMOD = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intT Then
                            For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                Else
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then DDMAX = DDMAX + 1
                                End If
                            Next
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                WARIBIKI = 0
                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "○" Then WARIBIKI = WARIBIKI + 1
                                Next
                                If WARIBIKI > 1 Then
                                    DDMAX = DDMAX + 1

                                End If
                            End If

                        End If
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sLL = TeDDD.sLL Or DDMAX = 0 Then

                            If DDMAX = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL Then sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, TeanMOD)
                            Else
                                For TeanMOD = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL Then sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, TeanMOD)
                                Next
                            End If
                        Else


                            ' As in the room branch, TeanMOD still equals JNO here, so only the
                            ' subject test decides.
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).intL And TeDDS.JNO = TeanMOD Then
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    Call sTeTCRTClear(TeDDS)
                                    Call sTeTCRTClear(TeDDD)
                                    Call sJSSETALL(False)
                                    Call sfrmPaintALL()
                                    dragDropRunning = False
                                    Exit Sub
                                End If
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(TeanMOD).Clones()
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(TeanMOD)

                                For Ten1 = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(Ten1) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(Ten1) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(TeanMOD).jFlg, Ten1, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, Ten1, 1) = "　"
                                        End If
                                    End If
                                Next

                                ' The new entry gets the target subject. The JNO entry keeps the
                                ' source subject for its remaining koma.
                                sSchange(TeDDS.sJJ, 3, TeDDS.sLL, TeDDD.sLL, Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If

                    End If
                    If TeDDS.sDD = 0 And TeDDS.sHH = 0 Then
                        TeachTeNaMode = 2
                        TEACHTeNA.intTEIAN = 0
                        TEACHTeNA.intSJ = TeDDS.sSJ
                        TEACHTeNA.intNum = TeDDS.sJJ
                        TEACHTeNA.intJnum = TeDDS.sjNUM
                        TEACHTeNA.intKnum = TeDDS.sKnum
                        TEACHTeNA.intLEN = TeDDS.sLEN
                        TEACHTeNA.intSDD = TeDDS.sDD
                        TEACHTeNA.intSHH = TeDDS.sHH
                        TEACHTeNA.intDDD = 0
                        TEACHTeNA.intDHH = 0

                        WARIBIKI = gintSIKO
                        gintSIKO = 1
                        Call sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = WARIBIKI
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Call sJSSETALL(False)
                        Call sfrmPaintALL()
                        dragDropRunning = False
                        Exit Sub

                    End If
#End Region
                End If
            End If
            ' Reached after a plain move or after an owner change of an unplaced source. Ten2 and
            ' Ten5 now hold the target day and hour.
            Ten2 = TeDDD.sDD
            Ten5 = TeDDD.sHH
            ' The target cell of TenaARI holds the verdict for this placement. Only 0, 20, 22, 24,
            ' 62 and 63, plus 25 and 27 under their conditions, change the timetable. Every other
            ' listed code only explains the refusal, and codes not listed are refused silently.
            Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)

                Case 0, 20, 22, 24, 62, 63
                    ' The real target day and hour replace the zeros that TEACHTeNA carried into
                    ' sTeianGO.
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    ' sOsiMAKE builds TeOSI, the list of lessons that must move: the dragged one
                    ' and any it displaces. Each entry records its old slot (SDD/SHH) and its new
                    ' slot (DDD/DHH).
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)

                    ' The counters rise once per drop, not once per moved lesson. sItteJ or sItteS
                    ' is still called for each lesson before its data changes.
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ' KOMAMAX fixes the loop's upper bound at the list size taken right after
                    ' sOsiMAKE.
                    KOMAMAX = TeOSIMAX

                    ' The push-out list is walked from TeOSIMAX down to 1. For each entry the old
                    ' slot is removed first, using its still-valid SDD/SHH. Only then are
                    ' Dnum/Hnum overwritten and the new slot set. Reversing out and set within an
                    ' entry would clear the wrong cells.
                    For Ten1 = KOMAMAX To 1 Step -1
                        ' subRSel receives the list index Ten1 and runs before this entry's old
                        ' slot is taken out.
                        If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                            ' subRSel runs only for entries that had a slot, and only when RSel is
                            ' above 1 and gintIdoSel is 1.
                            If TeOSI(Ten1).intRSel > 1 And gintIdoSel = 1 Then
                                Call subRSel(Ten1)
                            End If
                        End If
                        ' intSJ 1 is a JUGYO lesson and 2 a Sentaku lesson. An entry with any
                        ' other value is skipped entirely.
                        If TeOSI(Ten1).intSJ = 1 Then


                            Call sItteJ(TeOSI(Ten1).intNum)
                            If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                                ' TeD is the hour passed for the old slot, SHH + Jnum - Knum. With
                                ' SHH = 4, Jnum = 5 and Knum = 5 it is 4. With Jnum = 6 and Knum =
                                ' 5 it is 5.
                                TeD = TeOSI(Ten1).intSHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                Call sJOutTujyo(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intSDD, TeD)
                            End If

                            ' Every koma of the block gets the new day. That day is 0 for an entry
                            ' pushed off the grid.
                            For TeanMOD = TeOSI(Ten1).intJnum To TeOSI(Ten1).intJnum + TeOSI(Ten1).intLEN - 1

                                JUGYO(TeOSI(Ten1).intNum).JYU.intDnum(TeanMOD) = TeOSI(Ten1).intDDD
                                ' The hour here is the target hour plus the koma index minus Knum.
                                ' Example: DHH = 2, Knum = 3 and a block at indexes 3 to 4 give
                                ' hours 2 and 3. The out/set calls are handed DHH + Jnum - Knum,
                                ' which is the block's first hour when Jnum and index agree.
                                JUGYO(TeOSI(Ten1).intNum).JYU.intHnum(TeanMOD) = TeOSI(Ten1).intDHH + TeanMOD - TeOSI(Ten1).intKnum
                            Next TeanMOD


                            ' An entry with target day or hour 0 has been pushed off the grid. Its
                            ' Dnum/Hnum are written as 0 and nothing is set.
                            If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                ' Only the JUGYO set call also receives Knum. sJSetTujyo2 for
                                ' electives takes one argument fewer.
                                Call sJSetTujyo(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD, TeOSI(Ten1).intKnum)

                            End If
                        ElseIf TeOSI(Ten1).intSJ = 2 Then

                            ' Elective entries follow the same out, rewrite and set order, using
                            ' the Sentaku arrays and the routines ending in 2.
                            Call sItteS(TeOSI(Ten1).intNum)
                            If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                                TeD = TeOSI(Ten1).intSHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                Call sJOutTujyo2(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intSDD, TeD)
                            End If

                            For TeanMOD = TeOSI(Ten1).intJnum To TeOSI(Ten1).intJnum + TeOSI(Ten1).intLEN - 1

                                Sentaku(TeOSI(Ten1).intNum).JYU.intDnum(TeanMOD) = TeOSI(Ten1).intDDD
                                Sentaku(TeOSI(Ten1).intNum).JYU.intHnum(TeanMOD) = TeOSI(Ten1).intDHH + TeanMOD - TeOSI(Ten1).intKnum
                            Next TeanMOD


                            If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                Call sJSetTujyo2(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD)

                            End If
                        End If
                    Next Ten1

                Case 10
                    ' The codes from here on only show a message. Nothing in the timetable
                    ' changes, and the clean-up after the Select runs as it does for an accepted
                    ' move.
                    MsgBox("先生の禁制時間です", MsgBoxStyle.OkOnly, "理由表示")
                Case 11
                    MsgBox("科目の禁制時間です", MsgBoxStyle.OkOnly, "理由表示")

                Case 21

                    MsgBox("使用する教室に空きがありません", MsgBoxStyle.OkOnly, "理由表示")

                Case 25
                    ' On Yes the lessons are stacked onto the slot as fixed lessons with mode 2.
                    ' Their old slots are not cleared first, unlike the push-out path.
                    If VB.Interaction.MsgBox("確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", MsgBoxStyle.YesNo, "理由表示") = MsgBoxResult.Yes Then
                        TEACHTeNA.intDDD = TeDDD.sDD
                        TEACHTeNA.intDHH = TeDDD.sHH
                        Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)

                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1

                        ' Unlike the push-out path, this loop calls no subRSel and writes no Dnum
                        ' or Hnum. Each entry with a target day and hour goes to sSetKakutei or
                        ' sSetKakutei2 with mode 2.
                        For Ten1 = TeOSIMAX To 1 Step -1
                            If TeOSI(Ten1).intSJ = 1 Then

                                Call sItteJ(TeOSI(Ten1).intNum)
                                If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                    TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sSetKakutei(2, TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD)
                                End If
                            ElseIf TeOSI(Ten1).intSJ = 2 Then
                                Call sItteS(TeOSI(Ten1).intNum)
                                If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                    TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sSetKakutei2(2, TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD)
                                End If
                            End If
                        Next Ten1
                    End If

                Case 27
                    ' A selected lesson in the way is pushed out only while gintOSIDASI is 0;
                    ' otherwise the drop is refused with a message.
                    If gintOSIDASI = 0 Then
                        TEACHTeNA.intDDD = TeDDD.sDD
                        TEACHTeNA.intDHH = TeDDD.sHH
                        Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)

                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        KOMAMAX = TeOSIMAX

                        ' Same walk as the accepted case above, from the last entry to the first:
                        ' subRSel, take out the old slot, rewrite Dnum and Hnum, then set the new
                        ' slot.
                        For Ten1 = KOMAMAX To 1 Step -1
                            If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                                If TeOSI(Ten1).intRSel > 1 And gintIdoSel = 1 Then
                                    Call subRSel(Ten1)
                                End If
                            End If
                            If TeOSI(Ten1).intSJ = 1 Then


                                Call sItteJ(TeOSI(Ten1).intNum)
                                If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                                    TeD = TeOSI(Ten1).intSHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sJOutTujyo(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intSDD, TeD)
                                End If

                                For TeanMOD = TeOSI(Ten1).intJnum To TeOSI(Ten1).intJnum + TeOSI(Ten1).intLEN - 1

                                    JUGYO(TeOSI(Ten1).intNum).JYU.intDnum(TeanMOD) = TeOSI(Ten1).intDDD
                                    JUGYO(TeOSI(Ten1).intNum).JYU.intHnum(TeanMOD) = TeOSI(Ten1).intDHH + TeanMOD - TeOSI(Ten1).intKnum
                                Next TeanMOD


                                If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                    TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sJSetTujyo(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD, TeOSI(Ten1).intKnum)

                                End If
                            ElseIf TeOSI(Ten1).intSJ = 2 Then

                                Call sItteS(TeOSI(Ten1).intNum)
                                If TeOSI(Ten1).intSDD > 0 And TeOSI(Ten1).intSHH > 0 Then
                                    TeD = TeOSI(Ten1).intSHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sJOutTujyo2(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intSDD, TeD)
                                End If

                                For TeanMOD = TeOSI(Ten1).intJnum To TeOSI(Ten1).intJnum + TeOSI(Ten1).intLEN - 1

                                    Sentaku(TeOSI(Ten1).intNum).JYU.intDnum(TeanMOD) = TeOSI(Ten1).intDDD
                                    Sentaku(TeOSI(Ten1).intNum).JYU.intHnum(TeanMOD) = TeOSI(Ten1).intDHH + TeanMOD - TeOSI(Ten1).intKnum
                                Next TeanMOD


                                If TeOSI(Ten1).intDDD > 0 And TeOSI(Ten1).intDHH > 0 Then
                                    TeD = TeOSI(Ten1).intDHH + TeOSI(Ten1).intJnum - TeOSI(Ten1).intKnum
                                    Call sJSetTujyo2(TeOSI(Ten1).intNum, TeOSI(Ten1).intJnum, TeOSI(Ten1).intLEN, TeOSI(Ten1).intDDD, TeD)

                                End If
                            End If
                        Next Ten1
                    Else
                        ' With gintOSIDASI nonzero nothing is pushed out and only the reason is
                        ' shown.
                        MsgBox("選択授業があります", MsgBoxStyle.OkOnly, "理由表示")
                    End If
                Case 30
                    MsgBox("すでに同じ授業がこの日にあります", MsgBoxStyle.OkOnly, "理由表示")

                Case 31

                    MsgBox("同じ日に授業できない科目があるで指定された科目があります", MsgBoxStyle.OkOnly, "理由表示")
                Case 32

                    MsgBox("指定された授業時数の制限を越えます", MsgBoxStyle.OkOnly, "理由表示")
                Case 33

                    MsgBox("指定された連続する授業時数の制限を越えます", MsgBoxStyle.OkOnly, "理由表示")
                Case 34

                    MsgBox("帯(スライド)指定の授業間隔が確保できません", MsgBoxStyle.OkOnly, "理由表示")
                Case 35

                    MsgBox("指定された１日の空き時間が確保できません", MsgBoxStyle.OkOnly, "理由表示")
                Case 38

                    MsgBox("同じクラスの授業が連続します", MsgBoxStyle.OkOnly, "理由表示")
                Case 39

                    MsgBox("同じクラスの授業がこの日にあります", MsgBoxStyle.OkOnly, "理由表示")
                Case 40

                    MsgBox("２単位のうち一つは午前に配置しなければなりません", MsgBoxStyle.OkOnly, "理由表示")
                Case 52
                    ' Code 52 shows the same text as the teacher-mask refusal earlier, but here it
                    ' comes from the verdict in TenaARI.
                    MsgBox("先生マスクされています", MsgBoxStyle.OkOnly, "理由表示")

                Case 99
                    ' 99 is the value that the placed-source owner-change paths write into
                    ' TenaARI.
                    MsgBox("ここには授業が入りません", MsgBoxStyle.OkOnly, "理由表示")
            End Select


            ' Both endpoints are cleared and all lesson placement is rebuilt from the updated
            ' arrays before the final repaint.
            Call sTeTCRTClear(TeDDS)
            ' TeDDD is cleared only on this path. The same-spot exit earlier leaves it as it was.
            Call sTeTCRTClear(TeDDD)
            Call sJSSETALL(False)
        End If
        ' Only the Else path reaches this point, because the same-spot branch exits, so TeDDS is
        ' cleared a second time here.
        Call sTeTCRTClear(TeDDS)
        ' sfrmPaintALL repaints after every completed drop, whether the verdict placed the lesson
        ' or only showed a reason.
        Call sfrmPaintALL()


        ' This releases the re-entry guard taken at the top so the next drop can run.
        dragDropRunning = False


    End Sub
#End Region

#End Region
#End Region


End Class
