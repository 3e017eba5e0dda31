' Handles a mouse release on the Pic1 timetable grid. It turns the pointer position into a
' day/hour column and a row, fills TeDDD with the target cell and the lesson it holds for the view
' picked by the option buttons, and compares it with the source cell held in TeDDS. Mask checks
' can refuse the drop, and a drop back onto the source cell only clears it. A drop that stays in
' the source's row loads TEACHTeNA and calls sTeianGO, which must fill TenaARI before Step2 reads
' it. A drop into another row first asks Yes/No, then changes the lesson's teacher (sTT), class
' (sCC) or room (sRR) through sJchange or sSchange, splitting the lesson first when Shift and wOpt
' call for it. Step2 then acts on the TenaARI code at the target cell, either moving the lessons
' listed in TeOSI or showing a reason message, and the normal end clears both cell records,
' rebuilds and repaints.
Option Explicit On
Partial Friend Class frmTenav2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler leaves in three ways. A plain Exit Sub is used for the right button and for
    ''' gintDAME. EventExit is used after Pic1 has already been re-enabled. EventExitSub re-enables
    ''' Pic1 itself. A jump to either label skips the final clear, rebuild and repaint, so the code
    ''' before each GoTo does its own clearing.
    ''' </summary>
    Private Sub _Pic1_0_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
        Handles Pic1.MouseUp

        ' MouseButtons flags sit in the high bits: Left is &H100000, Right is &H200000 and Middle
        ' is &H400000. Integer division by &H100000 therefore gives 1 for left, 2 for right and 4
        ' for middle.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' ShiftKeyDown converts to -1 when True and to 0 when False, so Abs turns it into 1 or 0.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag

        ' Grid cells come from dividing pixels by the cell size and truncating. With Xdiff 40, an
        ' X of 130 gives column 3. These are stored before the right-button test, so a right click
        ' updates them too.
        curOptLesx = Int(X / Xdiff)
        curOptLesy = Int(Y / Ydiff)

        ' A right-button release only opens the popITIRAN menu at the pointer. TeDDS, TeDDD and
        ' Pic1 are left as they are.
        If Button = 2 Then
            Call mdi2019.popITIRAN.Show(eventSender, X, Y)
            Exit Sub
        End If
        ' While gintDAME is positive the release is ignored outright. Unlike the later exits,
        ' nothing is cleared and Pic1.Enabled is not touched.
        If gintDAME > 0 Then Exit Sub
        curOptLesxM = Int(X / Xdiff)
        ' A release left of the picture gives a negative X, and Int rounds down, so -0.5 cells
        ' becomes -1. Clamping to 0 sends that case to the column-0 mapping below.
        If curOptLesxM < 0 Then curOptLesxM = 0
        curOptLesyM = Int(Y / Ydiff)
        ' CShort(True) is -1 and CShort(False) is 0. The table index is therefore curOptLesxM +
        ' Xstart - 1 for any column except 0, and 0 for column 0. With Xstart 2, column 3 reads
        ' entry 4 of intNarabiD and intNarabiH, and column 0 reads entry 0 of both.
        Dim wD As Integer = intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
        Dim wH As Integer = intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim kkk As Integer
        Dim iZ As Integer
        Dim wOpt As Integer
        Dim wK As Integer

        Dim ii As Integer

        ' jj1 is the slot of an InRoom/InRoom2 cell that the room view reads. It stays 1 unless
        ' the room view takes it from vRoomNo.
        Dim jj1 As Integer = 1
        ' TeDDD describes the target cell. Its day and hour come from the column tables, not from
        ' the raw column number.
        TeDDD.sDD = wD
        TeDDD.sHH = wH

        ' A source with no positive day or hour is normalised to (0, 0). Later code treats sDD = 0
        ' and sHH = 0 as a lesson that has no place yet.
        If TeDDS.sDD <= 0 Or TeDDS.sHH <= 0 Then
            TeDDS.sDD = 0
            TeDDS.sHH = 0
        End If
        ' gintMASK.iNM(0, 0) acts as the switch for this check, and iNM(day, hour) as the per-cell
        ' value. A positive cell value refuses the drop, shows the reason and clears the source
        ' record.
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(wD, wH) > 0 Then
            MsgBox("提案マスクされています", 0, "理由表示")
            TeDDD.sTT = 0
            sTeTCRTClear(TeDDS)
            Pic1.Enabled = True
            GoTo EventExitSub
        End If

        Dim iSJ As Integer = 0
        Dim iJJ As Integer = 0
        Dim iLES As Integer = 0
        Dim [iN] As Integer = 0

        ' A Default cursor here means no source is being carried. The release is then handled as a
        ' plain click: the source record is cleared and nothing moves.
        If System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default Then
            TeDDD.sTT = 0
            sTeTCRTClear(TeDDS)
            Pic1.Enabled = True
            GoTo EventExitSub
        End If
        ' The cursor is restored before any check below, so every later exit, including the mask
        ' refusals and the Yes/No prompt, leaves the Default cursor showing.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Each of the three branches fills the rest of TeDDD from the row under the pointer and
        ' the lesson stored in that row's cell. Each also sets iSJ, iN, iJJ and iLES for the mask
        ' checks. The final Else handles every other option state, including _Option1_1.
        If _Option1_0.Checked = True Then
            TeDDD.sTC = TeDDS.sTC
            ' Rows use the same mapping as columns: row 0 gives 0, and any other row gives
            ' curOptLesyM + Ystart - 1. The result must then fall within 1..gintTeach.
            TeDDD.sTT = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
            If TeDDD.sTT < 1 Or TeDDD.sTT > gintTeach Then
                TeDDD.sTT = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
            ' A non-zero intNum(0) marks an occupied cell. Slot 1 of that cell supplies the lesson
            ' number, its block index (intJnum) and its column (intKnum).
            If InTeach(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                ' An intHOPT below 29 selects a JUGYO lesson (sSJ = 1), whose single CRLT record
                ' gives the class, room and subject. A value of 29 or more selects a Sentaku
                ' lesson (sSJ = 2), which has several CRLT rows that must be searched.
                If InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1) < 29 Then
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
                    ' Picks the group row taught by the target teacher whose jFlg has "○" at the
                    ' column given by the target's sKnum. If no row matches, row 1 is used.
                    For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                        If TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), TeDDD.sKnum, 1) = "○" Then Exit For
                    Next j
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then j = 1
                    TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
                    TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sSJ = 2
                End If
            Else
                ' An empty target cell has no lesson, so sJJ, sLL and sSJ are 0. The class and
                ' room are copied from the source, so the class mask check below reads the
                ' source's class.
                TeDDD.sJJ = 0
                TeDDD.sCC = TeDDS.sCC '2005/06/25
                TeDDD.sRR = TeDDS.sRR
                TeDDD.sLL = 0
                TeDDD.sSJ = 0
            End If
            ' iSJ and iN describe the source: its lesson, and the intHOPT at the source cell in
            ' the source's own row. iJJ and iLES describe the target. The mask functions receive
            ' both pairs, each with its own column number.
            iSJ = TeDDS.sJJ
            [iN] = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            iJJ = TeDDD.sJJ

            iLES = InTeach2(TeDDD.sTT).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)

        ElseIf _Option1_2.Checked = True Then
            TeDDD.sTC = TeDDS.sTC
            ' Rows in this view index vRoomNo, not the room list directly. vRoomNo(0, 0) is the
            ' upper bound for the row, (1, row) gives the room and (2, row) gives the slot jj1
            ' read from that room's cells.
            wK = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
            ' A row of 0 passes this test. The room range check below rejects it when vRoomNo(1,
            ' 0) is not a room between 1 and gintRoom. A refusal in this view clears TeDDD, not
            ' TeDDS.
            If wK > vRoomNo(0, 0) Then
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
            TeDDD.sRR = vRoomNo(1, wK)
            jj1 = vRoomNo(2, wK)


            If TeDDD.sRR < 1 Or TeDDD.sRR > gintRoom Then
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
            If InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
                ' In this view every read of the cell uses the slot jj1 from vRoomNo. The teacher
                ' and class views read slot 1.
                If InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(jj1) < 29 Then
                    TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(jj1)
                    TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(jj1)
                    TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(jj1)
                    TeDDD.sCC = JUGYO(TeDDD.sJJ).CRLT.intC
                    TeDDD.sLL = JUGYO(TeDDD.sJJ).CRLT.intL
                    ' Here the teacher comes from the lesson rather than from the row, so the
                    ' teacher mask check below sees the lesson's teacher.
                    TeDDD.sTT = JUGYO(TeDDD.sJJ).CRLT.intT
                    TeDDD.sSJ = 1
                Else
                    TeDDD.sJJ = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(jj1)
                    TeDDD.sjNUM = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intJnum(jj1)
                    TeDDD.sKnum = InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(jj1)
                    ' The Sentaku row search matches on the room here. The jFlg column is the
                    ' target's intKnum, which is the same value just stored in sKnum.
                    For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                        If TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), InRoom(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(jj1), 1) = "○" Then Exit For
                    Next j
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then j = 1
                    TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
                    TeDDD.sSJ = 2
                End If
            Else
                ' An empty room cell takes its class and teacher from the source, so the class and
                ' teacher mask checks read the source's values.
                TeDDD.sJJ = 0
                TeDDD.sCC = TeDDS.sCC '2005/06/25
                TeDDD.sLL = 0
                TeDDD.sTT = TeDDS.sTT
                TeDDD.sSJ = 0
            End If
            iSJ = TeDDS.sJJ
            ' iN reads the source room's cell at slot jj1, the slot of the target row, not a slot
            ' stored with the source.
            [iN] = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(jj1)

            iJJ = TeDDD.sJJ
            iLES = InRoom2(TeDDD.sRR).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(jj1)
        Else
            'クラス別ＡＩ手直し
            TeDDD.sTC = TeDDS.sTC
            ' Class rows map straight to class numbers with the same formula as the other views.
            ' Valid values run from 1 to gintClass.
            TeDDD.sCC = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
            If TeDDD.sCC < 1 Or TeDDD.sCC > gintClass Then
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
            If InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intNum(0) <> 0 Then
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
                    For j = 1 To Sentaku(TeDDD.sJJ).intCRLTMAX
                        ' This finds the Sentaku row whose class is the target class and whose
                        ' jFlg holds the mark at the target's column.
                        If TeDDD.sCC = Sentaku(TeDDD.sJJ).CRLT(j).intC And Mid(New String(Sentaku(TeDDD.sJJ).CRLT(j).jFlg), InClass(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intKnum(1), 1) = "○" Then Exit For
                    Next j
                    If j > Sentaku(TeDDD.sJJ).intCRLTMAX Then j = 1
                    TeDDD.sRR = Sentaku(TeDDD.sJJ).CRLT(j).intR
                    TeDDD.sLL = Sentaku(TeDDD.sJJ).CRLT(j).intL
                    TeDDD.sTT = Sentaku(TeDDD.sJJ).CRLT(j).intT
                    TeDDD.sSJ = 2
                End If
            Else
                TeDDD.sJJ = 0
                TeDDD.sRR = TeDDS.sRR '2005/06/25
                TeDDD.sLL = 0
                ' An empty class cell takes the teacher and room from the source.
                TeDDD.sTT = TeDDS.sTT
                TeDDD.sSJ = 0
            End If
            iSJ = TeDDS.sJJ
            [iN] = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)

            iJJ = TeDDD.sJJ
            iLES = InClass2(TeDDD.sCC).DDHH(TeDDD.sDD, TeDDD.sHH).intHOPT(1)
        End If

        ' Each of the three checks has its own switch. A check refuses the drop when its function
        ' reports the source lesson or the target lesson as masked, or when the target's record in
        ' Teach, Class_Renamed or Lesson has optMASK 1.
        If gintTeachMASK = 1 Then
            If fTeachMASKCheck(iSJ, [iN], TeDDS.sKnum) > 0 Or fTeachMASKCheck(iJJ, iLES, TeDDD.sKnum) > 0 Or Teach(TeDDD.sTT).optMASK = 1 Then
                MsgBox("先生マスクされています", 0, "理由表示")
                TeDDD.sTT = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
        End If
        ' A refusal here zeroes TeDDD.sCC before clearing the source record.
        If gintClassMASK = 1 Then
            If fClassMASKCheck(iSJ, [iN], TeDDS.sKnum) > 0 Or fClassMASKCheck(iJJ, iLES, TeDDD.sKnum) > 0 Or Class_Renamed(TeDDD.sCC).optMASK = 1 Then
                MsgBox("クラスマスクされています", 0, "理由表示")
                TeDDD.sCC = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
        End If
        If gintLessonMASK = 1 Then
            ' The subject record checked is Lesson(TeDDD.sLL). For an empty target cell sLL is 0,
            ' so Lesson(0) is read.
            If fLessonMASKCheck(iSJ, [iN], TeDDS.sKnum) > 0 Or fLessonMASKCheck(iJJ, iLES, TeDDD.sKnum) > 0 Or Lesson(TeDDD.sLL).optMASK = 1 Then
                MsgBox("科目マスクされています", 0, "理由表示")
                TeDDD.sCC = 0
                sTeTCRTClear(TeDDS)
                Pic1.Enabled = True
                GoTo EventExitSub
            End If
        End If

        ' sLEN counts the entries in the target lesson's JYU list that share its block number
        ' sjNUM. With intJnum values 1, 1, 2, 3, 3, 3 and sjNUM 3, sLEN is 3. For an empty cell it
        ' stays 0.
        TeDDD.sLEN = 0
        If TeDDD.sJJ <> 0 Then
            If TeDDD.sSJ = 1 Then
                For j = 1 To JUGYO(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = JUGYO(TeDDD.sJJ).JYU.intJnum(j) Then TeDDD.sLEN = TeDDD.sLEN + 1
                Next j
            Else
                For j = 1 To Sentaku(TeDDD.sJJ).JYU.numMAX
                    If TeDDD.sjNUM = Sentaku(TeDDD.sJJ).JYU.intJnum(j) Then TeDDD.sLEN = TeDDD.sLEN + 1
                Next j
            End If
        End If

        ' Dropping a cell back on itself means the same day, hour, lesson, block and column. That
        ' case only clears the source and repaints. EventExit is used because Pic1 has just been
        ' re-enabled.
        If TeDDS.sDD = TeDDD.sDD And TeDDS.sHH = TeDDD.sHH And TeDDS.sJJ = TeDDD.sJJ And TeDDS.sjNUM = TeDDD.sjNUM And TeDDS.sKnum = TeDDD.sKnum Then
            sTeTCRTClear(TeDDS)
            sfrmPaintALL()
            Pic1.Enabled = True
            GoTo EventExit
        End If

        ' If the target stays in the source's row, nothing is reassigned. The row counts as the
        ' same when sTC matches and the teacher, class or room of the current view matches.
        ' TEACHTeNA is loaded with the source lesson and an empty destination (intDDD and intDHH
        ' are 0), sTeianGO fills TenaARI, and control then falls through to Step2.
        If _Option1_0.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sTT = TeDDD.sTT Then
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
            ' gintSIKO is forced to 1 only while sTeianGO runs. It is restored from iZ straight
            ' after, so the caller's value survives the call.
            iZ = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = iZ
        ElseIf _Option1_1.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sCC = TeDDD.sCC Then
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
            iZ = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = iZ
        ElseIf _Option1_2.Checked = True And TeDDS.sTC = TeDDD.sTC And TeDDS.sRR = TeDDD.sRR Then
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
            iZ = gintSIKO
            gintSIKO = 1
            sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
            gintSIKO = iZ
        Else
            ' Any other drop crosses rows, which changes the lesson's teacher, class or room.
            ' Answering No clears both records and repaints through frmTenav2_Paint instead of
            ' sfrmPaintALL.
            If MsgBox("授業の受け持ち先生や対象クラスまたは使用教室を変更しますか？", MsgBoxStyle.YesNo, "ＡＩ手直し") = MsgBoxResult.No Then
                sTeTCRTClear(TeDDS)
                sTeTCRTClear(TeDDD)
                Pic1.Enabled = True
                frmTenav2_Paint(Me)
                GoTo EventExit
            End If

            If _Option1_0.Checked = True Then
                ' Teacher view: a reassignment needs the same sTC and a different teacher.
                ' Anything else goes to Step2 with no new sTeianGO call on this path, so Step2
                ' reads TenaARI as it already stands.
                If TeDDS.sTC = TeDDD.sTC And TeDDS.sTT <> TeDDD.sTT Then
                    ' A JUGYO lesson (sSJ = 1) is changed through its single CRLT record. A
                    ' Sentaku lesson changes one or more of its CRLT rows.
                    If TeDDS.sSJ = 1 Then


                        ' Both counters go up once for a reassignment, the same as for a placement
                        ' at Step2.
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        ' sItteJ receives the lesson number before any of the lesson's JYU or CRLT
                        ' fields are changed below.
                        sItteJ(TeDDS.sJJ)
                        ' The block entries get the target day and an hour only when the source
                        ' block has no day yet, that is, when intDnum at index sjNUM is 0. Each
                        ' hour is offset by the entry's place in the block: target hour 2, intJnum
                        ' 5 and intKnum 4 give hour 3.
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        ' wOpt counts reasons to split. Other blocks of this lesson count when
                        ' jFlg holds the mark at their index, but only if the source's class,
                        ' room, subject and teacher all equal the lesson's CRLT record. One more
                        ' is added when the source column's intHOPT is 11, 12 or 13.
                        wOpt = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(JUGYO(TeDDS.sJJ).CRLT.jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                wOpt = wOpt + 1
                            End If
                        End If

                        ' The whole lesson is reassigned in one sJchange call, using kind 4 with
                        ' the old and new teacher. This happens when gSPFlgS is 0, TeDDS.Shift is
                        ' 0, the teacher is unchanged or wOpt is 0.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or wOpt = 0 Then
                            Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                        Else
                            ' Otherwise the lesson is split first: by block (fJSplit with sjNUM)
                            ' when Shift is 1, or by column (fJSplit2 with sKnum) for any other
                            ' Shift. The same sJchange call follows the split.
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT))
                        End If

                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        wOpt = 0
                        ' For a Sentaku lesson the source's CRLT row comes from TeDDS.JNO. ii
                        ' later doubles as the loop variable for the all-rows change.
                        ii = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(ii).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                            For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            ' For intHOPT 31 to 33, one more reason is added when row ii holds the
                            ' mark in more than one column of the whole list, counting the
                            ' source's own block.
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                kk = 0
                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then
                                        kk = kk + 1
                                    End If
                                Next i
                                If kk > 1 Then
                                    wOpt = wOpt + 1
                                End If
                            End If
                        End If

                        ' When no split is made, there are two cases. If wOpt is 0 while Shift and
                        ' gSPFlgS are both non-zero, only row ii changes, and only if it names the
                        ' source teacher. Otherwise every CRLT row of the lesson that names the
                        ' source teacher is changed.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sTT = TeDDD.sTT Or wOpt = 0 Then
                            If wOpt = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                                    Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), ii)
                                End If
                            Else
                                For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                                        Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), ii)
                                    End If
                                Next ii
                            End If
                        Else
                            ' Splitting a Sentaku lesson adds a CRLT row instead of calling
                            ' fJSplit. Row ii is copied to the end of the list, and the chosen
                            ' entries move from row ii to the copy.
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                                ' A lesson may have at most 50 CRLT rows. At that limit the drop
                                ' is abandoned with a message, intCRLTMAX is set to 50, both
                                ' records are cleared and the screen is rebuilt.
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    Call MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    sTeTCRTClear(TeDDS)
                                    sTeTCRTClear(TeDDD)
                                    sJSSETALL()
                                    sfrmPaintALL()
                                    Pic1.Enabled = True
                                    GoTo EventExitSub
                                End If

                                ' The count grows first so the copy lands at the new last index.
                                ' With 3 rows and ii 2, row 4 becomes a copy of row 2, its JName
                                ' included.
                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1

                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(ii)
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(ii)

                                ' With Shift 1, the entries whose intJnum equals the source block
                                ' move. With a larger Shift, the entries whose intKnum equals the
                                ' source column move. A moved entry loses the mark in row ii and
                                ' gains it in the copy. Every other entry is blanked in the copy,
                                ' so the copy covers only the moved entries.
                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(i) = TeDDS.sjNUM Then
                                            ' Flags are single characters written with Mid
                                            ' assignment: the mark for a member and a full-width
                                            ' space for a non-member.
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(i) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    End If
                                Next i
                                ' Only the new row gets the new teacher. Row ii keeps the old
                                ' teacher for the entries left in it.
                                Call sSchange(CShort(TeDDS.sJJ), 4, CShort(TeDDS.sTT), CShort(TeDDD.sTT), Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If

                    End If
                    ' A source with no place yet, (0, 0), is now placed at the target: sTeianGO
                    ' judges the target and control falls through to Step2.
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
                        iZ = gintSIKO
                        gintSIKO = 1
                        sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = iZ
                    Else
                        ' A source that already has a place keeps it, and only its assignment has
                        ' changed. The target cell is set to 99 in TenaARI, and the handler
                        ' rebuilds and repaints without reaching Step2.
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        sTeTCRTClear(TeDDS)
                        sTeTCRTClear(TeDDD)
                        sJSSETALL()
                        sfrmPaintALL()
                        Pic1.Enabled = True
                        GoTo EventExitSub
                    End If

                Else
                    GoTo Step2
                End If
            ElseIf _Option1_1.Checked = True Then 'クラス別ＡＩ手直し
                ' The class view repeats the teacher-view steps with class numbers, passing kind 1
                ' to sJchange and sSchange.
                If TeDDS.sTC = TeDDD.sTC And TeDDS.sCC <> TeDDD.sCC Then
                    If TeDDS.sSJ = 1 Then


                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        wOpt = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(JUGYO(TeDDS.sJJ).CRLT.jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                wOpt = wOpt + 1
                            End If
                        End If

                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or wOpt = 0 Then
                            Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                        Else
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC))
                        End If

                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        wOpt = 0
                        ii = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(ii).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                            For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                kk = 0
                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then
                                        kk = kk + 1
                                    End If
                                Next i
                                If kk > 1 Then
                                    wOpt = wOpt + 1
                                End If
                            End If
                        End If

                        ' As in the teacher view, either only row ii or every row holding the
                        ' source class is changed. Rows are matched on intC.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sCC = TeDDD.sCC Or wOpt = 0 Then
                            If wOpt = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC Then
                                    Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), ii)
                                End If
                            Else
                                For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC Then
                                        Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), ii)
                                    End If
                                Next ii
                            End If
                        Else
                            ' The split adds a CRLT row under the same 50-row limit and flag rules
                            ' as the teacher view. The new row receives the new class.
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC Then
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    Call MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    sTeTCRTClear(TeDDS)
                                    sTeTCRTClear(TeDDD)
                                    sJSSETALL()
                                    sfrmPaintALL()
                                    Pic1.Enabled = True
                                    GoTo EventExitSub
                                End If

                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1

                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(ii)
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(ii)

                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(i) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(i) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    End If
                                Next i
                                Call sSchange(CShort(TeDDS.sJJ), 1, CShort(TeDDS.sCC), CShort(TeDDD.sCC), Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If
                    End If
                    ' As in the teacher view, an unplaced source goes on to sTeianGO and Step2. A
                    ' placed one marks the target 99 and ends.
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
                        iZ = gintSIKO
                        gintSIKO = 1
                        sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = iZ
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        sTeTCRTClear(TeDDS)
                        sTeTCRTClear(TeDDD)
                        sJSSETALL()
                        sfrmPaintALL()
                        Pic1.Enabled = True
                        GoTo EventExitSub
                    End If
                Else
                    GoTo Step2
                End If


            ElseIf _Option1_2.Checked = True Then
                ' The room view repeats the same steps with room numbers, passing kind 2 to
                ' sJchange and sSchange.
                If TeDDS.sTC = TeDDD.sTC And TeDDS.sRR <> TeDDD.sRR Then
                    If TeDDS.sSJ = 1 Then


                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteJ(TeDDS.sJJ)
                        If JUGYO(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                JUGYO(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                JUGYO(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + JUGYO(TeDDS.sJJ).JYU.intJnum(i) - JUGYO(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        wOpt = 0
                        If TeDDS.sCC = JUGYO(TeDDS.sJJ).CRLT.intC And TeDDS.sRR = JUGYO(TeDDS.sJJ).CRLT.intR And TeDDS.sLL = JUGYO(TeDDS.sJJ).CRLT.intL And TeDDS.sTT = JUGYO(TeDDS.sJJ).CRLT.intT Then
                            For i = 1 To JUGYO(TeDDS.sJJ).JYU.numMAX
                                If JUGYO(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(JUGYO(TeDDS.sJJ).CRLT.jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            If JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 11 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 12 Or JUGYO(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 13 Then
                                wOpt = wOpt + 1
                            End If
                        End If


                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or wOpt = 0 Then
                            Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                        Else
                            If TeDDS.Shift = 1 Then
                                Call fJSplit(TeDDS.sJJ, TeDDS.sjNUM)
                            Else
                                Call fJSplit2(TeDDS.sJJ, TeDDS.sKnum)
                            End If
                            Call sJchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR))
                        End If

                    Else
                        TesuCNT = TesuCNT + 1
                        ItteCount = ItteCount + 1
                        sItteS(TeDDS.sJJ)
                        If Sentaku(TeDDS.sJJ).JYU.intDnum(TeDDS.sjNUM) = 0 Then
                            For i = TeDDS.sjNUM To TeDDS.sjNUM + TeDDS.sLEN - 1
                                Sentaku(TeDDS.sJJ).JYU.intDnum(i) = TeDDD.sDD
                                Sentaku(TeDDS.sJJ).JYU.intHnum(i) = TeDDD.sHH + Sentaku(TeDDS.sJJ).JYU.intJnum(i) - Sentaku(TeDDS.sJJ).JYU.intKnum(i)
                            Next i
                        End If

                        wOpt = 0
                        ii = TeDDS.JNO
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC And TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR And TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(ii).intL And TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT Then
                            For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                If Sentaku(TeDDS.sJJ).JYU.intJnum(i) <> TeDDS.sjNUM Then
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then wOpt = wOpt + 1
                                End If
                            Next i
                            If Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 31 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 32 Or Sentaku(TeDDS.sJJ).JYU.intHOPT(TeDDS.sKnum) = 33 Then
                                kk = 0
                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If Mid(New String(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg), i, 1) = "○" Then
                                        kk = kk + 1
                                    End If
                                Next i
                                If kk > 1 Then
                                    wOpt = wOpt + 1
                                End If
                            End If
                        End If

                        ' Rows are matched on intR, and the single-row case uses row ii from
                        ' TeDDS.JNO.
                        If gSPFlgS = 0 Or TeDDS.Shift = 0 Or TeDDS.sRR = TeDDD.sRR Or wOpt = 0 Then
                            If wOpt = 0 And TeDDS.Shift <> 0 And gSPFlgS <> 0 Then
                                If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR Then
                                    Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), ii)
                                End If
                            Else
                                For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR Then
                                        Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), ii)
                                    End If
                                Next ii
                            End If
                        Else
                            ' The row copied for the split must hold the source room and must be
                            ' the source's own row JNO.
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR And TeDDS.JNO = ii Then
                                If Sentaku(TeDDS.sJJ).intCRLTMAX >= 50 Then
                                    Call MsgBox("これ以上分割できません。処理を中断します", MsgBoxStyle.Exclamation, "分割可能数を超過しました")
                                    Sentaku(TeDDS.sJJ).intCRLTMAX = 50
                                    sTeTCRTClear(TeDDS)
                                    sTeTCRTClear(TeDDD)
                                    sJSSETALL()
                                    sfrmPaintALL()
                                    Pic1.Enabled = True
                                    GoTo EventExitSub
                                End If

                                Sentaku(TeDDS.sJJ).intCRLTMAX = Sentaku(TeDDS.sJJ).intCRLTMAX + 1

                                Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).CRLT(ii)
                                Sentaku(TeDDS.sJJ).JName(Sentaku(TeDDS.sJJ).intCRLTMAX) = Sentaku(TeDDS.sJJ).JName(ii)

                                For i = 1 To Sentaku(TeDDS.sJJ).JYU.numMAX
                                    If TeDDS.Shift = 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intJnum(i) = TeDDS.sjNUM Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    ElseIf TeDDS.Shift > 1 Then
                                        If Sentaku(TeDDS.sJJ).JYU.intKnum(i) = TeDDS.sKnum Then
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, i, 1) = "　"
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "○"
                                        Else
                                            Mid(Sentaku(TeDDS.sJJ).CRLT(Sentaku(TeDDS.sJJ).intCRLTMAX).jFlg, i, 1) = "　"
                                        End If
                                    End If
                                Next i
                                Call sSchange(CShort(TeDDS.sJJ), 2, CShort(TeDDS.sRR), CShort(TeDDD.sRR), Sentaku(TeDDS.sJJ).intCRLTMAX)
                            End If
                        End If

                    End If
                    ' As in the other views, an unplaced source goes on to placement and a placed
                    ' one marks the target 99 and ends.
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
                        iZ = gintSIKO
                        gintSIKO = 1
                        sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                        gintSIKO = iZ
                    Else
                        TenaARI.iNM(TeDDD.sDD, TeDDD.sHH) = 99
                        sTeTCRTClear(TeDDS)
                        sTeTCRTClear(TeDDD)
                        sJSSETALL()
                        sfrmPaintALL()
                        Pic1.Enabled = True
                        GoTo EventExitSub
                    End If
                Else
                    GoTo Step2
                End If
            End If
        End If

