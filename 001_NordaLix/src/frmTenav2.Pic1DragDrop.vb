' Handles a lesson dropped onto the timetable grid Pic1. It either asks for a new placement for
' that lesson or hands the lesson to the teacher, class or room of the row it was dropped on. The
' drop point becomes a day and period through AIgogo's ordering arrays. The checked view option
' decides whether the row means a teacher, a room or a class, and TeDDD is filled from whatever
' lesson already occupies that cell. After the mask and range checks, the code runs one of two
' paths. One path calls sTeianGO for a same-row drop, with gintSIKO forced to 1 and then restored.
' The other path rewrites the JUGYO or Sentaku record through sJchange or sSchange. In both cases
' the TenaARI code for the target cell then decides whether the TeOSI moves are applied or only a
' reason is shown. Every exit after Pic1 is disabled clears the guard and enables Pic1 again.
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form
    Private dragDropRunning As Boolean

    ''' <summary>
    ''' Drop handler for the timetable grid. dragDropRunning is a re-entry guard: it is set before any work, and
    ''' every later Exit Sub clears it and re-enables Pic1. A new exit must do the same, or all
    ''' further drops are ignored. TeDDS holds the dragged lesson; TeDDD holds the target slot and
    ''' any lesson already in it.
    ''' </summary>
    Private Sub _Pic1_0_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)

        ' ii counts the other periods that still carry the dragged lesson's current assignment.
        ' When it stays 0, there is nothing to split off, and the whole lesson is reassigned
        ' instead.
        Dim YYYY, ii As Integer
        Dim YY As Integer
        ' JNO starts as the dragged elective's CRLT entry, taken from TeDDS.JNO, and is later
        ' reused as a counter over all CRLT entries. JYUNO walks JYU entries; each index is also
        ' the character position of that entry in a jFlg string.
        Dim JNO, JYUNO, YYY As Integer

        ' Returns without touching dragDropRunning or Pic1 while gintDAME is set.
        If gintDAME > 0 Then Exit Sub
        ' A drop that arrives while an earlier one is still being handled returns here without
        ' clearing the flag, because the call already running owns it.
        If dragDropRunning = True Then Exit Sub
        dragDropRunning = True

        ' Only drags that start on the grid itself or on Pic3 are accepted, and the empty Then
        ' branch is that accepted case. Any other source clears the guard before leaving. Pic1 has
        ' not been disabled yet, so it does not need to be enabled again here.
        If Source.Name = "_Pic1_0" Or _
         Source.Name = "Pic3" Then
        Else
            dragDropRunning = False
            Exit Sub
        End If
        ' A disabled control takes no mouse input, so the grid cannot start a new drag while the
        ' lesson data is changing and message boxes are open.
        Pic1.Enabled = False
        ' SS and HH are the target day and period. KK selects the position read in a cell's lesson
        ' arrays; it stays 1 except in the room view.
        Dim SS As Integer
        Dim HH As Integer
        Dim KK As Integer
        ' wC and wJ hold the dragged and target lesson numbers, and wK and wKK hold their cells'
        ' intHOPT values, as inputs for the mask checks. Later, wC is reused as a computed start
        ' period, wK as a flag count and wKK as a loop index.
        Dim wK, wC, wJ As Integer
        Dim wKK As Integer
        ' keepJNO ends as the index of the Sentaku CRLT entry chosen to describe an occupied
        ' target cell.
        Dim keepJNO As Integer
        ' keepSIKO saves gintSIKO so the caller's value can be put back after each sTeianGO call,
        ' which runs with gintSIKO forced to 1.
        Dim keepSIKO As Integer

        ' Int rounds toward negative infinity and the result is clamped at 0. For example, X = 250
        ' with Xdiff = 100 gives column 2, and any negative X gives column 0.
        curOptLesxM = CInt(Int(X / Xdiff))
        If curOptLesxM < 0 Then curOptLesxM = 0
        ' The row index picks the teacher, room or class below. Unlike the column, it is not
        ' clamped.
        curOptLesyM = CInt(Int(Y / Ydiff))
        ' In VB, CInt(True) is -1, so the index is column + Xstart - 1 for any non-zero column and
        ' 0 for column 0. For example, column 3 with Xstart 1 gives (1 - 3 - 1) * (-1) = 3. The
        ' same index is used for both intNarabiD (day) and intNarabiH (period).
        SS = AIgogo.intNarabiD(((1 - curOptLesxM - Xstart) * CInt(curOptLesxM <> 0)))
        HH = AIgogo.intNarabiH(((1 - curOptLesxM - Xstart) * CInt(curOptLesxM <> 0)))
        KK = 1
        TeDDD.sDD = SS : TeDDD.sHH = HH
        ' A source without both a day and a period is treated as unplaced, with both set to 0.
        ' Later steps test sDD = 0 And sHH = 0 to tell an unplaced lesson from a placed one.
        If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then TeDDS.sDD = 0 : TeDDS.sHH = 0
        ' Cell (0,0) of gintMASK serves as the on-switch for proposal masks, and the target cell's
        ' own entry is the mask itself. The drop is blocked only when both are set.
        If (gintMASK.iNM((0), (0)) <> 0 And gintMASK.iNM(SS, HH) > 0) Then
            MsgBox("提案マスクされています", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            TeDDD.sTT = 0 : sTeTCRTClear(TeDDS) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
        End If
        ' Teacher view. The row is the teacher number, and that teacher's cell at the target day
        ' and period shows which lesson, if any, is already there.
        If (_Option1_0.Checked) Then
            TeDDD.sTC = TeDDS.sTC
            ' This uses the same sign trick as the column: row + Ystart - 1, or 0 for row 0. The
            ' range check below then rejects 0.
            TeDDD.sTT = ((1 - curOptLesyM - Ystart) * CInt(curOptLesyM <> 0))
            ' A row outside 1..gintTeach ends the drop. Only TeDDS is cleared here; TeDDD keeps
            ' the day and period it was just given.
            If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
                TeDDD.sTT = 0 : sTeTCRTClear(TeDDS) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            Else
                ' A non-zero intNum(0) marks an occupied cell. If intHOPT(1) is below 29, the
                ' occupant is read from JUGYO, which has a single CRLT; otherwise it is read from
                ' Sentaku, which has a list of CRLT entries. sSJ records which store was used (1
                ' or 2, or 0 for an empty cell) so later steps index the right one.
                If InTeach(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(0) <> 0 Then
                    If InTeach2(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT(1) < 29 Then
                        TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(1)
                        TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum(1)
                        TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum(1)
                        TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                        TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sSJ = 1
                    Else
                        TeDDD.sJJ = InTeach(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(1)
                        TeDDD.sjNUM = InTeach2(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum(1)
                        TeDDD.sKnum = InTeach(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum(1)
                        ' Picks the Sentaku CRLT entry that has this teacher and a "○" in jFlg at
                        ' position TeDDD.sKnum.
                        For keepJNO = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                            If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intT And Mid(CStr(Sentaku(TeDDD.sJJ).CRLT(keepJNO).jFlg), TeDDD.sKnum, 1) = "○" Then Exit For
                        Next keepJNO
                        ' If no entry matches, the loop leaves keepJNO at intCRLTMAX + 1, and the
                        ' first entry is used instead. With intCRLTMAX 0 the loop does not run and
                        ' the result is also 1.
                        If keepJNO > Sentaku(TeDDD.sJJ).intCRLTMAX Then keepJNO = 1
                        TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intC
                        TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intR
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intL
                        TeDDD.sSJ = 2
                    End If
                Else
                    ' Empty target: the lesson number is 0, the class and room are copied from the
                    ' dragged lesson, and the subject is 0.
                    TeDDD.sJJ = 0
                    TeDDD.sCC = TeDDS.sCC
                    TeDDD.sRR = TeDDS.sRR
                    TeDDD.sLL = 0
                    TeDDD.sSJ = 0
                End If
                ' For an empty target, wJ is 0. The mask functions take each lesson number
                ' together with its cell's intHOPT and the matching sKnum.
                wC = TeDDS.sJJ : wK = InTeach2(TeDDS.sTT).DDHH((TeDDS.sDD), (TeDDS.sHH)).intHOPT(1)
                wJ = TeDDD.sJJ : wKK = InTeach2(TeDDD.sTT).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT(1)
            End If
        ElseIf (_Option1_2.Checked) Then
            TeDDD.sTC = TeDDS.sTC
            YYYY = ((1 - curOptLesyM - Ystart) * CInt(curOptLesyM <> 0))
            ' vRoomNo maps a row to a room number (first index 1) and to KK (first index 2). KK
            ' then selects the position read in the room cell's intNum, intJnum, intKnum and
            ' intHOPT arrays, instead of position 1.
            TeDDD.sRR = vRoomNo(1, YYYY) : KK = vRoomNo(2, YYYY)
            ' A room out of range clears all of TeDDD. The teacher view, by contrast, clears
            ' TeDDS.
            If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
                sTeTCRTClear(TeDDD) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            Else
                ' Occupancy is still tested at position 0, but the lesson itself is read at
                ' position KK.
                If InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(0) <> 0 Then
                    If InRoom2(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT((KK)) < 29 Then
                        TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum((KK))
                        TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum((KK))
                        TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum((KK))
                        TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                        TeDDD.sSJ = 1
                    Else
                        TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum((KK))
                        TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum((KK))
                        TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum((KK))
                        For keepJNO = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                            ' The jFlg position tested here is the room cell's intKnum(KK), the
                            ' same value just stored in TeDDD.sKnum.
                            If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intR And Mid(CStr(Sentaku(TeDDD.sJJ).CRLT(keepJNO).jFlg), InRoom(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum((KK)), 1) = "○" Then Exit For
                        Next keepJNO
                        If keepJNO > Sentaku(TeDDD.sJJ).intCRLTMAX Then keepJNO = 1
                        TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intC
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intL
                        TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intT
                        TeDDD.sSJ = 2
                    End If
                Else
                    TeDDD.sJJ = 0
                    TeDDD.sCC = TeDDS.sCC
                    TeDDD.sLL = 0
                    TeDDD.sTT = TeDDS.sTT
                    TeDDD.sSJ = 0
                End If
                ' The source cell's intHOPT is also read at position KK, which comes from the
                ' target row.
                wC = TeDDS.sJJ : wK = InRoom2(TeDDS.sRR).DDHH((TeDDS.sDD), (TeDDS.sHH)).intHOPT((KK))
                wJ = TeDDD.sJJ : wKK = InRoom2(TeDDD.sRR).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT((KK))
            End If
        Else
            ' Any other view, including _Option1_1, is handled as the class view, where the row is
            ' the class number and the teacher and room come from the occupant.
            TeDDD.sTC = TeDDS.sTC
            ' This is again row + Ystart - 1, or 0 for row 0, checked against 1..gintClass.
            TeDDD.sCC = ((1 - curOptLesyM - Ystart) * CInt(curOptLesyM <> 0))
            If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
                sTeTCRTClear(TeDDD) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            Else
                If InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(0) <> 0 Then
                    If InClass2(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT(1) < 29 Then
                        TeDDD.sJJ = InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(1)
                        TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum(1)
                        TeDDD.sKnum = InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum(1)
                        TeDDD.sRR = JUGYO(TeDDD.sJJ).CRLT.intR
                        TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                        TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                        TeDDD.sSJ = 1
                    Else
                        TeDDD.sJJ = InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intNum(1)
                        TeDDD.sjNUM = InClass2(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intJnum(1)
                        TeDDD.sKnum = InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum(1)
                        For keepJNO = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                            If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intC And Mid(CStr(Sentaku(TeDDD.sJJ).CRLT(keepJNO).jFlg), InClass(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intKnum(1), 1) = "○" Then Exit For
                        Next keepJNO
                        If keepJNO > Sentaku(TeDDD.sJJ).intCRLTMAX Then keepJNO = 1
                        TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intR
                        TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intL
                        TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(keepJNO).intT
                        TeDDD.sSJ = 2
                    End If
                Else
                    TeDDD.sJJ = 0
                    TeDDD.sRR = TeDDS.sRR
                    TeDDD.sLL = 0
                    TeDDD.sTT = TeDDS.sTT
                    TeDDD.sSJ = 0
                End If
                ' As in the other views, these two pairs feed the three mask checks that follow.
                wC = TeDDS.sJJ : wK = InClass2(TeDDS.sCC).DDHH((TeDDS.sDD), (TeDDS.sHH)).intHOPT(1)
                wJ = TeDDD.sJJ : wKK = InClass2(TeDDD.sCC).DDHH((TeDDD.sDD), (TeDDD.sHH)).intHOPT(1)
            End If
        End If
        ' Each enabled kind of mask is tested three ways: against the dragged lesson, against the
        ' lesson already at the target, and against the target's own optMASK. Any single hit shows
        ' the reason and abandons the drop.
        If gintTeachMASK = 1 Then
            If (fTeachMASKCheck(wC, wK, TeDDS.sKnum) > 0 Or fTeachMASKCheck(wJ, wKK, TeDDD.sKnum) > 0 Or Teach(TeDDD.sTT).optMASK = 1) Then
                MsgBox("先生マスクされています", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
                TeDDD.sTT = 0 : sTeTCRTClear(TeDDS) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            End If
        End If
        ' The class mask reads the target's class. On failure, TeDDD.sCC is reset instead of sTT.
        If gintClassMASK = 1 Then
            If (fClassMASKCheck(wC, wK, TeDDS.sKnum) > 0 Or fClassMASKCheck(wJ, wKK, TeDDD.sKnum) > 0 Or Class_Renamed(TeDDD.sCC).optMASK = 1) Then
                MsgBox("クラスマスクされています", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
                TeDDD.sCC = 0 : sTeTCRTClear(TeDDS) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            End If
        End If

        ' The lesson mask reads optMASK for the target's subject number sLL. An empty target has
        ' sLL set to 0 above.
        If gintLessonMASK = 1 Then
            If (fLessonMASKCheck(wC, wK, TeDDS.sKnum) > 0 Or fLessonMASKCheck(wJ, wKK, TeDDD.sKnum) > 0 Or Lesson(TeDDD.sLL).optMASK = 1) Then
                MsgBox("科目マスクされています", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
                TeDDD.sCC = 0 : sTeTCRTClear(TeDDS) : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
            End If
        End If

        ' sLEN is the length of the target lesson's block: the number of JYU entries whose intJnum
        ' equals the target's sjNUM. For example, intJnum values 1, 1, 3 with sjNUM 1 give sLEN 2.
        ' An empty target keeps 0.
        TeDDD.sLEN = 0
        If TeDDD.sJJ <> 0 Then
            If TeDDD.sSJ = 1 Then
                For YY = 1 To JUGYO(TeDDD.sJJ).JYU.numMAX
                    If (TeDDD.sjNUM = JUGYO(TeDDD.sJJ).JYU.intJnum(YY)) Then
                        TeDDD.sLEN = TeDDD.sLEN + 1
                    End If
                Next YY
            Else
                For YY = 1 To Sentaku(TeDDD.sJJ).JYU.numMAX
                    If (TeDDD.sjNUM = Sentaku(TeDDD.sJJ).JYU.intJnum(YY)) Then
                        TeDDD.sLEN = TeDDD.sLEN + 1
                    End If
                Next YY
            End If
        End If

        ' Dropping a lesson onto its own cell, with the same block and period, counts as
        ' cancelling. TeDDS is cleared and the form repainted, and no lesson data changes.
        If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
            sTeTCRTClear(TeDDS) : sfrmPaintALL() : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
        End If

        '****指示として****
        If (_Option1_0.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT) Then
            ' Same view and same row: the lesson keeps its teacher, class and room, and only a new
            ' place is sought. TEACHTeNA is filled from the dragged lesson, with target day and
            ' period 0. sTeianGO then runs with gintSIKO forced to 1, and the caller's value is
            ' restored afterwards. Control then falls through to the TenaARI check below.
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
            keepSIKO = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = keepSIKO
        ElseIf (_Option1_1.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC) Then
            ' Class view with the same class: the same proposal call as in the teacher case.
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
            keepSIKO = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = keepSIKO
        ElseIf (_Option1_2.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR) Then
            ' Room view with the same room: the same proposal call as in the teacher case.
            TeachTeNaMode = 2
            TEACHTeNA.intTEIAN = 0
            TEACHTeNA.intSJ = TeDDS.sSJ
            TEACHTeNA.intNum = TeDDS.sJJ
            TEACHTeNA.intJnum = TeDDS.sjNUM
            TEACHTeNA.intKnum = TeDDS.sKnum
            TEACHTeNA.intLEN = TeDDS.sLEN
            TEACHTeNA.intSDD = TeDDS.sDD
            TEACHTeNA.intSHH = TeDDS.sHH
            TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
            keepSIKO = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = keepSIKO
        Else
            '****手直しとして****

            If (MsgBox("授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", MsgBoxStyle.YesNo, "ＡＩ手直し") = MsgBoxResult.No) Then
                ' The question above asks whether to change the lesson's teacher, target class or
                ' room. Answering No clears both records, repaints through frmTenav2_Paint and
                ' leaves all lesson data unchanged.
                sTeTCRTClear(TeDDS) : sTeTCRTClear(TeDDD) : dragDropRunning = False : Pic1.Enabled = True : frmTenav2_Paint(Me) : Exit Sub
            End If

            ' Teacher view with a different teacher: the dragged lesson is handed to the target
            ' row's teacher. TesuCNT and ItteCount are raised for the step, and sItteJ is called
            ' with the lesson before any of its data changes.
            If (_Option1_0.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT) Then
                If TeDDS.sSJ = 1 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteJ((TeDDS.sJJ))
                    ' An unplaced block, marked by day 0 at its first entry, is first given the
                    ' target day and periods. Each entry's period is the target period + intJnum -
                    ' intKnum. For example, target period 3, intJnum 5 and intKnum 4 give period
                    ' 4.
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            JUGYO(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            JUGYO(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(YY) - JUGYO(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ' ii is counted only when the dragged record's class, room, subject and
                    ' teacher all equal the lesson's single CRLT. It gains one for each entry
                    ' outside the dragged block that is flagged ○ in jFlg.
                    ii = 0
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    For JYUNO = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If JUGYO(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(JUGYO(TeDDS.sJJ).CRLT.jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    ' intHOPT is indexed by the dragged period sKnum. The values
                                    ' 11, 12 and 13 add one more to ii even when no other entry is
                                    ' flagged.
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 12 _
                                     Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 13 Then
                                        ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' sJchange with kind 4 replaces the old teacher with the new one for the whole
                    ' lesson. A split happens first only when gSPFlgS is on, a Shift mode is set
                    ' and ii is above 0. In that case, fJSplit (Shift 1) splits by the block
                    ' sjNUM, and fJSplit2 (any other Shift) splits by the period sKnum.
                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or ii = 0 Then
                        Call sJchange((CShort(TeDDS.sJJ)), (4), (CShort(TeDDS.sTT)), (CShort(TeDDD.sTT)))
                    Else
                        If TeDDS.Shift = 1 Then
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange((CShort(TeDDS.sJJ)), (4), (CShort(TeDDS.sTT)), (CShort(TeDDD.sTT)))
                    End If
                Else
                    ' Elective lesson: an unplaced block is given the target day and periods in
                    ' the same way. The assignment, however, is held per CRLT entry, starting from
                    ' the dragged entry TeDDS.JNO.
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteS((TeDDS.sJJ))
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            Sentaku(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            Sentaku(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(YY) - Sentaku(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ii = 0
                    JNO = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT((JNO)).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then
                                    For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    ' For an elective whose intHOPT at this period is 31, 32 or
                                    ' 33, ii gains one more only when at least two entries of this
                                    ' CRLT's jFlg are ○. That count covers all entries, including
                                    ' the dragged block.
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 33 Then
                                        wK = 0
                                        For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then
                                                wK = wK + 1
                                            End If
                                        Next JYUNO
                                        If wK > 1 Then ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' No split. If splitting is on and a Shift mode is set but ii is 0, only the
                    ' dragged CRLT entry is changed, and only if it still has the old teacher.
                    ' Otherwise, sSchange changes every CRLT entry that has the old teacher.
                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or ii = 0 Then
                        If ii = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then Call sSchange((CShort(TeDDS.sJJ)), (4), (CShort(TeDDS.sTT)), (CShort(TeDDD.sTT)), (JNO))
                        Else
                            For JNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then Call sSchange((CShort(TeDDS.sJJ)), (4), (CShort(TeDDS.sTT)), (CShort(TeDDD.sTT)), (JNO))
                            Next JNO
                        End If
                    Else
                        ' Split. The dragged CRLT entry is copied, with its JName, to a new entry
                        ' at intCRLTMAX + 1. At most 50 entries are allowed; at 50, the drop stops
                        ' after sJSSETALL(0) and a full redraw.
                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then
                            If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                sTeTCRTClear(TeDDS) : sTeTCRTClear(TeDDD) : sJSSETALL(0) : sfrmPaintALL() : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                            End If
                            Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                            Sentaku(TeDDS.sJJ).CRLT((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).CRLT((JNO))
                            Sentaku(TeDDS.sJJ).JName((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).JName((JNO))
                            ' The ○ marks then move to the new entry. With Shift 1, the dragged
                            ' block's entries (intJnum = sjNUM) are blanked with a full-width
                            ' space in the old entry and marked in the new one. With Shift above
                            ' 1, the entries whose intKnum = sKnum move instead. In both modes,
                            ' every other position of the new entry is blanked. For example, old
                            ' ○○○ with the block at positions 2 and 3 becomes ○ followed by two
                            ' blanks, and the new entry becomes a blank followed by ○○.
                            For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If TeDDS.Shift = 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) = TeDDS.sjNUM Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                ElseIf TeDDS.Shift > 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intKnum(JYUNO) = TeDDS.sKnum Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                End If
                            Next JYUNO

                            ' Only the new entry is passed to sSchange, so only the split-off
                            ' periods get the new teacher.
                            Call sSchange((CShort(TeDDS.sJJ)), (4), (CShort(TeDDS.sTT)), (CShort(TeDDD.sTT)), (Sentaku(TeDDS.sJJ).intCRLTMAX))
                        End If
                    End If

                End If
                ' An unplaced dragged lesson then gets a placement proposal, as in the same-row
                ' case, and goes on to the TenaARI check. A placed lesson only has its assignment
                ' changed: its target cell in TenaARI is set to 99, and the drop ends after
                ' sJSSETALL(0) and a repaint.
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
                    TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
                    keepSIKO = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = keepSIKO
                Else
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL((0))
                    sfrmPaintALL()
                    dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                End If
            ElseIf (_Option1_1.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC) Then
                ' Class view with a different class: the same steps as the teacher case, but they
                ' compare and change sCC instead of sTT.
                If TeDDS.sSJ = 1 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteJ((TeDDS.sJJ))
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            JUGYO(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            JUGYO(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(YY) - JUGYO(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ii = 0
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    For JYUNO = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If JUGYO(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(JUGYO(TeDDS.sJJ).CRLT.jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 12 _
                                     Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 13 Then
                                        ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Kind 1 passed to sJchange selects the class, given as the old and new class
                    ' numbers.
                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or ii = 0 Then
                        Call sJchange((CShort(TeDDS.sJJ)), (1), (CShort(TeDDS.sCC)), (CShort(TeDDD.sCC)))
                    Else
                        If TeDDS.Shift = 1 Then
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange((CShort(TeDDS.sJJ)), (1), (CShort(TeDDS.sCC)), (CShort(TeDDD.sCC)))
                    End If
                Else
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteS((TeDDS.sJJ))
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            Sentaku(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            Sentaku(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(YY) - Sentaku(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ii = 0
                    JNO = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT((JNO)).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then
                                    For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 33 Then
                                        wK = 0
                                        For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then
                                                wK = wK + 1
                                            End If
                                        Next JYUNO
                                        If wK > 1 Then ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' For electives, the CRLT entries are matched on intC instead of intT.
                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or ii = 0 Then
                        If ii = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then Call sSchange((CShort(TeDDS.sJJ)), (1), (CShort(TeDDS.sCC)), (CShort(TeDDD.sCC)), (JNO))
                        Else
                            For JNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then Call sSchange((CShort(TeDDS.sJJ)), (1), (CShort(TeDDS.sCC)), (CShort(TeDDD.sCC)), (JNO))
                            Next JNO
                        End If
                    Else
                        ' The split copy is made only when the dragged CRLT entry still has the
                        ' old class. Its ○ marks are then moved by the same Shift rules as in the
                        ' teacher case.
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then
                            If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                sTeTCRTClear(TeDDS) : sTeTCRTClear(TeDDD) : sJSSETALL((0)) : sfrmPaintALL() : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                            End If
                            Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                            Sentaku(TeDDS.sJJ).CRLT((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).CRLT((JNO))
                            Sentaku(TeDDS.sJJ).JName((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).JName((JNO))
                            For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If TeDDS.Shift = 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) = TeDDS.sjNUM Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                ElseIf TeDDS.Shift > 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intKnum(JYUNO) = TeDDS.sKnum Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                End If
                            Next JYUNO

                            Call sSchange((CShort(TeDDS.sJJ)), (1), (CShort(TeDDS.sCC)), (CShort(TeDDD.sCC)), (Sentaku(TeDDS.sJJ).intCRLTMAX))
                        End If
                    End If
                End If
                ' As in the teacher case, only an unplaced lesson goes on to a proposal. A placed
                ' one ends here with TenaARI set to 99 at the target cell.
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
                    TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
                    keepSIKO = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = keepSIKO
                Else
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL((0))
                    sfrmPaintALL()
                    dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                End If
            ElseIf (_Option1_2.Checked And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR) Then
                ' Room view with a different room: the same steps with kind 2 and room numbers,
                ' matching CRLT entries on intR.
                If TeDDS.sSJ = 1 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteJ((TeDDS.sJJ))
                    If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            JUGYO(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            JUGYO(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(YY) - JUGYO(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ii = 0
                    If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC Then
                        If TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR Then
                            If TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL Then
                                If TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                                    For JYUNO = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                        If JUGYO(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(JUGYO(TeDDS.sJJ).CRLT.jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    If JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 12 _
                                     Or JUGYO(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 13 Then
                                        ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or ii = 0 Then
                        Call sJchange((CShort(TeDDS.sJJ)), (2), (CShort(TeDDS.sRR)), (CShort(TeDDD.sRR)))
                    Else
                        If TeDDS.Shift = 1 Then
                            Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                        Else
                            Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                        End If
                        Call sJchange((CShort(TeDDS.sJJ)), (2), (CShort(TeDDS.sRR)), (CShort(TeDDD.sRR)))
                    End If
                Else
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteS((TeDDS.sJJ))
                    If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                        For YY = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                            Sentaku(TeDDS.sJJ).JYU.intDnum(YY) = CShort(TeDDD.sDD)
                            Sentaku(TeDDS.sJJ).JYU.intHnum(YY) = CShort(TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(YY) - Sentaku(TeDDS.sJJ).JYU.intKnum(YY))
                        Next YY
                    End If
                    ii = 0
                    JNO = TeDDS.JNO
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT((JNO)).intC Then
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR Then
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT((JNO)).intL Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT((JNO)).intT Then
                                    For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) <> TeDDS.sjNUM Then
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then ii = ii + 1
                                        End If
                                    Next JYUNO
                                    If Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT((TeDDS.sKnum)) = 33 Then
                                        wK = 0
                                        For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                            If Mid(CStr(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg), JYUNO, 1) = "○" Then
                                                wK = wK + 1
                                            End If
                                        Next JYUNO
                                        If wK > 1 Then ii = ii + 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or ii = 0 Then
                        If ii = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR Then Call sSchange((CShort(TeDDS.sJJ)), (2), (CShort(TeDDS.sRR)), (CShort(TeDDD.sRR)), (JNO))
                        Else
                            For JNO = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR Then Call sSchange((CShort(TeDDS.sJJ)), (2), (CShort(TeDDS.sRR)), (CShort(TeDDD.sRR)), (JNO))
                            Next JNO
                        End If
                    Else
                        ' Here the dragged entry must also be the one at JNO, which was set from
                        ' TeDDS.JNO above.
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT((JNO)).intR And TeDDS.JNO = JNO Then
                            If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                sTeTCRTClear(TeDDS) : sTeTCRTClear(TeDDD) : sJSSETALL((0)) : sfrmPaintALL() : dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                            End If
                            Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1
                            Sentaku(TeDDS.sJJ).CRLT((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).CRLT((JNO))
                            Sentaku(TeDDS.sJJ).JName((Sentaku(TeDDS.sJJ).intCRLTMAX)) = Sentaku(TeDDS.sJJ).JName((JNO))
                            For JYUNO = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If TeDDS.Shift = 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intJnum(JYUNO) = TeDDS.sjNUM Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                ElseIf TeDDS.Shift > 1 Then
                                    If Sentaku(TeDDS.sJJ).JYU.intKnum(JYUNO) = TeDDS.sKnum Then
                                        Mid(Sentaku(TeDDS.sJJ).CRLT((JNO)).jFlg, JYUNO, 1) = "　"
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "○"
                                    Else
                                        Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, JYUNO, 1) = "　"
                                    End If
                                End If
                            Next JYUNO

                            Call sSchange((CShort(TeDDS.sJJ)), (2), (CShort(TeDDS.sRR)), (CShort(TeDDD.sRR)), (Sentaku(TeDDS.sJJ).intCRLTMAX))
                        End If
                    End If
                End If
                ' As in the other views, only an unplaced lesson continues past this point.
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
                    TEACHTeNA.intDDD = 0 : TEACHTeNA.intDHH = 0
                    keepSIKO = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = keepSIKO
                Else
                    TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                    sTeTCRTClear(TeDDS)
                    sTeTCRTClear(TeDDD)
                    sJSSETALL((0))
                    sfrmPaintALL()
                    dragDropRunning = False : Pic1.Enabled = True : Exit Sub
                End If
            End If
        End If
        YYYY = TeDDD.sDD : wKK = TeDDD.sHH
        ' The TenaARI code at the target cell decides the outcome. Codes 0, 20, 22, 24, 62 and 63
        ' let the move go ahead. Code 25 depends on the user's answer, and code 27 depends on
        ' gintOSIDASI. The other listed codes only show a reason, and a code that is not listed
        ' does nothing.
        Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)
            Case 0, 20, 22, 24, 62, 63
                ' The target is written into TEACHTeNA before sOsiMAKE, which receives the same
                ' day and period. The TeOSI entries are then applied from TeOSIMAX down to 1.
                TEACHTeNA.intDDD = TeDDD.sDD : TEACHTeNA.intDHH = TeDDD.sHH
                Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, (0))
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                For YYY = TeOSIMAX To 1 Step -1
                    '選択授業を自由授業に
                    If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                        ' For an entry that was placed, subRSel is called when its intRSel is
                        ' above 1 and gintIdoSel is 1. This happens before any of the entry's
                        ' periods move.
                        If TeOSI(YYY).intRSel > 1 And gintIdoSel = 1 Then
                            Call subRSel(YYY)
                        End If
                    End If
                    ' For a JUGYO entry, sJOutTujyo takes it out of its old cell if it was placed.
                    ' Its block's days and periods are then rewritten, and sJSetTujyo sets it into
                    ' the new cell. Both calls take the block's start period; for example, intSHH
                    ' 4, intJnum 2 and intKnum 3 give 3.
                    If TeOSI(YYY).intSJ = 1 Then
                        Call sItteJ((TeOSI(YYY).intNum))
                        '元の場所が自由授業の場合
                        If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                            wC = TeOSI(YYY).intSHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                            Call sJOutTujyo((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intSDD), (wC))
                        End If
                        For wKK = TeOSI(YYY).intJnum To TeOSI(YYY).intJnum + TeOSI(YYY).intLEN - 1
                            JUGYO(TeOSI(YYY).intNum).JYU.intDnum(wKK) = CShort(TeOSI(YYY).intDDD)
                            ' Each entry's period is the new period + entry index - intKnum. For
                            ' example, intDHH 2, wKK 6 and intKnum 5 give 3.
                            JUGYO(TeOSI(YYY).intNum).JYU.intHnum(wKK) = CShort(TeOSI(YYY).intDHH + wKK - TeOSI(YYY).intKnum)
                        Next wKK
                        ' An entry whose new day or period is 0 is only rewritten by the loop
                        ' above, with no sJSetTujyo call.
                        If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                            wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                            Call sJSetTujyo((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intDDD), (wC), (TeOSI(YYY).intKnum))
                        End If
                    ElseIf TeOSI(YYY).intSJ = 2 Then
                        Call sItteS((TeOSI(YYY).intNum))
                        ' The elective calls take the computed start period, as the JUGYO calls do.
                        If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                            wC = TeOSI(YYY).intSHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                            Call sJOutTujyo2((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intSDD), (wC))
                        End If
                        For wKK = TeOSI(YYY).intJnum To TeOSI(YYY).intJnum + TeOSI(YYY).intLEN - 1
                            Sentaku(TeOSI(YYY).intNum).JYU.intDnum(wKK) = CShort(TeOSI(YYY).intDDD)
                            Sentaku(TeOSI(YYY).intNum).JYU.intHnum(wKK) = CShort(TeOSI(YYY).intDHH + wKK - TeOSI(YYY).intKnum)
                        Next wKK
                        If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                            wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                            Call sJSetTujyo2((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intDDD), (wC))
                        End If
                    End If
                Next YYY
            ' Code 10 is a teacher's forbidden time, code 11 a subject's forbidden time and code
            ' 21 a room with no free space. For these, only the reason is shown.
            Case 10
                MsgBox("先生の禁制時間です", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 11
                MsgBox("科目の禁制時間です", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 21
                MsgBox("使用する教室に空きがありません", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 25     '確定授業があり
                ' Code 25 means a fixed lesson is already there. On Yes, each TeOSI entry with a
                ' real new cell is written there as a fixed lesson, through sSetKakutei or
                ' sSetKakutei2 with mode 2. Unlike the code 0 path, nothing is taken out of its
                ' old cell and no day or period is rewritten here.
                If MsgBox("確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "理由表示") = MsgBoxResult.Yes Then
                    TEACHTeNA.intDDD = TeDDD.sDD : TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, (0))
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    For YYY = TeOSIMAX To 1 Step -1
                        If TeOSI(YYY).intSJ = 1 Then
                            Call sItteJ((TeOSI(YYY).intNum))
                            If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                                wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sSetKakutei((2), ((TeOSI(YYY).intNum)), TeOSI(YYY).intJnum, TeOSI(YYY).intLEN, TeOSI(YYY).intDDD, wC)
                            End If
                        ElseIf TeOSI(YYY).intSJ = 2 Then
                            Call sItteS((TeOSI(YYY).intNum))
                            If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                                wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sSetKakutei2((2), ((TeOSI(YYY).intNum)), TeOSI(YYY).intJnum, TeOSI(YYY).intLEN, TeOSI(YYY).intDDD, wC)
                            End If
                        End If
                    Next YYY
                End If
            Case 27     ' 選択授業があり
                ' Code 27 means an elective lesson is already there. With gintOSIDASI 0, the same
                ' moves as for code 0 are applied; otherwise only the reason is shown.
                If gintOSIDASI = 0 Then
                    TEACHTeNA.intDDD = TeDDD.sDD : TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, (0))
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    For YYY = TeOSIMAX To 1 Step -1
                        '選択授業を自由授業に
                        If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                            If TeOSI(YYY).intRSel > 1 And gintIdoSel = 1 Then
                                Call subRSel(YYY)
                            End If
                        End If
                        If TeOSI(YYY).intSJ = 1 Then
                            Call sItteJ((TeOSI(YYY).intNum))
                            '元の場所が自由授業の場合
                            If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                                wC = TeOSI(YYY).intSHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sJOutTujyo((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intSDD), (wC))
                            End If
                            For wKK = TeOSI(YYY).intJnum To TeOSI(YYY).intJnum + TeOSI(YYY).intLEN - 1
                                JUGYO(TeOSI(YYY).intNum).JYU.intDnum(wKK) = CShort(TeOSI(YYY).intDDD)
                                JUGYO(TeOSI(YYY).intNum).JYU.intHnum(wKK) = CShort(TeOSI(YYY).intDHH + wKK - TeOSI(YYY).intKnum)
                            Next wKK
                            If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                                wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sJSetTujyo((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intDDD), (wC), (TeOSI(YYY).intKnum))
                            End If
                        ElseIf TeOSI(YYY).intSJ = 2 Then
                            Call sItteS((TeOSI(YYY).intNum))
                            '元の場所が自由授業の場合
                            If TeOSI(YYY).intSDD > 0 And TeOSI(YYY).intSHH > 0 Then
                                wC = TeOSI(YYY).intSHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sJOutTujyo2((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intSDD), (wC))
                            End If
                            For wKK = TeOSI(YYY).intJnum To TeOSI(YYY).intJnum + TeOSI(YYY).intLEN - 1
                                Sentaku(TeOSI(YYY).intNum).JYU.intDnum(wKK) = CShort(TeOSI(YYY).intDDD)
                                Sentaku(TeOSI(YYY).intNum).JYU.intHnum(wKK) = CShort(TeOSI(YYY).intDHH + wKK - TeOSI(YYY).intKnum)
                            Next wKK
                            If TeOSI(YYY).intDDD > 0 And TeOSI(YYY).intDHH > 0 Then
                                wC = TeOSI(YYY).intDHH + TeOSI(YYY).intJnum - TeOSI(YYY).intKnum
                                Call sJSetTujyo2((TeOSI(YYY).intNum), (TeOSI(YYY).intJnum), TeOSI(YYY).intLEN, (TeOSI(YYY).intDDD), (wC))
                            End If
                        End If
                    Next YYY
                Else
                    MsgBox("選択授業があります", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
                End If

            Case 30
                ' Codes 30 to 40 each report a rule conflict, from the same lesson already on that
                ' day to a two-unit lesson that needs one morning period. Nothing is changed for
                ' them.
                MsgBox("すでに同じ授業がこの日にあります", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 31
                MsgBox("同じ日に授業できない科目があるで指定された科目があります", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 32
                MsgBox("指定された授業時数の制限を越えます", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 33
                MsgBox("指定された連続する授業時数の制限を越えます", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 34
                MsgBox("帯(スライド)指定の授業間隔が確保できません", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 35
                MsgBox("指定された１日の空き時間が確保できません", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 38
                MsgBox("同じクラスの授業が連続します", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 39
                MsgBox("同じクラスの授業がこの日にあります", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 40
                MsgBox("２単位のうち一つは午前に配置しなければなりません", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 52
                ' Code 52 repeats the teacher-mask message shown by the earlier check, and code 99
                ' means no lesson can go in this cell.
                MsgBox("先生マスクされています", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
            Case 99
                MsgBox("ここには授業が入りません", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "理由表示")
        End Select

        ' The side display follows the target: the class number in the teacher view, and the
        ' teacher number in the other views.
        If _Option1_0.Checked = True Then
            Call subSDisp((CShort(TeDDD.sCC)))
        Else
            Call subSDisp((CShort(TeDDD.sTT)))
        End If
        ' Every path that reaches this point clears both drag records, runs sJSSETALL(0) and
        ' repaints before releasing dragDropRunning and re-enabling Pic1.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        sJSSETALL(0)
        sfrmPaintALL()

        dragDropRunning = False : Pic1.Enabled = True : Exit Sub

    End Sub

End Class
