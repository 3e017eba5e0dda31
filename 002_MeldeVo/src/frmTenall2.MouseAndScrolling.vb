' Handles mouse, keyboard, slider and scroll-bar events for frmTenall2. Double-clicking an entry
' in Pic3 or a row in Pic1 opens a matching frmTeachS, frmClassS or frmRoomS child of mdi2010, or
' reuses one that is already open. Hovering over Pic3 shows a tooltip and redraws through
' subSDisp. The slider and scroll bars adjust XMAX, YMAX, Xstart and the bar values, then hand off
' to frmTenall2_Resize, Hbar_Change, Hbar2_Change or Vbar_Change. Several handlers return early
' until sFin is True, and hover handling pauses while TimerP is True. Static FLG flags keep a
' handler from re-entering itself while My.Application.DoEvents lets other events run.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Pic3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseDoubleClick
        ' Only the left button acts. The chosen entry is curOptLesxN + Nstart, and the guards stop
        ' when gintDAME is positive, gintNOKORI is 0, or the index falls outside 1 to
        ' NOKORI(0).intNum.
        Select Case eventArgs.Button
            Case System.Windows.Forms.MouseButtons.Left
                If 定義.gintDAME > 0 Then Exit Sub
                If gintNOKORI = 0 Then Exit Sub
                If curOptLesxN + Nstart < 1 Then Exit Sub
                If curOptLesxN + Nstart > NOKORI(0).intNum Then Exit Sub
                ' FLG is Static, so it survives between calls and makes a second double-click
                ' return at once while the first is still running; it is cleared near the end.
                Static FLG As Boolean
                If FLG Then Exit Sub
                FLG = 1
                Dim iLOOPNO, CNT As Integer
                Dim iCFLG, iRFLG, iTFLG As Integer
                Dim f As Object
                Dim xNN As Integer

                ' Example: with Nstart 10 and curOptLesxN 3, xNN is 13, so NOKORI(13) supplies the
                ' class, room and teacher numbers used below.
                xNN = curOptLesxN + Nstart
                Dim objTeach As New frmTeachS
                Dim objroom As New frmRoomS
                Dim objclass As New frmClassS
                iCFLG = 0 : iRFLG = 0 : iTFLG = 0
                ' With gintRENDO 1, class, room and teacher windows all follow the chosen entry;
                ' otherwise only the teacher window does.
                If gintRENDO = 1 Then
                    ' Load open form 
                    For Each f In mdi2010.MdiChildren
                        ' Forms named frmJyugyo, frmSJyugyo and frmLessonS match an empty branch,
                        ' so they are skipped rather than falling into a later test.
                        If f.Name = "frmJyugyo" Then
                        ElseIf f.Name = "frmSJyugyo" Then
                        ElseIf f.Name = "frmClassS" Then
                            ' The first frmClassS found is reused: it is restored, given the
                            ' entry's class in lblClass and repainted. A later frmClassS already
                            ' showing that same class is closed, so no second window shows it.
                            If iCFLG = 0 Then
                                f.Show()
                                f.WindowState = System.Windows.Forms.FormWindowState.Normal
                                f.BringToFront()
                                f.lblClass.Text = VB.Str(NOKORI(xNN).intC)
                                f.frmClassS_Paint(f)
                                iCFLG = 1
                            Else
                                If VB.Val(f.lblClass.Text) = NOKORI(xNN).intC Then
                                    f.Close()
                                End If
                            End If
                        ElseIf f.Name = "frmRoomS" Then
                            ' Room windows follow the same rule as class windows: reuse the first
                            ' one, and close any later one that already shows this room.
                            If iRFLG = 0 Then
                                f.Show()
                                f.WindowState = System.Windows.Forms.FormWindowState.Normal
                                f.BringToFront()
                                f.lblRoom.Text = VB.Str(NOKORI(xNN).intR)
                                f.frmRoomS_Paint(f)
                                iRFLG = 1
                            Else
                                If VB.Val(f.lblRoom.Text) = NOKORI(xNN).intR Then
                                    f.Close()
                                End If
                            End If
                        ElseIf f.Name = "frmLessonS" Then
                        ElseIf f.Name = "frmTeachS" Then
                            If iTFLG = 0 Then
                                f.Show()
                                ' The teacher is marked with iLock 1 before the reused window is
                                ' given the teacher number and repainted.
                                Teach(NOKORI(xNN).intT).iLock = 1
                                f.WindowState = System.Windows.Forms.FormWindowState.Normal
                                f.BringToFront()
                                f.LblTeach.Text = VB.Str(NOKORI(xNN).intT)
                                f.frmTeachS_Paint(f)
                                iTFLG = 1
                            Else
                                If VB.Val(f.LblTeach.Text) = NOKORI(xNN).intT Then
                                    f.Close()
                                End If
                            End If
                        End If
                    Next f
                    ' All three forms are constructed above, but each is shown only when no window
                    ' of its kind was found. The global number is set before Show, so it is in
                    ' place when the new window appears.
                    If iCFLG = 0 Then gintCNO = NOKORI(xNN).intC : objclass.Show() : objclass.BringToFront()
                    If iRFLG = 0 Then gintRNO = NOKORI(xNN).intR : objroom.Show() : objroom.BringToFront()
                    If iTFLG = 0 Then gintTNO = NOKORI(xNN).intT : 定義.Teach(gintTNO).iLock = 1 : objTeach.Show() : objTeach.BringToFront()
                Else   ' gintRENDO=0
                    ' Load open form 
                    For Each f In mdi2010.MdiChildren
                        If f.Name = "frmJyugyo" Then
                        ElseIf f.Name = "frmSJyugyo" Then
                        ElseIf f.Name = "frmClassS" Then
                        ElseIf f.Name = "frmRoomS" Then
                        ElseIf f.Name = "frmLessonS" Then
                        ElseIf f.Name = "frmTeachS" Then
                            If iTFLG = 0 Then
                                f.Show()
                                Teach(NOKORI(xNN).intT).iLock = 1
                                f.WindowState = System.Windows.Forms.FormWindowState.Normal
                                f.BringToFront()
                                f.LblTeach.Text = VB.Str(NOKORI(xNN).intT)
                                ' Unlike the gintRENDO 1 branch, gintTNO is also updated here when
                                ' an existing teacher window is reused.
                                gintTNO = NOKORI(xNN).intT
                                f.frmTeachS_Paint(f)
                                iTFLG = 1
                            Else
                                If VB.Val(f.LblTeach.Text) = NOKORI(xNN).intT Then
                                    f.Close()
                                End If
                            End If
                        End If
                    Next f
                    If iTFLG = 0 Then gintTNO = NOKORI(xNN).intT : 定義.Teach(gintTNO).iLock = 1 : objTeach.Show() : objTeach.BringToFront()
                End If
                ' Load open form 
                For Each f In mdi2010.MdiChildren
                    If f.Name = "frmTeachS" Then
                        If VB.Val(f.LblTeach.Text) = NOKORI(xNN).intT Then
                            f.BringToFront()
                        End If
                    End If
                Next f
                ' Clearing FLG lets the next double-click run.
                FLG = 0
                Pic3.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Opens the timetable of the double-clicked row's teacher (frmTeachS), class (frmClassS) or
    ''' room (frmRoomS), or brings forward a window already showing it.
    ''' </summary>
    Private Sub Pic1_MouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDoubleClick
        Dim f As Object
        ' The row comes from the click height divided by the row height Ydiff, and row 0 is
        ' ignored. Example: Y 95 with Ydiff 20 gives L 4, and with Ystart 6 it becomes item 4 + 6
        ' - 1 = 9.
        Dim L As Integer = Int(eventArgs.Y / Ydiff)
        If L = 0 Then Exit Sub
        L = L + Ystart - 1
        ' _Option1_0 selects teachers, _Option1_1 classes, and otherwise rooms. Each branch stops
        ' when the item number is past the count for that kind.
        If _Option1_0.Checked = True Then
            If L > gintTeach Then Exit Sub
            For Each f In mdi2010.MdiChildren
                If f.Name = "frmTeachS" AndAlso VB.Val(f.LblTeach.Text) = L Then f.BringToFront() : Exit Sub
            Next f
            gintTNO = L : 定義.Teach(L).iLock = 1
            Dim objTeach As New frmTeachS
            objTeach.Show()
        ElseIf _Option1_1.Checked = True Then
            If L > gintClass Then Exit Sub
            For Each f In mdi2010.MdiChildren
                If f.Name = "frmClassS" AndAlso VB.Val(f.lblClass.Text) = L Then f.BringToFront() : Exit Sub
            Next f
            ' Classes are marked with iLock 11, where teachers get iLock 1.
            gintCNO = L : 定義.Class_Renamed(L).iLock = 11
            Dim objclass As New frmClassS
            objclass.Show()
        Else
            ' For rooms, the row is checked against vRoomNo(0, 0) and then translated through
            ' vRoomNo(1, L). Both the window match and gintRNO use the translated number.
            If L > vRoomNo(0, 0) Then Exit Sub
            L = vRoomNo(1, L)
            For Each f In mdi2010.MdiChildren
                If f.Name = "frmRoomS" AndAlso VB.Val(f.lblRoom.Text) = L Then f.BringToFront() : Exit Sub
            Next f
            gintRNO = L
            Dim objroom As New frmRoomS
            objroom.Show()
        End If
    End Sub
    Private Sub Pic3_MouseMove(ByVal eventSender As System.Object, _
                               ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseMove
        Dim CNT As Integer
        Dim CCC As Integer
        Dim sTT, sCC, sLL, sTC, sRR, sKULT, sKCUR As Integer
        ' Nothing happens while TimerP is True; MeDeactivation sets it and MeActivation clears it.
        If TimerP Then Exit Sub
        ' Button and Shift come from the static Control.MouseButtons and ModifierKeys, scaled by
        ' integer division. A held left button (MouseButtons.Left, &H100000) gives Button 1, which
        ' the TeDDS test below compares against.
        Dim Button As Integer = System.Windows.Forms.Control.MouseButtons \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Static FLG As Boolean = False
        Dim iGrpIdx As Integer ''   090509


        If FLG Then Exit Sub
        FLG = 1

        ' Pic3 captures the mouse only while the pointer is strictly inside it and gintDAME is not
        ' 1. Leaving Pic3 releases capture, resets FLG and exits.
        If X > 0 And X < Pic3.Width And Y > 0 And Y < Pic3.Height And gintDAME <> 1 Then
            Pic3.Capture = True
        Else
            Pic3.Capture = False
            FLG = 0
            Exit Sub
        End If
        ' Capture is dropped when this form is not the active MDI child, but the tooltip is still
        ' computed.
        If Me Is mdi2010.ActiveMdiChild Then
        Else
            Pic3.Capture = False
        End If
        If Me.Enabled = 0 Then FLG = 0 : Exit Sub
        If gintDAME = 1 Then FLG = 0 : Exit Sub
        If X > 0 And Y > 0 Then
        Else
            ToolTip1.SetToolTip(Pic3, "")
            FLG = 0
            Exit Sub
        End If

        If Pic1.Image Is Nothing Then
            FLG = 0
            Exit Sub
        End If

        ' A held left button with TeDDS class and lesson set leaves TeDDS as it is. When TeDDS has
        ' neither class nor teacher, its sTC field is cleared too.
        If TeDDS.sCC <> 0 AndAlso TeDDS.sLL <> 0 AndAlso Button = 1 Then
        ElseIf TeDDS.sCC = 0 And TeDDS.sTT = 0 Then
            TeDDS.sCC = 0 : TeDDS.sTT = 0 : TeDDS.sTC = 0
        End If

        Dim Jigen As Integer

        Dim X座標 As Integer
        ' The column is X divided by one column's width, Pic3.Width / iNokoriDisp. Example: width
        ' 600 with iNokoriDisp 12 gives 50 per column, so X 130 is column 2 and the entry is
        ' NOKORI(Nstart + 2).
        X座標 = CInt(Int(X / (Pic3.Width / iNokoriDisp)))   '       //横表のCNT値を求める
        If (Nstart + X座標) > NOKORI(0).intNum Then     '       //最終行以降なら
            ToolTip1.SetToolTip(Pic3, "")
            FLG = 0
            Exit Sub
        End If
        Jigen = Nstart + X座標
        Dim sTT2, sCC2, sLL2, sRR2 As Integer

        sTT = NOKORI(Jigen).intT   ' teach
        sCC = NOKORI(Jigen).intC   ' class
        sLL = NOKORI(Jigen).intL   ' lesson
        sRR = NOKORI(Jigen).intR   '　room
        ' The entry's intNum is the Sentaku index used when Ktype is 1.
        sKCUR = NOKORI(Jigen).intNum

        ' Entries with Ktype 1 show the Sentaku name with the Lesson name in parentheses; all
        ' other entries show the Lesson name alone.
        If NOKORI(Jigen).Ktype <> 1 Then
            ToolTip1.SetToolTip(Pic3, _
              "先生:" & Trim(Teach(sTT).strName) & _
              "、ｸﾗｽ:" & Trim(Class_Renamed(sCC).strName) & _
              "、科目:" & Trim(Lesson(sLL).strName) & _
              "、教室:" & Trim(Room(sRR).strName))
        Else
            ToolTip1.SetToolTip(Pic3, _
               "先生:" & Trim(Teach(sTT).strName) & _
               "、ｸﾗｽ:" & Trim(Class_Renamed(sCC).strName) & _
               "、科目:" & Trim(Sentaku(sKCUR).strName) & _
               "(" & Trim(Lesson(sLL).strName) & ")" & _
               "、教室:" & Trim(Room(sRR).strName))
        End If

        ' subSDisp gets the hovered entry's class when _Option1_0 is checked, and its teacher
        ' otherwise.
        If _Option1_0.Checked = True Then
            subSDisp(sCC)
        Else
            subSDisp(sTT)
        End If

        My.Application.DoEvents()
        FLG = 0
    End Sub
    Private Sub PictIcon_KeyPress(ByRef KeyAscii As Integer)
        ' Esc (27) sets gintCHUDAN to 1 only while gintDAME is 1; every other key is ignored.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub

    Private Sub PictIcon2_KeyPress(ByRef KeyAscii As Integer)
        ' Same Esc handling as PictIcon_KeyPress, for the second icon.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub

    Private Sub Slider1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Slider1.ValueChanged
        Dim CNT, I As Integer
        Dim YYY As Integer
        Dim sTT, sCC, sLL, sTC, sRR, sKULT, sKCUR As Integer
        Dim NOTFLG As Integer
        If Not sFin Then Exit Sub ' Done Flag
        ' HFLGP holds the previous slider value, so the direction of movement can be seen; it
        ' starts at 1.
        Static HFLGP As Integer = 1
        If Slider1.Enabled Then
            ' A higher slider value narrows XMAX by 2, but only while XMAX is above 3. A lower
            ' value widens it by 2, or by 1 when only one more fits, and never past Narabi.
            ' Example: Narabi 10 and XMAX 9 gives 10.
            If Slider1.Value > HFLGP Then
                If XMAX > 3 Then
                    XMAX = XMAX - 2
                End If
            Else
                If XMAX + 2 <= Narabi Then
                    XMAX = XMAX + 2
                Else
                    If XMAX + 1 <= Narabi Then
                        XMAX = XMAX + 1
                    End If
                End If
            End If
            ' YMAX runs opposite to the slider. With Minimum 1 and Maximum 10, value 3 gives YMAX
            ' 10 - 3 + 1 = 8.
            YMAX = Slider1.Maximum - Slider1.Value + Slider1.Minimum
            If Slider1.Enabled = 0 Then Exit Sub
            ' When fewer than Narabi columns fit, BSFLG and iYOKOFLG are turned off. Both flags
            ' are then stored through SaveSetting under the "SIZE" & sAA section.
            If XMAX < Narabi Then
                BSFLG = False
                iYOKOFLG = 0   ' No print column title
            End If
            SaveSetting(gconstRegName, "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))   ''   2010/07
            SaveSetting(gconstRegName, "SIZE" & sAA, "BSFLG", CStr(BSFLG))      '''   2010/06
            ' If the visible columns would run past the last one, Xstart is pulled back so the
            ' last XMAX columns show. Example: Narabi 20 and XMAX 6 gives Xstart 15, and Hbar is
            ' moved to match.
            If Xstart + XMAX > Narabi Then
                If XMAX <= Narabi Then
                    frmTenall2_Resize(Me, New System.EventArgs())
                    Xstart = Narabi - XMAX + 1
                    Hbar.Value = Xstart
                End If
            End If
            frmTenall2_Resize(Me, New System.EventArgs())
        End If
        ' The value is recorded after the adjustment, so the next change is compared against it.
        HFLGP = Slider1.Value
    End Sub
    Private Sub Vbar_Change(ByVal newScrollValue As Integer)
        subYDisp()
    End Sub

    Private Sub Vbar_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        ' A drop on Vbar clears the class and teacher held in TeDDS.
        TeDDS.sCC = 0 : TeDDS.sTT = 0
    End Sub
    Private Sub Vbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        ' The key gets the same Esc check as the icons, and the character is written back to the
        ' event. KeyAscii 0 marks it as handled.
        Dim KeyAscii As Integer = VB.Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub
    Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar.Scroll
    End Sub
    Private Sub Hbar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hbar.ValueChanged
        ' Changes are ignored until sFin is True. Otherwise the columns are updated through
        ' Hbar_Change and Pic1 is repainted at once.
        If Not sFin Then Exit Sub ' Done Flag
        Hbar_Change(Hbar.Value)
        Pic1.Refresh()
        My.Application.DoEvents()
    End Sub
    Private Sub Hbar2_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar2.Scroll
        ' Hbar2_Change receives eventArgs.NewValue, which during a scroll may differ from
        ' Hbar2.Value.
        If Not sFin Then Exit Sub ' Done Flag
        Hbar2_Change(eventArgs.NewValue)
    End Sub
    Private Sub Vbar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Vbar.ValueChanged
        ' Value changes are ignored until sFin is True, then handed to Vbar_Change, which calls
        ' subYDisp.
        If Not sFin Then Exit Sub ' Done Flag
        Vbar_Change(Vbar.Value)
        My.Application.DoEvents()
    End Sub

    Private Sub frmTenall2_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ' One wheel notch has Delta 120, so Delta / -120 is -1 per notch up and +1 per notch down.
        ' The full step is taken when the result stays above 0 and a page of LargeChange still
        ' fits under Maximum. Otherwise Value goes up by 1 if a page still fits; if not, nothing
        ' happens.
        If (Vbar.Value + e.Delta / -120 > 0) AndAlso (Vbar.Value + Vbar.LargeChange + e.Delta / -120 <= Vbar.Maximum) AndAlso (Vbar.Value + e.Delta / -120 <= Vbar.Maximum) Then
            Dim newScrollValue As Integer
            With Vbar
                .Value += e.Delta / -120
            End With
        ElseIf (Vbar.Value + e.Delta / -120 > 0) AndAlso (Vbar.Value + Vbar.LargeChange <= Vbar.Maximum) AndAlso (Vbar.Value + 1 <= Vbar.Maximum) Then
            '' e.delta <0 dwon, e.delta > 1 up
            Vbar.Value += 1
        Else
            Exit Sub
        End If
        ' Setting Value already raises Vbar_ValueChanged, which calls Vbar_Change only when sFin
        ' is True. The call here runs regardless of sFin.
        Vbar_Change(Vbar.Value)
        Pic1.Refresh()
        My.Application.DoEvents()
    End Sub
    Private Sub frmTenall2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' After the form first appears, ReDesigner runs, Pic1 capture is released and enabled, and
        ' focus goes to _Com1_0.
        ReDesigner()
        Refresh()
        Pic1.Capture = False
        Pic1.Enabled = True
        _Com1_0.Focus()
    End Sub

    Public Sub MeDeactivation()
        ' Public, so other code can pause hover handling in Pic3_MouseMove through TimerP;
        ' MeActivation resumes it.
        TimerP = True
    End Sub

    Public Sub MeActivation()
        TimerP = False
    End Sub
    Private Sub Hbar2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hbar2.ValueChanged
        ' Unlike Hbar2_Scroll, this path calls Hbar2_Change without checking sFin.
        Hbar2_Change(Hbar2.Value)
    End Sub
    Private Sub Option2_Mousedown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown
        My.Application.DoEvents()
        Static FLG As Boolean = False
        ' MouseDown, MouseUp and MouseClick on the four _Option2 buttons share one rule. An event
        ' with Clicks 2, or one arriving while the handler's own FLG is set during DoEvents, goes
        ' to Option2_DoubleClick.
        If FLG = True Or e.Clicks = 2 Then
            Call Option2_DoubleClick(CObj(sender), e) : FLG = False
            Exit Sub
        End If
        FLG = True
        My.Application.DoEvents()
        FLG = False
    End Sub
    Private Sub Option2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp
        Static FLG As Boolean = False
        If FLG = True Or e.Clicks = 2 Then
            Call Option2_DoubleClick(CObj(sender), e) : FLG = False
            Exit Sub
        End If
        FLG = True
        My.Application.DoEvents()
        FLG = False
    End Sub
    Private Sub Option2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick
        Static FLG As Boolean = False
        If FLG = True Or e.Clicks = 2 Then
            Call Option2_DoubleClick(CObj(sender), e) : FLG = False
            Exit Sub
        End If
        FLG = True
        My.Application.DoEvents()
        FLG = False
    End Sub
    Private Sub frmTenall2_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
    End Sub
    Private Sub frmTenall2_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub
End Class