' Step2 acts on the code held in TenaARI for the target cell. A value not listed in the Select
' moves nothing, and only the refresh after it runs.
Step2:

        i = TeDDD.sDD
        j = TeDDD.sHH


        Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)
            ' These six codes allow placement. TEACHTeNA gets the target as its destination, and
            ' sOsiMAKE is called before the handler walks TeOSI. Each TeOSI entry gives a lesson
            ' kind and number, its block, length and column, a source day and hour, and a
            ' destination day and hour.
            Case 0, 20, 22, 24, 62, 63
                TEACHTeNA.intDDD = TeDDD.sDD
                TEACHTeNA.intDHH = TeDDD.sHH
                Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                ' The list is walked from entry TeOSIMAX down to 1. An entry with a source place
                ' is first taken out of its old cells. Its block entries then get the destination
                ' day and hours, and it is set in the new cells when the destination is positive.
                ' A destination of 0 leaves the block without a day, which counts as unplaced.
                For kkk = TeOSIMAX To 1 Step -1
                    If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                        ' subRSel runs before the take-out, and only for entries that have a
                        ' source place.
                        If TeOSI(kkk).intRSel > 1 And gintIdoSel = 1 Then subRSel(kkk)
                    End If
                    If TeOSI(kkk).intSJ = 1 Then
                        sItteJ(TeOSI(kkk).intNum)
                        If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                            ' Regular lessons are taken out and set using the hour shifted to the
                            ' entry's place in its block: intSHH 3 with intJnum 7 and intKnum 6
                            ' gives 4. Electives below are taken out and set the same way.
                            iZ = TeOSI(kkk).intSHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                            Call sJOutTujyo(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intSDD, iZ)
                        End If
                        ' Hours are written per entry from the destination hour. With intDHH 2,
                        ' intKnum 4, intJnum 4 and intLEN 2, entries 4 and 5 get hours 2 and 3.
                        For j = TeOSI(kkk).intJnum To TeOSI(kkk).intJnum + TeOSI(kkk).intLEN - 1
                            JUGYO(TeOSI(kkk).intNum).JYU.intDnum(j) = TeOSI(kkk).intDDD
                            JUGYO(TeOSI(kkk).intNum).JYU.intHnum(j) = TeOSI(kkk).intDHH + j - TeOSI(kkk).intKnum
                        Next j

                        If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then

                            iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                            ' The setting call shifts the destination hour the same way the
                            ' take-out shifted the source hour, and it also receives intKnum.
                            Call sJSetTujyo(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ, TeOSI(kkk).intKnum)
                        End If
                    ElseIf TeOSI(kkk).intSJ = 2 Then
                        ' Sentaku entries follow the same steps through the routines ending in 2.
                        ' sJSetTujyo2 receives no column argument.
                        sItteS(TeOSI(kkk).intNum)
                        If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                            iZ = TeOSI(kkk).intSHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                            Call sJOutTujyo2(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intSDD, iZ)
                        End If
                        For j = TeOSI(kkk).intJnum To TeOSI(kkk).intJnum + TeOSI(kkk).intLEN - 1
                            Sentaku(TeOSI(kkk).intNum).JYU.intDnum(j) = TeOSI(kkk).intDDD
                            Sentaku(TeOSI(kkk).intNum).JYU.intHnum(j) = TeOSI(kkk).intDHH + j - TeOSI(kkk).intKnum
                        Next j
                        If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then
                            iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                            Call sJSetTujyo2(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ)
                        End If
                    End If
                Next kkk
            ' Apart from 25 and 27, the remaining codes only show a reason message. Nothing moves,
            ' and the refresh after the Select still runs.
            Case 10 '先生の禁制時間
                MsgBox("先生の禁制時間です", 0, "理由表示")
            Case 11 '科目の禁制時間
                MsgBox("科目の禁制時間です", 0, "理由表示")
            Case 21
                MsgBox("使用する教室に空きがありません", 0, "理由表示")
            Case 25 '確定時間
                ' Code 25 asks a Yes/No question before placing. On Yes, each TeOSI entry with a
                ' destination is set through sSetKakutei or sSetKakutei2 with mode 2.
                If MsgBox("確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", MsgBoxStyle.YesNo, "理由表示") = MsgBoxResult.Yes Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ' Unlike the first case, this path takes nothing out of its source cells and
                    ' does not rewrite the JYU day and hour fields. It only calls sItteJ or sItteS
                    ' and the setting routine.
                    For kkk = TeOSIMAX To 1 Step -1
                        If TeOSI(kkk).intSJ = 1 Then
                            sItteJ(TeOSI(kkk).intNum)
                            If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then
                                iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sSetKakutei(2, TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ)
                            End If
                        ElseIf TeOSI(kkk).intSJ = 2 Then
                            sItteS(TeOSI(kkk).intNum)
                            If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then
                                iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sSetKakutei2(2, TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ)
                            End If
                        End If
                    Next kkk
                End If
            Case 27
                ' When gintOSIDASI is 0, code 27 places lessons exactly as the first case does,
                ' subRSel step included.
                If gintOSIDASI = 0 Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    For kkk = TeOSIMAX To 1 Step -1
                        If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                            If TeOSI(kkk).intRSel > 1 And gintIdoSel = 1 Then subRSel(kkk)
                        End If
                        If TeOSI(kkk).intSJ = 1 Then
                            sItteJ(TeOSI(kkk).intNum)
                            If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                                iZ = TeOSI(kkk).intSHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sJOutTujyo(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intSDD, iZ)
                            End If
                            For j = TeOSI(kkk).intJnum To TeOSI(kkk).intJnum + TeOSI(kkk).intLEN - 1
                                JUGYO(TeOSI(kkk).intNum).JYU.intDnum(j) = TeOSI(kkk).intDDD
                                JUGYO(TeOSI(kkk).intNum).JYU.intHnum(j) = TeOSI(kkk).intDHH + j - TeOSI(kkk).intKnum
                            Next j

                            If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then
                                iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sJSetTujyo(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ, TeOSI(kkk).intKnum)
                            End If
                        ElseIf TeOSI(kkk).intSJ = 2 Then
                            sItteS(TeOSI(kkk).intNum)
                            If TeOSI(kkk).intSDD > 0 And TeOSI(kkk).intSHH > 0 Then
                                iZ = TeOSI(kkk).intSHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sJOutTujyo2(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intSDD, iZ)
                            End If
                            For j = TeOSI(kkk).intJnum To TeOSI(kkk).intJnum + TeOSI(kkk).intLEN - 1
                                Sentaku(TeOSI(kkk).intNum).JYU.intDnum(j) = TeOSI(kkk).intDDD
                                Sentaku(TeOSI(kkk).intNum).JYU.intHnum(j) = TeOSI(kkk).intDHH + j - TeOSI(kkk).intKnum
                            Next j
                            If TeOSI(kkk).intDDD > 0 And TeOSI(kkk).intDHH > 0 Then
                                iZ = TeOSI(kkk).intDHH + TeOSI(kkk).intJnum - TeOSI(kkk).intKnum
                                Call sJSetTujyo2(TeOSI(kkk).intNum, TeOSI(kkk).intJnum, TeOSI(kkk).intLEN, TeOSI(kkk).intDDD, iZ)
                            End If
                        End If
                    Next kkk
                Else
                    ' When gintOSIDASI is non-zero, code 27 only shows a reason message.
                    MsgBox("選択授業があります", 0, "理由表示")
                End If
            Case 30 '同じ日に授業できない科目がある
                MsgBox("すでに同じ授業がこの日にあります", 0, "理由表示")
            Case 31 '同じ日に授業できない科目がある
                MsgBox("同じ日に授業できない科目があるで指定された科目があります", 0, "理由表示")
            Case 32 '授業時数の制限
                MsgBox("指定された授業時数の制限を越えます", 0, "理由表示")
            Case 33 '連続する授業時数の制限
                MsgBox("指定された連続する授業時数の制限を越えます", 0, "理由表示")
            Case 34 '授業間隔の確保
                MsgBox("帯(スライド)指定の授業間隔が確保できません", 0, "理由表示")
            Case 35

                MsgBox("指定された１日の空き時間が確保できません", 0, "理由表示")
            Case 38 '連続する同じクラス
                MsgBox("同じクラスの授業が連続します", 0, "理由表示")
            Case 39 '同じ日に同じクラス
                MsgBox("同じクラスの授業がこの日にあります", 0, "理由表示")
            Case 40 '午前指定
                MsgBox("２単位のうち一つは午前に配置しなければなりません", 0, "理由表示")
            Case 52
                MsgBox("先生マスクされています", 0, "理由表示")
            Case 99
                MsgBox("ここには授業が入りません", 0, "理由表示")
        End Select


        ' subSDisp receives the target's class in the teacher view and the target's teacher in the
        ' other views.
        If _Option1_0.Checked = True Then
            Call subSDisp(CShort(TeDDD.sCC))
        Else
            Call subSDisp(CShort(TeDDD.sTT))
        End If

        ' Normal end: both records are cleared, then sJSSETALL and sfrmPaintALL run in the same
        ' order as in the other exits that changed data.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        sJSSETALL()
        sfrmPaintALL()
        Pic1.Enabled = True
' This label is reached only from paths that have already set Pic1.Enabled.
EventExit:
        Exit Sub
' This is the shared exit for refusals and finished reassignments. It re-enables Pic1 even when
' the code that jumped here already did.
EventExitSub:
        Pic1.Enabled = True
        Exit Sub

    End Sub

End Class
