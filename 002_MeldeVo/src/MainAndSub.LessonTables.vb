' Rebuilds the per-class, per-room, per-lesson and per-teacher tables and walks every regular
' lesson (JUGYO) and selection lesson (Sentaku) to fill them. sJSSETALL writes each lesson's slot
' options into its iOPT.iNM grid, starting from gintKihon.iNM. It hands each run of slots to
' sJSetKakutei/sJSetTujyo or their "2" variants, counts slots in gintKOMA and gintNOKORI, then
' calls sJSSETNOKORI. sJyugyoCLS re-sizes the same tables, zeroes references that exceed the
' current counts, and clears the day and hour of slots blocked by a zero cell. sfrmPaintALL passes
' each visible MDI child form to FrmTHREAD.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module MainAndSub
    '============================
    Public Sub sJSSETALL()
        ' Any runtime error, such as an index past an array bound, skips only the failing
        ' statement, so the rebuild always runs to the end but may leave a lesson half processed.
        On Error Resume Next
        'studend total Entry
        ReDim InClass(gintClass)
        ReDim InClass2(gintClass)
        Dim iC As Short
        ' Every element, index 0 included, is initialized here; sJyugyoCLS re-sizes the same
        ' arrays without this step.
        For iC = 0 To gintClass
            InClass(iC).Initialize()
            InClass2(iC).Initialize()
        Next
        ReDim InRoom(gintRoom)
        ReDim InRoom2(gintRoom)
        For iC = 0 To gintRoom
            InRoom(iC).Initialize()
            InRoom2(iC).Initialize()
        Next
        ReDim InLesson(gintLesson)
        ReDim InLesson2(gintLesson)
        For iC = 0 To gintLesson
            InLesson(iC).Initialize()
            InLesson2(iC).Initialize()
        Next
        ' The teacher tables get one slot more than the other tables, indices 0 to gintTeach + 1.
        ReDim InTeach(gintTeach + 1)
        ReDim InTeach2(gintTeach + 1)
        For iC = 0 To gintTeach + 1
            InTeach(iC).Initialize()
            InTeach2(iC).Initialize()
        Next
        ' Both counters restart at zero and are only added to below, once per slot whose intKnum
        ' equals its intJnum.
        gintKOMA = 0
        gintNOKORI = 0
        If gintJyugyo > 0 Then
            Dim i, i2, ii2, ik, ik2, iW As Short

            For i = 1 To gintJyugyo
                ' Each lesson's grid is reset from gintKihon.iNM before its slots are written, so
                ' options from a previous pass don't carry over.
                JUGYO(i).iOPT.iNM = gintKihon.iNM.Clone()
                '通常授業
                If JUGYO(i).CRLT.intC <> 0 And JUGYO(i).CRLT.intR <> 0 And JUGYO(i).CRLT.intL <> 0 And JUGYO(i).CRLT.intT <> 0 Then
                    ' Only lessons whose class, room, lesson and teacher references are all
                    ' nonzero get here; other regular lessons are skipped without any error count.
                    If JUGYO(i).JYU.numMAX > 0 Then
                        ' ik2 holds the intJnum of the previous slot and restarts at 0 for each
                        ' lesson, so the first slot is dispatched unless its intJnum is 0.
                        ik2 = 0
                        For i2 = 1 To JUGYO(i).JYU.numMAX
                            ' The grid cell is written only when both day and hour are positive; a
                            ' slot with no day or hour leaves the base value in place.
                            If JUGYO(i).JYU.intDnum(i2) > 0 And JUGYO(i).JYU.intHnum(i2) > 0 Then JUGYO(i).iOPT.iNM(JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2)) = JUGYO(i).JYU.intHOPT(i2)
                            ' For regular lessons an option above 19 takes the sJSetKakutei path;
                            ' the selection loop below uses 39 instead, so an option of 30 goes to
                            ' sJSetKakutei here but to sJSetTujyo2 there.
                            If JUGYO(i).JYU.intHOPT(i2) > 19 Then
                                'flg格納 確定　隣接 連続　２時間なら２こまそれぞれ
                                '授業内容格納 opt別に時数を一こまづつ
                                '実施不可
                                'VBで必要な処理
                                ik = JUGYO(i).JYU.intDnum(i2)
                                iW = JUGYO(i).JYU.intHnum(i2)
                                ii2 = 0
                                For iC = 1 To JUGYO(i).JYU.numMAX
                                    If JUGYO(i).JYU.intJnum(i2) = JUGYO(i).JYU.intJnum(iC) Then ii2 += 1
                                Next
                                ' Only the first slot in a run of adjacent slots with the same
                                ' intJnum is dispatched. With intJnum 1,1,2,1 the calls happen for
                                ' slots 1, 3 and 4.
                                If ik2 = JUGYO(i).JYU.intJnum(i2) Then
                                Else
                                    ' The call passes the lesson index, the slot index, 0, and the
                                    ' slot's day and hour.
                                    sJSetKakutei(i, i2, 0, ik, iW)
                                End If
                                ik2 = JUGYO(i).JYU.intJnum(i2)
                                ' gintKOMA grows by one for each slot whose intKnum equals its
                                ' intJnum, even when the run was not dispatched.
                                If JUGYO(i).JYU.intKnum(i2) = JUGYO(i).JYU.intJnum(i2) Then
                                    gintKOMA += 1
                                End If
                            Else
                                If ik2 = JUGYO(i).JYU.intJnum(i2) Then
                                Else
                                    ' Unlike sJSetTujyo2 below, this call also passes the slot's
                                    ' intKnum.
                                    sJSetTujyo(i, i2, 0, JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2), JUGYO(i).JYU.intKnum(i2))
                                End If
                                ik2 = JUGYO(i).JYU.intJnum(i2)
                                If JUGYO(i).JYU.intKnum(i2) = JUGYO(i).JYU.intJnum(i2) Then
                                    gintKOMA += 1
                                    ' gintNOKORI counts the counted slots that still have neither
                                    ' a day nor an hour.
                                    If JUGYO(i).JYU.intDnum(i2) = 0 And JUGYO(i).JYU.intHnum(i2) = 0 Then gintNOKORI += 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        If gintSJyugyo > 0 Then
            Dim iC2, iCRLT, ii2, i2, iCo As Short
            Dim ik, ik2, iW As Short
            For iC2 = 1 To gintSJyugyo
                Sentaku(iC2).iOPT.iNM = gintKihon.iNM.Clone()
                iCo = 0
                ' Every CRLT row must have all four references nonzero; each faulty row adds one
                ' to errSJUGYO, and iCo then blocks the whole selection lesson. errSJUGYO is never
                ' reset in this method.
                If Sentaku(iC2).intCRLTMAX > 0 Then
                    For iCRLT = 1 To Sentaku(iC2).intCRLTMAX
                        If Sentaku(iC2).CRLT(iCRLT).intC = 0 Or Sentaku(iC2).CRLT(iCRLT).intR = 0 Or Sentaku(iC2).CRLT(iCRLT).intL = 0 Or Sentaku(iC2).CRLT(iCRLT).intT = 0 Then
                            errSJUGYO += 1
                            iCo = 1
                        End If
                    Next
                    If iCo = 0 Then
                        If Sentaku(iC2).JYU.numMAX = 0 Then
                            ' A selection lesson with valid rows but no slots also counts as one
                            ' error.
                            errSJUGYO += 1
                        Else
                            ik2 = 0
                            For i2 = 1 To Sentaku(iC2).JYU.numMAX
                                If Sentaku(iC2).JYU.intDnum(i2) > 0 And Sentaku(iC2).JYU.intHnum(i2) > 0 Then Sentaku(iC2).iOPT.iNM(Sentaku(iC2).JYU.intDnum(i2), Sentaku(iC2).JYU.intHnum(i2)) = Sentaku(iC2).JYU.intHOPT(i2)
                                ' The split, run handling and counting repeat the regular-lesson
                                ' loop; only the threshold (39) and the called routines differ.
                                If Sentaku(iC2).JYU.intHOPT(i2) > 39 Then
                                    'flg格納 確定　隣接 連続　２時間なら２こまそれぞれ
                                    '授業内容格納 opt別に時数を一こまづつ
                                    '実施不可
                                    '選択　処理なし　時数は１こま分下げておく
                                    'VBで必要な処理
                                    ik = Sentaku(iC2).JYU.intDnum(i2)
                                    iW = Sentaku(iC2).JYU.intHnum(i2)
                                    ii2 = 0
                                    For iC = 1 To Sentaku(iC2).JYU.numMAX
                                        If Sentaku(iC2).JYU.intJnum(i2) = Sentaku(iC2).JYU.intJnum(iC) Then ii2 += 1
                                    Next
                                    If ik2 = Sentaku(iC2).JYU.intJnum(i2) Then
                                    Else
                                        sJSetKakutei2(iC2, i2, 0, ik, iW)
                                    End If
                                    ik2 = Sentaku(iC2).JYU.intJnum(i2)
                                    If Sentaku(iC2).JYU.intKnum(i2) = Sentaku(iC2).JYU.intJnum(i2) Then gintKOMA += 1
                                Else
                                    If ik2 = Sentaku(iC2).JYU.intJnum(i2) Then
                                    Else
                                        sJSetTujyo2(iC2, i2, 0, Sentaku(iC2).JYU.intDnum(i2), Sentaku(iC2).JYU.intHnum(i2))
                                    End If
                                    ik2 = Sentaku(iC2).JYU.intJnum(i2)
                                    If Sentaku(iC2).JYU.intKnum(i2) = Sentaku(iC2).JYU.intJnum(i2) Then
                                        gintKOMA += 1
                                        If Sentaku(iC2).JYU.intDnum(i2) = 0 And Sentaku(iC2).JYU.intHnum(i2) = 0 Then gintNOKORI += 1
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next

        End If
        ' Runs after both loops, once gintKOMA and gintNOKORI hold their final totals.
        sJSSETNOKORI()


    End Sub

    Public Sub sJyugyoCLS()
        ' The tables are re-sized without calling Initialize on the elements.
        ReDim InClass(gintClass)
        ReDim InClass2(gintClass)
        ReDim InRoom(gintRoom)
        ReDim InRoom2(gintRoom)
        ReDim InLesson(gintLesson)
        ReDim InLesson2(gintLesson)

        ReDim InTeach(gintTeach + 1)
        ReDim InTeach2(gintTeach + 1)

        Dim i As Integer
        Dim i2, iW As Short
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' iW limits slot clearing to the first out-of-range reference of this lesson;
                ' later out-of-range references are still zeroed but clear no slots.
                iW = 0
                ' A reference above its table's count is set to 0. Each slot whose position in
                ' jFlg holds "○" then loses its day and hour, and its option becomes 10. With "○"
                ' at positions 1 and 3 of jFlg, slots 1 and 3 are cleared. Mid returns an empty
                ' string past the end of jFlg, so slots beyond its length stay as they are.
                If JUGYO(i).CRLT.intC > gintClass Then
                    JUGYO(i).CRLT.intC = 0
                    If JUGYO(i).JYU.numMAX > 0 Then
                        iW = 1
                        For i2 = 1 To JUGYO(i).JYU.numMAX
                            If VB.Mid(CStr(JUGYO(i).CRLT.jFlg), i2, 1) = "○" Then
                                JUGYO(i).JYU.intHnum(i2) = 0
                                JUGYO(i).JYU.intDnum(i2) = 0
                                JUGYO(i).JYU.intHOPT(i2) = 10
                            End If
                        Next
                    End If
                End If
                If JUGYO(i).CRLT.intL > gintLesson Then
                    JUGYO(i).CRLT.intL = 0
                    If JUGYO(i).JYU.numMAX > 0 And iW = 0 Then
                        iW = 1
                        For i2 = 1 To JUGYO(i).JYU.numMAX
                            If VB.Mid(CStr(JUGYO(i).CRLT.jFlg), i2, 1) = "○" Then
                                JUGYO(i).JYU.intHnum(i2) = 0
                                JUGYO(i).JYU.intDnum(i2) = 0
                                JUGYO(i).JYU.intHOPT(i2) = 10
                            End If
                        Next
                    End If
                End If
                If JUGYO(i).CRLT.intR > gintRoom Then
                    JUGYO(i).CRLT.intR = 0
                    If JUGYO(i).JYU.numMAX > 0 And iW = 0 Then
                        iW = 1
                        For i2 = 1 To JUGYO(i).JYU.numMAX
                            If VB.Mid(CStr(JUGYO(i).CRLT.jFlg), i2, 1) = "○" Then
                                JUGYO(i).JYU.intHnum(i2) = 0
                                JUGYO(i).JYU.intDnum(i2) = 0
                                JUGYO(i).JYU.intHOPT(i2) = 10
                            End If
                        Next
                    End If
                End If
                If JUGYO(i).CRLT.intT > gintTeach Then
                    JUGYO(i).CRLT.intT = 0
                    If JUGYO(i).JYU.numMAX > 0 And iW = 0 Then
                        iW = 1
                        For i2 = 1 To JUGYO(i).JYU.numMAX
                            If VB.Mid(CStr(JUGYO(i).CRLT.jFlg), i2, 1) = "○" Then
                                JUGYO(i).JYU.intHnum(i2) = 0
                                JUGYO(i).JYU.intDnum(i2) = 0
                                JUGYO(i).JYU.intHOPT(i2) = 10
                            End If
                        Next
                    End If
                End If
                ' A slot loses its day and hour when the class, room, lesson or teacher grid holds
                ' 0 at that day and hour, checked in that order. References zeroed above read
                ' entry 0. A slot already at day 0 and hour 0 reads cell (0,0). The option value
                ' is left as is.
                For i2 = 1 To JUGYO(i).JYU.numMAX
                    '空き時間でないとクリアが可能
                    If Class_Renamed(JUGYO(i).CRLT.intC).iOPT.iNM(JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2)) = 0 Then
                        JUGYO(i).JYU.intHnum(i2) = 0
                        JUGYO(i).JYU.intDnum(i2) = 0
                    ElseIf Room(JUGYO(i).CRLT.intR).iOPT.iNM(JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2)) = 0 Then
                        JUGYO(i).JYU.intHnum(i2) = 0
                        JUGYO(i).JYU.intDnum(i2) = 0
                    ElseIf Lesson(JUGYO(i).CRLT.intL).iOPT.iNM(JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2)) = 0 Then
                        JUGYO(i).JYU.intHnum(i2) = 0
                        JUGYO(i).JYU.intDnum(i2) = 0
                    ElseIf Teach(JUGYO(i).CRLT.intT).iOPT.iNM(JUGYO(i).JYU.intDnum(i2), JUGYO(i).JYU.intHnum(i2)) = 0 Then
                        JUGYO(i).JYU.intHnum(i2) = 0
                        JUGYO(i).JYU.intDnum(i2) = 0
                    End If
                Next
            Next
        End If

        If gintSJyugyo > 0 Then
            Dim iC As Integer
            Dim iC2 As Short

            For iC = 1 To gintSJyugyo
                ' Each CRLT row of a selection lesson is checked on its own, and iW restarts per
                ' row, so every faulty row can clear the slots marked in its own jFlg.
                For i2 = 1 To Sentaku(iC).intCRLTMAX	'最大クラス数
                    iW = 0
                    If Sentaku(iC).CRLT(i2).intC > gintClass Then
                        Sentaku(iC).CRLT(i2).intC = 0

                        If Sentaku(iC).JYU.numMAX > 0 And iW = 0 Then
                            iW = 1
                            For iC2 = 1 To Sentaku(iC).JYU.numMAX
                                If VB.Mid(CStr(Sentaku(iC).CRLT(i2).jFlg), iC2, 1) = "○" Then
                                    Sentaku(iC).JYU.intHnum(iC2) = 0
                                    Sentaku(iC).JYU.intDnum(iC2) = 0
                                    Sentaku(iC).JYU.intHOPT(iC2) = 10
                                End If
                            Next
                        End If
                    End If
                    If Sentaku(iC).CRLT(i2).intL > gintLesson Then
                        Sentaku(iC).CRLT(i2).intL = 0
                        If Sentaku(iC).JYU.numMAX > 0 And iW = 0 Then
                            iW = 1
                            For iC2 = 1 To Sentaku(iC).JYU.numMAX
                                If VB.Mid(CStr(Sentaku(iC).CRLT(i2).jFlg), iC2, 1) = "○" Then
                                    Sentaku(iC).JYU.intHnum(iC2) = 0
                                    Sentaku(iC).JYU.intDnum(iC2) = 0
                                    Sentaku(iC).JYU.intHOPT(iC2) = 10
                                End If
                            Next
                        End If
                    End If
                    If Sentaku(iC).CRLT(i2).intR > gintRoom Then
                        Sentaku(iC).CRLT(i2).intR = 0
                        If Sentaku(iC).JYU.numMAX > 0 And iW = 0 Then
                            iW = 1
                            For iC2 = 1 To Sentaku(iC).JYU.numMAX
                                If VB.Mid(CStr(Sentaku(iC).CRLT(i2).jFlg), iC2, 1) = "○" Then
                                    Sentaku(iC).JYU.intHnum(iC2) = 0
                                    Sentaku(iC).JYU.intDnum(iC2) = 0
                                    Sentaku(iC).JYU.intHOPT(iC2) = 10
                                End If
                            Next
                        End If
                    End If
                    If Sentaku(iC).CRLT(i2).intT > gintTeach Then
                        Sentaku(iC).CRLT(i2).intT = 0
                        If Sentaku(iC).JYU.numMAX > 0 And iW = 0 Then
                            iW = 1
                            For iC2 = 1 To Sentaku(iC).JYU.numMAX
                                If VB.Mid(CStr(Sentaku(iC).CRLT(i2).jFlg), iC2, 1) = "○" Then
                                    Sentaku(iC).JYU.intHnum(iC2) = 0
                                    Sentaku(iC).JYU.intDnum(iC2) = 0
                                    Sentaku(iC).JYU.intHOPT(iC2) = 10
                                End If
                            Next
                        End If
                    End If
                    ' The blocking check is repeated against every row's references, so a slot is
                    ' cleared if any row's class, room, lesson or teacher grid holds 0 at its
                    ' cell.
                    For iC2 = 1 To Sentaku(iC).JYU.numMAX
                        '空き時間でないとクリアが可能
                        If Class_Renamed(Sentaku(iC).CRLT(i2).intC).iOPT.iNM(Sentaku(iC).JYU.intDnum(iC2), Sentaku(iC).JYU.intHnum(iC2)) = 0 Then
                            Sentaku(iC).JYU.intHnum(iC2) = 0
                            Sentaku(iC).JYU.intDnum(iC2) = 0
                        ElseIf Room(Sentaku(iC).CRLT(i2).intR).iOPT.iNM(Sentaku(iC).JYU.intDnum(iC2), Sentaku(iC).JYU.intHnum(iC2)) = 0 Then
                            Sentaku(iC).JYU.intHnum(iC2) = 0
                            Sentaku(iC).JYU.intDnum(iC2) = 0
                        ElseIf Lesson(Sentaku(iC).CRLT(i2).intL).iOPT.iNM(Sentaku(iC).JYU.intDnum(iC2), Sentaku(iC).JYU.intHnum(iC2)) = 0 Then
                            Sentaku(iC).JYU.intHnum(iC2) = 0
                            Sentaku(iC).JYU.intDnum(iC2) = 0
                        ElseIf Teach(Sentaku(iC).CRLT(i2).intT).iOPT.iNM(Sentaku(iC).JYU.intDnum(iC2), Sentaku(iC).JYU.intHnum(iC2)) = 0 Then
                            Sentaku(iC).JYU.intHnum(iC2) = 0
                            Sentaku(iC).JYU.intDnum(iC2) = 0
                        End If
                    Next
                Next
            Next
        End If

    End Sub

    Public Sub sfrmPaintALL()
        Dim xFRM As Form
        Dim xFRMS() As Form
        ' The loop walks the children array taken from mdi2010 at this point.
        xFRMS = mdi2010.MdiChildren

        For Each xFRM In xFRMS
            ' Disposed forms are skipped.
            If xFRM.IsDisposed Then
                '強制消去なので何もしない
            ElseIf xFRM.Visible Then
                ' Only visible forms go to FrmTHREAD; hidden forms are passed over.
                FrmTHREAD(xFRM)
            End If
        Next xFRM
        ' A full garbage collection is forced once after all forms have been handled.
        System.GC.Collect()

    End Sub
End Module
