' Handles mouse movement over the Pic1 grid by turning pointer coordinates into a screen column
' and row. While the left button is held near an edge it scrolls the grid. During a drag it
' redraws the affected rows and picks a drag cursor; otherwise it fills ToolTip1 with details for
' the cell under the pointer. Screen cells become data indexes by dividing by Xdiff and Ydiff,
' offsetting by Xstart and Ystart, and mapping through intNarabiD, intNarabiH and vRoomNo, with
' the checked radio button among _Option1_0, _Option1_1 and _Option1_2 choosing the teach, class
' or room data. It shares TeDDS, TEACHTeNA, IntDRAGMOVE, curOptLesxM and curOptLesyM with other
' code, and the mouseMoveRunning flag guards against re-entry.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmTenav2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
#End Region

    ''' <summary>
    ''' Set at the start of each handled move and cleared on each of its three exits; the early
    ''' returns for a pointer outside Pic1 or a disabled form happen before it is set, so they leave
    ''' it untouched.
    ''' </summary>
    Private mouseMoveRunning As Boolean

    ''' <summary>
    ''' All work happens only while the pointer is inside the client rectangle, and errors after the
    ''' guard are skipped by On Error Resume Next, so the final reset of mouseMoveRunning is still
    ''' reached.
    ''' </summary>
    Private Sub _Pic1_0_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove

        ' MouseButtons.Left is &H100000, so integer division gives 1 for left, 2 for right
        ' (&H200000) and 4 for middle (&H400000); the drag test later compares against 1.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' CInt(True) is -1, so Abs turns the Shift state into 1 when held and 0 otherwise before
        ' it is stored in TeDDS.Shift.
        Dim ss As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag

        Dim mx, myy As Single
        Dim mt, mr, mc, mrm As Integer
        Dim mcc As Integer
        Dim mini As Integer
        Dim m01 As String
        Dim mj, mk, madd As Integer
        Dim mtch, mrn As Integer
        Dim Gra As Drawing.Graphics

        If Not Pic1.ClientRectangle.Contains(eventArgs.Location) Then
            ' Outside the client area the handler only releases mouse capture and does no drawing,
            ' scrolling or tooltip work.
            Pic1.Capture = False
        Else
            If Not Me.Enabled Then Exit Sub
            ' mouseMoveRunning blocks re-entry, because the DoEvents calls below can dispatch another MouseMove
            ' before this one returns. Every exit path must set it back to False, or the handler
            ' stops responding.
            If mouseMoveRunning Then Exit Sub
            mouseMoveRunning = True
            '強制排他
            On Error Resume Next
            TeDDS.Shift = ss

            mx = curOptLesxM
            myy = curOptLesyM
            mrn = 1

            ' Pointer to cell by truncating division, e.g. x = 95 with Xdiff = 30 gives column 3;
            ' only the column is clamped at 0, the row is not.
            curOptLesxM = VB.Int(x / Xdiff)
            If curOptLesxM < 0 Then curOptLesxM = 0
            curOptLesyM = VB.Int(y / Ydiff)

            ' Graphics.FromImage draws onto Pic1.Image, so ClsP(Pic1) is called when there is
            ' none; Gra is disposed before each of the three exits below.
            If Pic1.Image Is Nothing Then
                ClsP(Pic1)
            End If
            Gra = Drawing.Graphics.FromImage(Pic1.Image)


            ' Edge auto-scroll applies only when gintJyugyo or gintSJyugyo is nonzero and the left
            ' button is down.
            If gintJyugyo = 0 And gintSJyugyo = 0 Then

            Else
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                    ' Since Pic1.Bottom is Pic1.Top plus its height, this holds when the pointer
                    ' is within 0.6 of a row height of the bottom edge; the second test keeps Vbar
                    ' from moving past its last full page.
                    If y + Ydiff * 0.6F + Pic1.Top > Pic1.Bottom And Vbar.Value + Vbar.LargeChange <= Vbar.Maximum Then
                        ' IntDRAGMOVE throttles scrolling: it counts 1, 2, 3 on successive moves,
                        ' and the fourth move in the edge zone scrolls one step and resets it to
                        ' 0.
                        If IntDRAGMOVE > 2 Then
                            Vbar.Value = Vbar.Value + 1
                            subYDisp(Vbar.Value)
                            Pic1.Refresh()
                            ' DoEvents lets the refreshed grid paint mid-drag; it can also
                            ' dispatch another MouseMove, which the mouseMoveRunning check turns
                            ' away.
                            System.Windows.Forms.Application.DoEvents()
                            IntDRAGMOVE = 0
                        Else
                            IntDRAGMOVE = IntDRAGMOVE + 1
                        End If
                    ElseIf y < Ydiff * 1.6F And Vbar.Value - 1 >= Vbar.Minimum Then
                        If IntDRAGMOVE > 2 Then
                            Vbar.Value = Vbar.Value - 1
                            subYDisp(Vbar.Value)
                            Pic1.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            IntDRAGMOVE = 0
                        Else
                            IntDRAGMOVE = IntDRAGMOVE + 1
                        End If
                    End If
                End If
            End If


            If gintJyugyo = 0 And gintSJyugyo = 0 Then
            Else
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                    ' Same edge logic for columns; IntDRAGMOVE is the same counter as the vertical
                    ' one, so a pointer in a corner zone advances it twice per move.
                    If x + Xdiff * 0.6F + Pic1.Left > Pic1.Right And Hbar.Value + Hbar.LargeChange <= Hbar.Maximum Then
                        If IntDRAGMOVE > 2 Then
                            Hbar.Value = Hbar.Value + 1
                            subXDisp()
                            Pic1.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            IntDRAGMOVE = 0
                        Else
                            IntDRAGMOVE = IntDRAGMOVE + 1
                        End If
                    ElseIf x < Xdiff * 1.6F And Hbar.Value - 1 >= Hbar.Minimum Then
                        If IntDRAGMOVE > 2 Then
                            Hbar.Value = Hbar.Value - 1
                            subXDisp()
                            Pic1.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            IntDRAGMOVE = 0
                        Else
                            IntDRAGMOVE = IntDRAGMOVE + 1
                        End If
                    End If
                End If
            End If

            ' Drag branch: runs when TeDDS.sCC and TeDDS.sLL are both nonzero and the left button
            ' is held.
            If TeDDS.sCC <> 0 And TeDDS.sLL <> 0 And Button = 1 Then
                ' The drag refresh runs only once the pointer has changed cell from
                ' curOptLesxMS/curOptLesyMS, passed the right or bottom thresholds, or moved more
                ' than 10 pixels in summed x and y distance from Xon, Yon; otherwise control falls
                ' through to the tooltip code.
                If curOptLesxM <> curOptLesxMS Or curOptLesyM <> curOptLesyMS Or x > 15 * Pic1.Width - Xdiff / 1.2 Or y > 15 * Pic1.Height - Ydiff / 1.2 Or System.Math.Abs(Xon - x) + System.Math.Abs(Yon - y) > 10 Then
                    TeachTeNaMode = 2

                    ' TEACHTeNA is loaded from TeDDS, with intTEIAN, intDDD and intDHH zeroed,
                    ' before being handed to sTeianGO.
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
                    ' gintSIKO is forced to 1 for the sTeianGO call and restored afterwards from
                    ' mini, which is reused as a loop counter only after the restore.
                    mini = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = mini

                    ' Redraws every column from 0 to XMAX for the source row, converting a data
                    ' index to a screen row with index - Ystart + 1; when sSJ is 2 the rows of
                    ' each Sentaku(sJJ).CRLT entry are redrawn too.
                    For mt = 0 To XMAX
                        If _Option1_0.Checked Then
                            Disp1(mt, TeDDS.sTT - Ystart + 1, 0, Gra)
                            If TeDDS.sSJ = 2 Then
                                For mrm = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(mt, Sentaku(TeDDS.sJJ).CRLT(mrm).intT - Ystart + 1, 0, Gra)
                                Next
                            End If
                        ElseIf _Option1_1.Checked Then
                            Disp1(mt, TeDDS.sCC - Ystart + 1, 0, Gra)
                            If TeDDS.sSJ = 2 Then
                                For mrm = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(mt, Sentaku(TeDDS.sJJ).CRLT(mrm).intC - Ystart + 1, 0, Gra)
                                Next
                            End If
                        ElseIf _Option1_2.Checked Then
                            ' In the _Option1_2 view the row is not sRR itself, so it is found by
                            ' scanning vRoomNo(1, 1..vRoomNo(0, 0)) for sRR.
                            For mini = 1 To vRoomNo(0, 0)
                                If TeDDS.sRR = vRoomNo(1, mini) Then
                                    Disp1(mt, mini - Ystart + 1, 0, Gra)
                                End If
                            Next
                            If TeDDS.sSJ = 2 Then
                                For mrm = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    For mini = 1 To vRoomNo(0, 0)
                                        If Sentaku(TeDDS.sJJ).CRLT(mrm).intR = vRoomNo(1, mini) Then
                                            Disp1(mt, mini - Ystart + 1, 0, Gra)
                                            Exit For
                                        End If
                                    Next
                                Next
                            End If
                            ' When gSPFlgDG is 5, every row 1 to YMAX in the column is redrawn
                            ' with the value fRGuide returns.
                            If (gSPFlgDG = 5) Then
                                For mj = 1 To YMAX
                                    Call Disp1(mt, mj, fRGuide(mt, mj, TeDDS.sSJ, TeDDS.sJJ), Gra)
                                Next
                            End If
                        End If
                    Next
                    ' CInt(True) is -1, so a nonzero screen row gives curOptLesyM + Ystart - 1 and
                    ' row 0 gives 0; e.g. curOptLesyM = 3, Ystart = 5 gives (1 - 3 - 5) * (-1) =
                    ' 7.
                    mtch = (1 - curOptLesyM - Ystart) * CInt(curOptLesyM <> 0)
                    mr = mtch
                    ' mc gets a value only for rows inside vRoomNo; otherwise it keeps the 0 it
                    ' was declared with.
                    If mtch >= 1 And mtch <= vRoomNo(0, 0) Then mc = vRoomNo(1, mtch)


                    ' And binds tighter than Or, so PictIcnDrg2 is chosen when the row under the
                    ' pointer differs from TeDDS.sTT, sCC or sRR for sTC 0, 1 or 2; the later
                    ' branches compare against the field of whichever view is checked.
                    If TeDDS.sTC = 0 And TeDDS.sTT <> mtch Or TeDDS.sTC = 1 And TeDDS.sCC <> mr Or TeDDS.sTC = 2 And TeDDS.sRR <> mc Then
                        System.Windows.Forms.Cursor.Current = PictIcnDrg2
                    ElseIf TeDDS.sTC = 1 Or TeDDS.sTC = 0 Then
                        If _Option1_0.Checked And TeDDS.sTT <> mtch Or _Option1_1.Checked And TeDDS.sCC <> mr Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    ElseIf TeDDS.sTC = 2 Then
                        If _Option1_2.Checked And TeDDS.sRR <> mc Or _Option1_1.Checked And TeDDS.sCC <> mr Or _Option1_0.Checked And TeDDS.sTT <> mtch Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    ElseIf TeDDS.sTC = 9 Then
                        If _Option1_0.Checked And TeDDS.sTT <> mtch Or _Option1_1.Checked And TeDDS.sCC <> mr Or _Option1_2.Checked And TeDDS.sRR <> mc Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    Else
                        System.Windows.Forms.Cursor.Current = PictIcnDrg
                    End If
                    ' Refresh and DoEvents show the redrawn rows and the new cursor before the
                    ' early return.
                    Pic1.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    ' Leaves early so the tooltip is not updated while dragging; mouseMoveRunning must be
                    ' cleared first.
                    Gra.Dispose()
                    mouseMoveRunning = False
                    Exit Sub
                End If
            ElseIf TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then
            End If

            ' Same -1 trick for columns: column c > 0 maps to index c + Xstart - 1 in intNarabiD
            ' and intNarabiH, giving mj and mk; column 0 uses index 0.
            mj = intNarabiD((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))
            mk = intNarabiH((1 - curOptLesxM - Xstart) * CShort(curOptLesxM <> 0))

            mtch = (1 - curOptLesyM - Ystart) * CShort(curOptLesyM <> 0)
            ' Unlike the drag code, the row is clamped to at least 1 before it indexes the tooltip
            ' arrays.
            If mtch < 1 Then mtch = 1
            mr = mtch
            If _Option1_0.Checked Then
                ' Rows beyond gintTeach clear the tooltip.
                If mtch <= gintTeach Then
                    ' An intNum(0) above 1 adds a suffix with the count of the others; Str puts a
                    ' leading space, so intNum(0) = 3 appends Str(2), which is " 2".
                    If InTeach(mtch).DDHH(mj, mk).intNum(0) > 1 Then
                        m01 = "、ほか" & Str(InTeach(mtch).DDHH(mj, mk).intNum(0) - 1)
                    Else
                        m01 = ""
                    End If
                    ' intHOPT(1) picks the text: 0 gives a blank tooltip, or fstrTTOpt when mj is
                    ' 0, or the fixed text when iNM is 90; below 29 names a Lesson; 29 and above
                    ' names a Sentaku entry with its Lesson in parentheses.
                    If InTeach2(mtch).DDHH(mj, mk).intHOPT(1) = 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                        If mj = 0 Then
                            ToolTip1.SetToolTip(Pic1, fstrTTOpt(mtch))
                        Else
                            If Teach(mtch).iOPT.iNM(mj, mk) = 90 Then
                                ToolTip1.SetToolTip(Pic1, "先生禁制")
                            End If
                        End If
                    ElseIf InTeach2(mtch).DDHH(mj, mk).intHOPT(1) < 29 Then
                        ' The tooltip reads mr, mc, mcc, mtch, mini and mrm right after
                        ' subiCTNSet, whose third argument is 1 here, 3 in the class view and 4 in
                        ' the room view.
                        Call subiCTNSet(InTeach(mtch).DDHH(mj, mk), InTeach2(mtch).DDHH(mj, mk), 1, mr, mc, mcc, mtch, mini, mrm)
                        If mini > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Lesson(mcc).strName) & "、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        subiCTNSet(InTeach(mtch).DDHH(mj, mk), InTeach2(mtch).DDHH(mj, mk), 1, mr, mc, mcc, mtch, mini, mrm)
                        ' In this branch mrm, not mini, decides whether there is anything to show.
                        If mrm > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Sentaku(mrm).strName) & "(" & Trim(Lesson(mcc).strName) & ")、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            ElseIf _Option1_1.Checked Then

                ' Mirrors the previous view with InClass/InClass2 indexed by mr, fstrCCOpt when mj
                ' is 0, and its fixed text when Class_Renamed(mr).iOPT.iNM is 0.
                If mtch <= gintClass Then
                    If InClass(mr).DDHH(mj, mk).intNum(0) > 1 Then
                        m01 = "、ほか" & Str(InClass(mr).DDHH(mj, mk).intNum(0) - 1)
                    Else
                        m01 = ""
                    End If
                    If InClass2(mr).DDHH(mj, mk).intHOPT(1) = 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                        If mj = 0 Then
                            ToolTip1.SetToolTip(Pic1, fstrCCOpt(mr))
                        Else
                            If Class_Renamed(mr).iOPT.iNM(mj, mk) = 0 Then
                                ToolTip1.SetToolTip(Pic1, "授業なし")
                            End If
                        End If
                    ElseIf InClass2(mr).DDHH(mj, mk).intHOPT(1) < 29 Then
                        Call subiCTNSet(InClass(mr).DDHH(mj, mk), InClass2(mr).DDHH(mj, mk), 3, mr, mc, mcc, mtch, mini, mrm)
                        If mini > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Lesson(mcc).strName) & "、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        subiCTNSet(InClass(mr).DDHH(mj, mk), InClass2(mr).DDHH(mj, mk), 3, mr, mc, mcc, mtch, mini, mrm)
                        If mrm > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Sentaku(mrm).strName) & "(" & Trim(Lesson(mcc).strName) & ")、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            Else
                ' Rows past the room row count exit and leave the previous tooltip in place; mouseMoveRunning is
                ' cleared first.
                If mtch > vRoomNo(0, 0) Then
                    Gra.Dispose()
                    mouseMoveRunning = False
                    Exit Sub
                End If
                ' The screen row gives mc from vRoomNo(1, row) and the slot mrn from vRoomNo(2,
                ' row); mrn then indexes intNum, intHOPT, intJnum and intKnum.
                mc = vRoomNo(1, mtch)
                mrn = vRoomNo(2, mtch)
                If mc <= gintRoom Then
                    If InRoom(mc).DDHH(mj, mk).intNum(0) > 1 Then
                        m01 = "、ほか" & Str(InRoom(mc).DDHH(mj, mk).intNum(0) - 1)
                    Else
                        m01 = ""
                    End If

                    Call subiCTNSet(InRoom(mc).DDHH(mj, mk), InRoom2(mc).DDHH(mj, mk), 4, mr, mc, mcc, mtch, mini, mrm)
                    ' Below 29, intNum(mrn) is a JUGYO index whose CRLT supplies intC, intR, intL
                    ' and intT for mr, mc, mcc and mtch.
                    If InRoom2(mc).DDHH(mj, mk).intHOPT(mrn) < 29 Then
                        mini = InRoom(mc).DDHH(mj, mk).intNum(mrn)
                        mr = JUGYO(mini).CRLT.intC
                        mc = JUGYO(mini).CRLT.intR
                        mcc = JUGYO(mini).CRLT.intL
                        mtch = JUGYO(mini).CRLT.intT
                        mrm = 0
                        If mini > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Lesson(mcc).strName) & "、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                        ' subSDisp is called with mtch only when it is positive.
                        If mtch > 0 Then Call subSDisp(mtch)
                    Else
                        ' Otherwise intNum(mrn) is a Sentaku index; madd counts slots 1..mrn
                        ' holding another value, so mini - madd is how many of those slots hold
                        ' mrm.
                        mrm = InRoom(mc).DDHH(mj, mk).intNum(mrn)
                        mini = mrn
                        madd = 0
                        For mt = 1 To mini
                            If InRoom(mc).DDHH(mj, mk).intNum(mt) <> mrm Then
                                madd = madd + 1
                            End If
                        Next
                        ' Searches CRLT for an entry in room mc whose jFlg has "○" at position
                        ' intKnum(mrn); while mini - madd exceeds 1 and intJnum(mrn) equals
                        ' intJnum(mrn - 1), a pass only decrements mini. E.g. mrn = 3 with three
                        ' equal slots and equal intJnum values skips entries 1 and 2 and tests
                        ' from entry 3.
                        For mt = 1 To Sentaku(mrm).intCRLTMAX
                            If mini - madd > 1 Then
                                If InRoom2(mc).DDHH(mj, mk).intJnum(mrn) = InRoom2(mc).DDHH(mj, mk).intJnum(mrn - 1) Then
                                    mini = mini - 1
                                Else
                                    If mc = Sentaku(mrm).CRLT(mt).intR And Mid(New String(Sentaku(mrm).CRLT(mt).jFlg), InRoom(mc).DDHH(mj, mk).intKnum(mrn), 1) = "○" Then
                                        Exit For
                                    End If
                                End If
                            Else
                                If mc = Sentaku(mrm).CRLT(mt).intR And Mid(New String(Sentaku(mrm).CRLT(mt).jFlg), InRoom(mc).DDHH(mj, mk).intKnum(mrn), 1) = "○" Then
                                    Exit For
                                End If
                            End If
                        Next
                        ' A search that finds nothing leaves mt one past intCRLTMAX, so it falls
                        ' back to the last entry.
                        If mt > Sentaku(mrm).intCRLTMAX Then mt = Sentaku(mrm).intCRLTMAX
                        mr = Sentaku(mrm).CRLT(mt).intC
                        mc = Sentaku(mrm).CRLT(mt).intR
                        mcc = Sentaku(mrm).CRLT(mt).intL
                        mtch = Sentaku(mrm).CRLT(mt).intT
                        ' mini is zeroed so only mrm decides whether the tooltip is filled.
                        mini = 0
                        If mrm > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(mtch).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(mr).strName) & "、科目:" & Trim(Sentaku(mrm).strName) & "(" & Trim(Lesson(mcc).strName) & ")、教室:" & Trim(Room(mc).strName) & m01)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                        If mtch > 0 Then Call subSDisp(mtch)
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")

                End If
            End If

            ' A final DoEvents runs only when sCC and sTT are both 0 or sTC is 2, and gintOBIFLG
            ' is not positive.
            If TeDDS.sCC = 0 And TeDDS.sTT = 0 Or TeDDS.sTC = 2 Then
                If gintOBIFLG > 0 Then
                Else
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
            ' Normal exit: dispose Gra, clear any error skipped by On Error Resume Next, then
            ' release the re-entry guard.
            Gra.Dispose()
            Err.Clear()
            mouseMoveRunning = False
        End If
    End Sub
End Class
