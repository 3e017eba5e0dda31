' Handles mouse movement over the timetable picture box Pic1 through MouseMoveContext, whose Args
' holds the event arguments and whose Frm holds the owning form when HandleMouseMove runs. The
' method first sets pointer capture, then auto-scrolls Vbar or Hbar while a left-button drag stays
' near an edge, using the counter IntDRAGMOVE kept on the form. It turns the pointer position into
' a grid cell. When a drag leaves the cell recorded in TeDDS, it fills TEACHTeNA, calls sTeianGO,
' repaints the affected rows and chooses a drag cursor. With no button held it instead builds a
' tooltip for the cell under the pointer in the teacher, class or room view, and each path that
' returns clears Frm.IsMoving.
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form
#Region "マウス処理"
    Partial Friend NotInheritable Class MouseMoveContext
        ''' <summary>
        ''' Args and Frm must both be set before HandleMouseMove is called, because every step reads
        ''' the pointer from Args and the grid, scroll bars, view options and drag state from Frm.
        ''' </summary>
        Public Args As System.Windows.Forms.MouseEventArgs
        Public Frm As frmTenall2

        Friend Sub HandleMouseMove()
            Dim btn As Integer
            Dim i As Integer
            Dim a1 As Integer
            Dim a2 As Integer
            Dim a3 As Integer
            Dim a4 As Integer
            Dim chk As Integer
            Dim iSC As Integer
            Dim iLL As Integer
            Dim iTT As Integer
            Dim iJ As Integer
            Dim iCC As Integer
            Dim iRR As Integer
            Dim cR As String
            Dim IA As Integer
            Dim IB As Integer
            Dim IC As Integer
            ' MouseButtons.Left is 1048576, Right is twice that and Middle four times, so integer
            ' division gives btn = 1 only while the left button alone is held (Left plus Right
            ' gives 3).
            btn = System.Windows.Forms.Control.MouseButtons \ 1048576

            ' ShiftKeyDown converts to -1 when True, so the absolute value gives i = 1 with Shift
            ' held and 0 without it.
            i = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))

            Dim X As Single = Args.X
            Dim Y As Single = Args.Y
            ' Pic1 keeps capture only while the left button moves strictly inside it on the
            ' enabled, active MDI child; every other case releases capture, so moving outside the
            ' picture ends the capture.
            If Args.Button = System.Windows.Forms.MouseButtons.Left And Frm Is My.Forms.mdi2019.ActiveMdiChild Then
                If Frm.Enabled = True Then
                    If (X > 0 And X < Frm.Pic1.Width) And (Y > 0 And Y < Frm.Pic1.Height) Then
                        Frm.Pic1.Capture = True
                    Else
                        Frm.Pic1.Capture = False
                    End If
                Else
                    Frm.Pic1.Capture = False
                End If
            Else
                Frm.Pic1.Capture = False
            End If

            ' popITIRAN takes capture on every move while it is visible, after Pic1's capture has
            ' already been decided.
            If My.Forms.mdi2019.popITIRAN.Visible = True Then
                My.Forms.mdi2019.popITIRAN.Capture = True
            End If

            If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
                ' Near the bottom edge, IntDRAGMOVE counts qualifying moves 0, 1, 2, 3, so the
                ' fourth qualifying move scrolls one step and resets the count to 0; LargeChange
                ' keeps Value from passing the last scrollable position.
                If Frm.IntDRAGMOVE > 2 And Args.Button = System.Windows.Forms.MouseButtons.Left And Y + Frm.Ydiff * 0.6F + Frm.Pic1.Top > Frm.Pic1.Bottom And Frm.Vbar.Value + Frm.Vbar.LargeChange <= Frm.Vbar.Maximum Then
                    Frm.Vbar.Value = Frm.Vbar.Value + 1
                    Frm.subYDisp()
                    Frm.Pic1.Refresh()
                    My.Application.DoEvents()
                    Frm.IntDRAGMOVE = 0
                ElseIf Frm.IntDRAGMOVE > 2 And Args.Button = System.Windows.Forms.MouseButtons.Left And Y < Frm.Ydiff * 1.6F And Frm.Vbar.Value - 1 >= Frm.Vbar.Minimum Then
                    Frm.Vbar.Value = Frm.Vbar.Value - 1
                    Frm.subYDisp()
                    Frm.Pic1.Refresh()
                    My.Application.DoEvents()
                    Frm.IntDRAGMOVE = 0
                ElseIf (Args.Button = System.Windows.Forms.MouseButtons.Left And Y + Frm.Ydiff * 0.6F + Frm.Pic1.Top > Frm.Pic1.Bottom And Frm.Vbar.Value + Frm.Vbar.LargeChange <= Frm.Vbar.Maximum) Or (Args.Button = System.Windows.Forms.MouseButtons.Left And Y < Frm.Ydiff * 1.6F And Frm.Vbar.Value - 1 >= Frm.Vbar.Minimum) Then
                    Frm.IntDRAGMOVE += 1S
                End If
            End If

            If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
                ' The horizontal block uses the same IntDRAGMOVE as the vertical one, so a
                ' vertical scroll that resets it to 0 also restarts the horizontal count in the
                ' same event.
                If Frm.IntDRAGMOVE > 2 And Args.Button = System.Windows.Forms.MouseButtons.Left And X + Frm.Xdiff * 0.6F + Frm.Pic1.Left > Frm.Pic1.Right And Frm.Hbar.Value + Frm.Hbar.LargeChange <= Frm.Hbar.Maximum Then
                    Frm.Hbar.Value = Frm.Hbar.Value + 1
                    Frm.subXDisp()
                    Frm.Pic1.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    Frm.IntDRAGMOVE = 0
                ElseIf Frm.IntDRAGMOVE > 2 And Args.Button = System.Windows.Forms.MouseButtons.Left And X < Frm.Xdiff * 1.6F And Frm.Hbar.Value - 1 >= Frm.Hbar.Minimum Then
                    Frm.Hbar.Value = Frm.Hbar.Value - 1
                    Frm.subXDisp()
                    Frm.Pic1.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    Frm.IntDRAGMOVE = 0
                ElseIf (Args.Button = System.Windows.Forms.MouseButtons.Left And X + Frm.Xdiff * 0.6F + Frm.Pic1.Left > Frm.Pic1.Right And Frm.Hbar.Value + Frm.Hbar.LargeChange <= Frm.Hbar.Maximum) Or (Args.Button = System.Windows.Forms.MouseButtons.Left And X < Frm.Xdiff * 1.6F And Frm.Hbar.Value - 1 >= Frm.Hbar.Minimum) Then
                    Frm.IntDRAGMOVE += 1S
                End If
            End If

            ' The Shift state is stored for later use and chk starts at 1 before any loop reuses
            ' it.
            TENAOSI.TeDDS.Shift = i
            chk = 1

            ' The column index is the floor of X over the cell width, e.g. X = 250 with Xdiff =
            ' 100 gives 2; a negative X is clamped to 0, but the row index below is not clamped
            ' here.
            Frm.curOptLesxM = CInt(Int(X / Frm.Xdiff))
            If Frm.curOptLesxM < 0 Then Frm.curOptLesxM = 0

            Frm.curOptLesyM = CInt(Int(Y / Frm.Ydiff))

            ' A drag is handled only when TeDDS has nonzero sCC and sLL and the left button alone
            ' is held.
            If (TeDDS.sCC <> 0 And TeDDS.sLL <> 0) And btn = 1 Then
                ' Nothing happens while the pointer stays in the starting cell, away from the
                ' right and bottom margins of Pic1, and within 10 pixels (|dx| + |dy|) of Xon/Yon;
                ' any other position starts the drag display.
                If (Frm.curOptLesxM = Frm.curOptLesxMS And Frm.curOptLesyM = Frm.curOptLesyMS And X <= Frm.Pic1.Width - Frm.Xdiff / 1.2 And Y <= Frm.Pic1.Height - Frm.Ydiff / 1.2) _
                    And System.Math.Abs(Frm.Xon - X) + System.Math.Abs(Frm.Yon - Y) <= 10 Then
                Else
                    TeachTeNaMode = 2   '範囲設定を無効にする。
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

                    ' gintSIKO is forced to 1 only for the sTeianGO call and then restored from
                    ' a1, so the global setting is unchanged afterwards.
                    a1 = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, Frm.AnnNo, Frm.AnnNo2)
                    gintSIKO = a1

                    ' Rows are painted into Pic1.Image through this Graphics, which is disposed
                    ' after the loop; the screen is updated only by the Refresh further down.
                    Dim g1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Frm.Pic1.Image)

                    ' For every column from 0 to XMAX, the source row and, when sSJ = 2, each row
                    ' listed in Sentaku(sJJ).CRLT is repainted with style 0, converted to a
                    ' visible row by subtracting Ystart - 1.
                    For a2 = 0 To Frm.XMAX

                        If (Frm._Option1_0.Checked = True) Then                         '先生表
                            Frm.Disp1(a2, TeDDS.sTT - Frm.Ystart + 1, 0, g1)
                            If TeDDS.sSJ = 2 Then
                                For a3 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Frm.Disp1(a2, Sentaku(TeDDS.sJJ).CRLT(a3).intT - Frm.Ystart + 1, 0, g1)
                                Next a3
                            End If
                        ElseIf (Frm._Option1_1.Checked = True) Then                         'ｸﾗｽ表
                            Frm.Disp1(a2, TeDDS.sCC - Frm.Ystart + 1, 0, g1)
                            If TeDDS.sSJ = 2 Then
                                For a3 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Frm.Disp1(a2, Sentaku(TeDDS.sJJ).CRLT(a3).intC - Frm.Ystart + 1, 0, g1)
                                Next a3
                            End If
                        ElseIf (Frm._Option1_2.Checked = True) Then                         '教室表
                            ' Room view rows are not room numbers, so the row is found by matching
                            ' sRR against vRoomNo(1, k) for k = 1 to vRoomNo(0, 0).
                            For chk = 1 To Frm.vRoomNo(0, 0)
                                If TeDDS.sRR = Frm.vRoomNo(1, chk) Then Frm.Disp1(a2, chk - Frm.Ystart + 1, 0, g1)
                            Next chk
                            If TeDDS.sSJ = 2 Then
                                For a3 = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    For chk = 1 To Frm.vRoomNo(0, 0)
                                        If Sentaku(TeDDS.sJJ).CRLT(a3).intR = Frm.vRoomNo(1, chk) Then Frm.Disp1(a2, chk - Frm.Ystart + 1, 0, g1) : Exit For
                                    Next chk
                                Next a3
                            End If
                            ' When gSPFlgDG is 5, every visible row of the column is also
                            ' repainted with the style that fRGuide returns for the dragged
                            ' lesson.
                            If gSPFlgDG = 5 Then
                                For a4 = 1 To Frm.YMAX
                                    Frm.Disp1(a2, a4, Frm.fRGuide(a2, a4, TeDDS.sSJ, TeDDS.sJJ), g1)
                                Next a4
                            End If
                        End If
                    Next a2
                    g1.Dispose()

                    ' CInt of a True comparison is -1, so iTT = curOptLesyM + Ystart - 1, e.g. row
                    ' 3 with Ystart 1 gives 3; the header row (0) gives 0.
                    iTT = (1 - Frm.curOptLesyM - Frm.Ystart) * CInt(Frm.curOptLesyM <> 0)
                    iCC = iTT
                    ' iRR is set only in room view and only for a row within vRoomNo; otherwise it
                    ' keeps its earlier value, 0 on this path.
                    If Frm._Option1_2.Checked And iTT >= 1 And iTT <= Frm.vRoomNo(0, 0) Then iRR = Frm.vRoomNo(1, iTT)
                    ' PictIcnDrg2 is shown when the row under the pointer differs from the source
                    ' in the key selected by sTC (sTT for 0, sCC for 1, sRR for 2); the later
                    ' branches compare against the key of the view option that is checked.
                    If (TeDDS.sTC = 0 And TeDDS.sTT <> iTT) Or (TeDDS.sTC = 1 And TeDDS.sCC <> iCC) Or (TeDDS.sTC = 2 And TeDDS.sRR <> iRR) Then
                        System.Windows.Forms.Cursor.Current = PictIcnDrg2
                    ElseIf TeDDS.sTC = 1 Or TeDDS.sTC = 0 Then
                        If (Frm._Option1_0.Checked And TeDDS.sTT <> iTT) Or (Frm._Option1_1.Checked And TeDDS.sCC <> iCC) Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    ElseIf TeDDS.sTC = 2 Then
                        If (Frm._Option1_2.Checked And TeDDS.sRR <> iRR) Or (Frm._Option1_1.Checked And TeDDS.sCC <> iCC) Or (Frm._Option1_0.Checked And TeDDS.sTT <> iTT) Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    ElseIf TeDDS.sTC = 9 Then
                        If (Frm._Option1_0.Checked And TeDDS.sTT <> iTT) Or (Frm._Option1_1.Checked And TeDDS.sCC <> iCC) Or (Frm._Option1_2.Checked And TeDDS.sRR <> iRR) Then
                            System.Windows.Forms.Cursor.Current = PictIcnDrg2
                        Else
                            System.Windows.Forms.Cursor.Current = PictIcnDrg
                        End If
                    Else
                        System.Windows.Forms.Cursor.Current = PictIcnDrg '教科書指導時のマウスポインタ
                    End If

                    ' After the cursor is set the picture is refreshed and the method returns, so
                    ' no tooltip is built during a drag.
                    Frm.Pic1.Refresh()
                    My.Application.DoEvents()
                    Frm.IsMoving = False
                    Exit Sub
                End If
            ElseIf Not (TeDDS.sCC <> 0 OrElse TeDDS.sTT <> 0) OrElse TeDDS.sTC = 2 Then
                If prin.gintOBIFLG <= 0 Then
                    My.Application.DoEvents()
                End If
            End If

            ' The column number (curOptLesxM + Xstart - 1, or 0 for the header column) is mapped
            ' through intNarabiD and intNarabiH to the iSC and iLL slot indexes used by every DDHH
            ' lookup below.
            iSC = intNarabiD((1 - Frm.curOptLesxM - Frm.Xstart) * CShort(Frm.curOptLesxM <> 0))
            iLL = intNarabiH((1 - Frm.curOptLesxM - Frm.Xstart) * CShort(Frm.curOptLesxM <> 0))

            iTT = (1 - Frm.curOptLesyM - Frm.Ystart) * CShort(Frm.curOptLesyM <> 0)

            ' The header row would give 0, so it is raised to 1 and the tooltip then describes the
            ' first row.
            If iTT < 1 Then iTT = 1

            iCC = iTT
            IB = iTT

            ' Tooltips are built only while no mouse button is held.
            If Args.Button = System.Windows.Forms.MouseButtons.None Then
                If Frm._Option1_0.Checked = True Then                       '先生表
                    If iTT <= gintTeach Then
                        ' cR adds the count of further entries in the cell, e.g. intNum(0) = 3
                        ' gives "、ほか 2", with the leading space that Str adds.
                        If InTeach(iTT).DDHH(iSC, iLL).intNum(0) > 1 Then cR = "、ほか" & Str(InTeach(iTT).DDHH(iSC, iLL).intNum(0) - 1) Else cR = ""  '200 8/4

                        ' An intHOPT(1) of 0 marks an empty slot: the tooltip is cleared, then the
                        ' header column shows the fstrTTOpt text and a slot whose iNM is 90 shows
                        ' a fixed message.
                        If InTeach2(iTT).DDHH(iSC, iLL).intHOPT(1) = 0 Then
                            Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            If iSC = 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, fstrTTOpt(iTT))  '制限の先生名のｵﾌﾟｼｮﾝ表示 
                            ElseIf Teach(iTT).iOPT.iNM(iSC, iLL) = 90 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生禁制") '20090622
                            End If
                        ElseIf InTeach2(iTT).DDHH(iSC, iLL).intHOPT(1) < 29 Then '2013/04/19 >31を変更 追加授業がある場合はstrTTOpt用いてはいけない
                            ' subiCTNSet receives mode 1 for the teacher view (3 for class and 4
                            ' for room below), and the tooltip reads iCC, iRR, iJ, iTT, IA and IC
                            ' as they are after this call.
                            Frm.subiCTNSet(InTeach(iTT).DDHH(iSC, iLL), InTeach2(iTT).DDHH(iSC, iLL), 1, iCC, iRR, iJ, iTT, IA, IC, IB) '2008/01/16
                            If IA > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Lesson(iJ).strName) & "、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                        Else
                            ' From 29 upward the slot is described through Sentaku(IC), with the
                            ' Lesson name in parentheses, and the tooltip appears only when IC is
                            ' positive.
                            Frm.subiCTNSet(InTeach(iTT).DDHH(iSC, iLL), InTeach2(iTT).DDHH(iSC, iLL), 1, iCC, iRR, iJ, iTT, IA, IC, IB) '2013/04/19
                            If IC > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Sentaku(IC).strName) & "(" & Trim(Lesson(iJ).strName) & ")、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                        End If
                    Else
                        Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                    End If
                ElseIf Frm._Option1_1.Checked = True Then                   'クラス表
                    ' The class view repeats the teacher logic with InClass data, and additionally
                    ' calls subSDisp for the teacher subiCTNSet left in iTT.
                    If iTT <= gintClass Then
                        If InClass(iCC).DDHH(iSC, iLL).intNum(0) > 1 Then cR = "、ほか" & Str(InClass(iCC).DDHH(iSC, iLL).intNum(0) - 1) Else cR = ""

                        If InClass2(iCC).DDHH(iSC, iLL).intHOPT(1) = 0 Then
                            Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            If iSC = 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, fstrCCOpt(iCC))  '制限の先生名のｵﾌﾟｼｮﾝ表示 
                            ElseIf Class_Renamed(iCC).iOPT.iNM(iSC, iLL) = 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "授業なし") '20090622
                            End If
                        ElseIf InClass2(iCC).DDHH(iSC, iLL).intHOPT(1) < 29 Then '2013/04/19 >31を変更 追加授業がある場合はstrCCOpt用いてはいけない
                            Frm.subiCTNSet(InClass(iCC).DDHH(iSC, iLL), InClass2(iCC).DDHH(iSC, iLL), 3, iCC, iRR, iJ, iTT, IA, IC, IB) '2008/01/16
                            If IA > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Lesson(iJ).strName) & "、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                            If iTT > 0 Then
                                Frm.subSDisp(iTT)   '特定先生のDBの表示 
                            End If
                        Else
                            Frm.subiCTNSet(InClass(iCC).DDHH(iSC, iLL), InClass2(iCC).DDHH(iSC, iLL), 3, iCC, iRR, iJ, iTT, IA, IC, IB) '2013/04/19
                            If IC > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Sentaku(IC).strName) & "(" & Trim(Lesson(iJ).strName) & ")、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                            If iTT > 0 Then
                                Frm.subSDisp(iTT)   '特定先生のDBの表示 '2008/01/16
                            End If
                        End If
                    Else
                        Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                    End If
                Else                                        '教室表
                    ' A row beyond the vRoomNo(0, 0) listed rooms has no room, so the method ends
                    ' without changing the tooltip.
                    If iTT > Frm.vRoomNo(0, 0) Then
                        Frm.IsMoving = False
                        Exit Sub
                    End If
                    iRR = Frm.vRoomNo(1, iTT)
                    ' vRoomNo(1, row) gives the room and vRoomNo(2, row) gives which entry slot of
                    ' that room's cell the row shows.
                    chk = Frm.vRoomNo(2, iTT)
                    If iRR <= gintRoom Then
                        If InRoom(iRR).DDHH(iSC, iLL).intNum(0) > 1 Then cR = "、ほか" & Str(InRoom(iRR).DDHH(iSC, iLL).intNum(0) - 1) Else cR = ""

                        ' Unlike the other views, subiCTNSet runs before the branch, and both
                        ' branches below overwrite its iCC, iRR, iJ and iTT.
                        Frm.subiCTNSet(InRoom(iRR).DDHH(iSC, iLL), InRoom2(iRR).DDHH(iSC, iLL), 4, iCC, iRR, iJ, iTT, IA, IC, IB) '2011/02/15
                        If InRoom2(iRR).DDHH(iSC, iLL).intHOPT(1) = 0 Then
                            Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            If iSC = 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, fstrRROpt(iRR))  '制限の先生名のｵﾌﾟｼｮﾝ表示 
                            ElseIf Room(iRR).iOPT.iNM(iSC, iLL) = 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "授業なし") '20090622ADD END
                            End If
                        ElseIf InRoom2(iRR).DDHH(iSC, iLL).intHOPT(chk) < 29 Then '2013/04/19 >31を変更 追加授業がある場合はstrRROpt用いてはいけない
                            ' For an ordinary entry the details come straight from JUGYO(IA).CRLT,
                            ' and IC is zeroed so that it reflects no Sentaku.
                            IA = InRoom(iRR).DDHH(iSC, iLL).intNum(chk)
                            iCC = JUGYO(IA).CRLT.intC
                            iRR = JUGYO(IA).CRLT.intR
                            iJ = JUGYO(IA).CRLT.intL
                            iTT = JUGYO(IA).CRLT.intT

                            IC = 0
                            If IA > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Lesson(iJ).strName) & "、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                            If iTT > 0 Then
                                Frm.subSDisp(iTT)   '特定先生のDBの表示
                            End If
                        Else
                            ' IC is the Sentaku number stored in the row's slot.
                            IC = InRoom(iRR).DDHH(iSC, iLL).intNum(chk)

                            Dim iCnt As Integer = chk
                            Dim cV As Integer = 0
                            Dim j As Integer
                            ' cV counts the slots up to chk that hold a different number, so iCnt
                            ' - cV is how many of those slots hold IC.
                            For j = 1 To chk
                                If InRoom(iRR).DDHH(iSC, iLL).intNum(j) <> IC Then cV += 1
                            Next j

                            '科目に入る教室数だけ入る教室の数をカウント。
                            'OR　最後に指定した教室を検索する
                            For j = 1 To Sentaku(IC).intCRLTMAX
                                ' While more than one slot holds IC and intJnum matches the
                                ' previous slot, each pass only lowers iCnt, e.g. chk = 3 with
                                ' three IC slots skips entries 1 and 2; after that an entry
                                ' matches when its room is iRR and its jFlg has "○" at position
                                ' intKnum(chk).
                                If (iCnt - cV) > 1 Then
                                    If InRoom2(iRR).DDHH(iSC, iLL).intJnum(chk) = InRoom2(iRR).DDHH(iSC, iLL).intJnum(chk - 1) Then  '前と同じ科目nの時
                                        iCnt -= 1     'INDEXを戻す
                                    ElseIf iRR = Sentaku(IC).CRLT(j).intR And Mid(Sentaku(IC).CRLT(j).jFlg, InRoom(iRR).DDHH(iSC, iLL).intKnum(chk), 1) = "○" Then
                                        Exit For
                                    End If
                                ElseIf iRR = Sentaku(IC).CRLT(j).intR And Mid(Sentaku(IC).CRLT(j).jFlg, InRoom(iRR).DDHH(iSC, iLL).intKnum(chk), 1) = "○" Then
                                    Exit For
                                End If
                            Next j

                            'INDEXを制限内に収める。
                            If j > Sentaku(IC).intCRLTMAX Then j = Sentaku(IC).intCRLTMAX

                            ' A For loop that ends without Exit For leaves j at intCRLTMAX + 1 (4
                            ' for three entries), so the clamp above falls back to the last entry
                            ' before these reads.
                            iCC = Sentaku(IC).CRLT(j).intC
                            iRR = Sentaku(IC).CRLT(j).intR
                            iJ = Sentaku(IC).CRLT(j).intL
                            iTT = Sentaku(IC).CRLT(j).intT
                            IA = 0
                            If IC > 0 Then
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "先生:" & Trim(Teach(iTT).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(iCC).strName) & "、科目:" & Trim(Sentaku(IC).strName) & "(" & Trim(Lesson(iJ).strName) & ")、教室:" & Trim(Room(iRR).strName) & cR)
                            Else
                                Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                            End If
                            If iTT > 0 Then
                                Frm.subSDisp(iTT)   '特定先生のDBの表示
                            End If
                        End If
                    Else
                        Frm.ToolTip1.SetToolTip(Frm.Pic1, "")
                    End If
                End If
            End If
            ' IsMoving is cleared at the end as on the earlier returns.
            Frm.IsMoving = False
        End Sub
    End Class
#End Region
End Class
