' Handles a double-click on Pic1 by finding the timetable cell named by the current cursor
' position and opening or refreshing the MDI child windows for the numbers stored in that cell.
' The cursor offsets curOptLesx and curOptLesy are turned into a column position, read through
' intNarabiD and intNarabiH, and a row index into TenatblVI. The row's crltV picks which of the
' InTeach, InClass, InRoom or InLesson tables is read, and the cell yields either a JUGYO entry or
' a Sentaku group, from which the four numbers xxc, xxr, xxl and xxt are taken. When gintRENDO is
' 1, the frmClassS, frmRoomS, frmLessonS and frmTeachS children are all pointed at those numbers;
' otherwise only the one kind matching crltV is pointed at the row's own crltNumV. Each reused or
' new window sets iLock to 1 on the matching Class_Renamed, Room, Lesson or Teach entry, and
' Option Strict Off is what allows the late-bound calls on the MdiChildren items.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Kept at form level so its value lasts between events; Pic1_DoubleClick below sets it and
    ''' clears it.
    ''' </summary>
    Private pic1DoubleClickRunning As Boolean

    Private Sub Pic1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Pic1.DoubleClick
        Dim KK1 As Integer
        Dim iIdx As Integer
        Dim xxc As Integer
        Dim xxr As Integer
        Dim xxl As Integer
        Dim xxt As Integer
        Dim rr As Integer
        Dim CC As Integer
        Dim jjj As Integer
        Dim i As Integer

        Dim gClassNo As Integer = eventSender.Tag

        On Error GoTo treError

        ' Leaves before pic1DoubleClickRunning is set, so this exit cannot leave the guard stuck.
        If gintDAME > 0 Then Exit Sub

        ' Runs before the pic1DoubleClickRunning guard, so it also runs for a double-click that is then ignored.
        Call sTeTCRTClear(TeDDS) '2011/02/10 ADD

        xxc = 1

        ' pic1DoubleClickRunning blocks a second double-click while this one runs. The handler below resumes rather
        ' than exiting, so pic1DoubleClickRunning = False at the end is still reached after any error other than 7.
        If pic1DoubleClickRunning = True Then Exit Sub
        pic1DoubleClickRunning = True

        Err.Clear()

        ' Both the row and the column come from the current cursor values curOptLesx and
        ' curOptLesy, not from the mouse position in eventArgs.
        xxc = curOptLesx
        xxr = curOptLesy
        ' -(xxc <> 0) is 1 when xxc is nonzero and 0 when it is zero, since True is -1, so the
        ' index is 1 - xxc - Xstart, or 0 when xxc is 0. For example, xxc = -2 and Xstart = 0 give
        ' 3. The same index reads both intNarabiD and intNarabiH, which supply the rr and CC
        ' subscripts of DDHH.
        rr = intNarabiD(CInt((1 - xxc - Xstart) * -(xxc <> 0)))
        CC = intNarabiH(CInt((1 - xxc - Xstart) * -(xxc <> 0)))
        ' Same rule for the row: xxr = -4 with Ystart = 0 gives TenatblVI row 5, and xxr = 0 gives
        ' row 0.
        iIdx = CInt((1 - xxr - Ystart) * -(xxr <> 0))
        ' KK1 keeps the row index while iIdx is reused during the cell lookup.
        KK1 = iIdx '2010/11/19 ADD

        ' Rows 0 and TenatblVICnt are excluded. If the row is out of range, or if crltV is not 1
        ' to 4, xxc and xxr still hold curOptLesx and curOptLesy and xxl and xxt stay 0. Those are
        ' the values the linked branch below then acts on.
        If iIdx > 0 And iIdx < TenatblVICnt Then
            ' crltV chooses the table family read for cell (rr, CC): 4 reads InTeach, 1 reads
            ' InClass, 2 reads InRoom and 3 reads InLesson, each keyed by the row's crltNumV.
            Select Case TenatblVI(iIdx).crltV
                Case 4
                    xxt = TenatblVI(iIdx).crltNumV

                    ' An intHOPT(1) below 29 marks the cell as a single JUGYO entry, whose CRLT
                    ' gives all four numbers. A value of 29 or more marks a Sentaku group, and the
                    ' four numbers are read from its first CRLT entry. The test reads InTeach2,
                    ' while the entry number is read from InTeach.
                    If InTeach2(xxt).DDHH(rr, CC).intHOPT(1) < 29 Then '2015/09/10 CHG
                        ' From here until the lookup ends iIdx is a JUGYO index, not a row index.
                        ' It is set back to the row index before the windows are handled.
                        iIdx = InTeach(xxt).DDHH(rr, CC).intNum(1)
                        xxc = JUGYO(iIdx).CRLT.intC
                        xxr = JUGYO(iIdx).CRLT.intR
                        xxl = JUGYO(iIdx).CRLT.intL
                        xxt = JUGYO(iIdx).CRLT.intT
                        ' iSS is not local, so it keeps the chosen Sentaku group after this
                        ' handler returns; 0 records that the cell held a JUGYO entry.
                        iSS = 0
                    Else
                        iSS = InTeach(xxt).DDHH(rr, CC).intNum(1)
                        xxc = Sentaku(iSS).CRLT(1).intC
                        xxr = Sentaku(iSS).CRLT(1).intR
                        xxl = Sentaku(iSS).CRLT(1).intL
                        xxt = Sentaku(iSS).CRLT(1).intT
                        iIdx = 0
                    End If

                Case 1
                    xxc = TenatblVI(iIdx).crltNumV

                    If InClass2(xxc).DDHH(rr, CC).intHOPT(1) < 29 Then '2015/09/10 CHG
                        iIdx = InClass(xxc).DDHH(rr, CC).intNum(1)
                        xxc = JUGYO(iIdx).CRLT.intC
                        xxr = JUGYO(iIdx).CRLT.intR
                        xxl = JUGYO(iIdx).CRLT.intL
                        xxt = JUGYO(iIdx).CRLT.intT
                        iSS = 0
                    Else
                        iSS = InClass(xxc).DDHH(rr, CC).intNum(1)
                        xxc = Sentaku(iSS).CRLT(1).intC
                        xxr = Sentaku(iSS).CRLT(1).intR
                        xxl = Sentaku(iSS).CRLT(1).intL
                        xxt = Sentaku(iSS).CRLT(1).intT
                        iIdx = 0
                    End If

                Case 2
                    ' xxc first acts as the slot subscript of intHOPT, intNum and intKnum and is
                    ' fixed at 1 here. It is overwritten with the class number later.
                    xxr = TenatblVI(iIdx).crltNumV : xxc = 1
                    If InRoom2(xxr).DDHH(rr, CC).intHOPT(xxc) < 29 Then
                        iIdx = InRoom(xxr).DDHH(rr, CC).intNum(xxc)
                        xxc = JUGYO(iIdx).CRLT.intC
                        xxr = JUGYO(iIdx).CRLT.intR
                        xxl = JUGYO(iIdx).CRLT.intL
                        xxt = JUGYO(iIdx).CRLT.intT
                        iSS = 0
                    Else
                        iSS = InRoom(xxr).DDHH(rr, CC).intNum(xxc)

                        ' With xxc at 1 this loop runs once, and because intNum(1) was just stored
                        ' in iSS, it always ends with jjj = 1.
                        For jjj = xxc To 1 Step -1
                            If InRoom(xxr).DDHH(rr, CC).intNum(jjj) = iSS Then
                                Exit For
                            End If
                        Next jjj

                        ' Looks through the group's CRLT entries from jjj onward for the first
                        ' whose room equals xxr and whose jFlg has ○ at position intKnum(xxc).
                        ' While xxc is 1 only the Else branch below is taken. Mid needs that
                        ' position to be at least 1.
                        For i = jjj To Sentaku(iSS).intCRLTMAX
                            If xxc > 1 Then
                                If InRoom2(xxr).DDHH(rr, CC).intJnum(xxc) = InRoom2(xxr).DDHH(rr, CC).intJnum(xxc - 1) Then
                                Else
                                    If xxr = Sentaku(iSS).CRLT(i).intR And Mid(Sentaku(iSS).CRLT(i).jFlg, InRoom(xxr).DDHH(rr, CC).intKnum(xxc), 1) = "○" Then
                                        Exit For
                                    End If
                                End If
                            Else
                                If xxr = Sentaku(iSS).CRLT(i).intR And Mid(Sentaku(iSS).CRLT(i).jFlg, InRoom(xxr).DDHH(rr, CC).intKnum(xxc), 1) = "○" Then
                                    Exit For
                                End If
                            End If
                        Next i

                        ' When nothing matched, the loop leaves i at intCRLTMAX + 1, so the search
                        ' falls back to the last entry. For example, with intCRLTMAX = 3, a search
                        ' with no match reads CRLT(3).
                        If i > Sentaku(iSS).intCRLTMAX Then
                            i = Sentaku(iSS).intCRLTMAX
                        End If

                        ' Class, teacher and room come from the matched entry i, while lesson
                        ' comes from entry 1.
                        xxc = Sentaku(iSS).CRLT(i).intC
                        xxr = Sentaku(iSS).CRLT(i).intR
                        xxl = Sentaku(iSS).CRLT(1).intL
                        xxt = Sentaku(iSS).CRLT(i).intT
                        iIdx = 0
                    End If

                Case 3
                    xxl = TenatblVI(iIdx).crltNumV
                    If InLesson2(xxl).DDHH(rr, CC).intHOPT(1) < 29 Then '2015/09/10 CHG
                        iIdx = InLesson(xxl).DDHH(rr, CC).intNum(1)
                        xxc = JUGYO(iIdx).CRLT.intC
                        xxr = JUGYO(iIdx).CRLT.intR
                        xxl = JUGYO(iIdx).CRLT.intL
                        xxt = JUGYO(iIdx).CRLT.intT
                        iSS = 0
                    Else
                        iSS = InLesson(xxl).DDHH(rr, CC).intNum(1)
                        xxc = Sentaku(iSS).CRLT(1).intC
                        xxr = Sentaku(iSS).CRLT(1).intR
                        xxl = Sentaku(iSS).CRLT(1).intL
                        xxt = Sentaku(iSS).CRLT(1).intT
                        iIdx = 0
                    End If
            End Select

        End If
        ' Without this, the Sentaku paths would leave iIdx at 0 and the ElseIf iIdx > 0 branch
        ' would do nothing.
        iIdx = KK1

        ' Each flag becomes 1 once a child window of that kind has been reused. After that, later
        ' windows of the same kind are only checked as duplicates, and no new window of that kind
        ' is opened.
        Dim bClass As Integer = 0
        Dim bRoom As Integer = 0
        Dim bTeach As Integer = 0
        Dim bLesson As Integer = 0

        ' A new instance of each window is built on every double-click. Each one is shown only
        ' when no existing child of its kind was reused and its number is above 0.
        Dim fClass As New frmClassS()
        Dim fRoom As New frmRoomS()
        Dim fTeach As New frmTeachS()
        Dim fLesson As New frmLessonS()

        Dim aa2019FORM As Object

        ' Linked mode: all four window kinds follow the numbers found in the cell.
        If gintRENDO = 1 Then

            ' Children are matched by Name; frmJyugyo and frmSJyugyo windows are passed over
            ' unchanged.
            For Each aa2019FORM In mdi2019.MdiChildren

                If aa2019FORM.Name = "frmJyugyo" Then
                    GoTo NextFOR2
                End If

                If aa2019FORM.Name = "frmSJyugyo" Then
                    GoTo NextFOR2
                End If

                '授業検討フォームの場合
                If aa2019FORM.Name = "frmClassS" Then
                    ' Only the first frmClassS child is retargeted to xxc. It is shown, restored
                    ' by WindowState 0, brought forward, labelled and repainted. Any later
                    ' frmClassS whose label already reads xxc is closed, so one window remains per
                    ' number, while windows showing other numbers stay open.
                    If xxc > 0 Then
                        If bClass = 0 Then
                            Class_Renamed(xxc).iLock = 1
                            aa2019FORM.Show()
                            aa2019FORM.WindowState = 0
                            aa2019FORM.BringToFront()

                            With aa2019FORM.lblClass
                                ' Str puts a leading space before a positive number, so 5 becomes
                                ' " 5". Val in the duplicate check ignores that space, so the
                                ' comparison still matches.
                                .Text = Str(xxc)
                            End With
                            ' The form's Paint routine is called directly with the form itself as
                            ' argument, so the window redraws for the new number at once.
                            aa2019FORM.frmClassS_Paint(aa2019FORM)
                            bClass = 1
                        Else

                            If Val(aa2019FORM.lblClass.Text) = xxc Then
                                aa2019FORM.Close()
                            End If
                        End If
                    End If
                    GoTo NextFOR2
                End If


                '教室検討フォームの場合
                If aa2019FORM.Name = "frmRoomS" Then
                    If xxr > 0 Then
                        If bRoom = 0 Then
                            Room(xxr).iLock = 1
                            aa2019FORM.Show()
                            aa2019FORM.WindowState = 0
                            aa2019FORM.BringToFront()


                            With aa2019FORM.lblRoom
                                .Text = Str(xxr)
                            End With

                            aa2019FORM.frmRoomS_Paint(aa2019FORM)
                            bRoom = 1
                        Else
                            If Val(aa2019FORM.lblRoom.Text) = xxr Then
                                aa2019FORM.Close()
                            End If
                        End If
                    End If
                    GoTo NextFOR2
                End If

                '講座検討フォームの場合
                If aa2019FORM.Name = "frmLessonS" Then
                    If xxl > 0 Then
                        If bLesson = 0 Then
                            Lesson(xxl).iLock = 1
                            aa2019FORM.Show()
                            aa2019FORM.WindowState = 0
                            aa2019FORM.BringToFront()

                            With aa2019FORM.lblLesson
                                .Text = Str(xxl)
                            End With

                            aa2019FORM.frmLessonS_Paint(aa2019FORM)
                            bLesson = 1
                        Else
                            If Val(aa2019FORM.lblLesson.Text) = xxl Then
                                aa2019FORM.Close()
                            End If
                        End If
                    End If
                    GoTo NextFOR2
                End If

                '教師検討フォームの場合
                If aa2019FORM.Name = "frmTeachS" Then
                    If xxt > 0 Then
                        If bTeach = 0 Then
                            ' In this branch Show runs before iLock is set, the reverse order of
                            ' the class, room and lesson branches.
                            aa2019FORM.Show()
                            Teach(xxt).iLock = 1
                            aa2019FORM.WindowState = 0
                            aa2019FORM.BringToFront()

                            With aa2019FORM.LblTeach
                                .Text = Str(xxt)
                            End With

                            aa2019FORM.frmTeachS_Paint(aa2019FORM)
                            bTeach = 1
                        Else
                            If Val(aa2019FORM.LblTeach.Text) = xxt Then
                                aa2019FORM.Close()
                            End If
                        End If
                    End If
                    GoTo NextFOR2
                End If
NextFOR2:

            Next

            ' Runs only when no frmClassS child was found. The number goes into gintCNO instead of
            ' a label, and both it and iLock are set before Show is called on the new window.
            If bClass = 0 And xxc > 0 Then
                gintCNO = xxc
                Class_Renamed(xxc).iLock = 1
                fClass.Show()
                fClass.BringToFront()
            End If

            If bRoom = 0 And xxr > 0 Then
                gintRNO = xxr
                Room(gintRNO).iLock = 1
                fRoom.Show()
                fRoom.BringToFront()
            End If

            If bTeach = 0 And xxt > 0 Then
                gintTNO = xxt
                Teach(gintTNO).iLock = 1
                fTeach.Show()
                fTeach.BringToFront()
            End If

            ' Same pattern as the other three kinds: the global number and iLock are set before
            ' the new window's Show.
            If bLesson = 0 And xxl > 0 Then
                gintLNO = xxl
                Lesson(gintLNO).iLock = 1
                fLesson.Show()
                fLesson.BringToFront()
            End If

        ElseIf iIdx > 0 Then
            ' Without linking, only the window kind matching the row's crltV is handled, and its
            ' number is the row's own crltNumV rather than the value looked up from the cell.
            ' crltV 0 is treated like 3, and any value outside 0 to 4 opens nothing.
            Select Case TenatblVI(iIdx).crltV
                Case 4
                    xxt = TenatblVI(iIdx).crltNumV
                    ' Every other window kind is skipped, so in this case only frmTeachS children
                    ' are touched.
                    For Each aa2019FORM In mdi2019.MdiChildren

                        If aa2019FORM.Name = "frmJyugyo" Then
                            GoTo NextFOR3
                        End If

                        If aa2019FORM.Name = "frmSJyugyo" Then
                            GoTo NextFOR3
                        End If

                        If aa2019FORM.Name = "frmClassS" Then
                            GoTo NextFOR3
                        End If

                        If aa2019FORM.Name = "frmRoomS" Then
                            GoTo NextFOR3
                        End If

                        If aa2019FORM.Name = "frmLessonS" Then
                            GoTo NextFOR3
                        End If


                        If aa2019FORM.Name = "frmTeachS" Then
                            If xxt > 0 Then
                                If bTeach = 0 Then
                                    aa2019FORM.Show()
                                    Teach(xxt).iLock = 1
                                    aa2019FORM.WindowState = 0
                                    aa2019FORM.BringToFront()

                                    With aa2019FORM.LblTeach
                                        .Text = Str(xxt)
                                    End With

                                    aa2019FORM.frmTeachS_Paint(aa2019FORM)
                                    bTeach = 1
                                Else
                                    If Val(aa2019FORM.LblTeach.Text) = xxt Then
                                        aa2019FORM.Close()
                                    End If
                                End If
                            End If
                        End If
NextFOR3:
                    Next

                    If bTeach = 0 And xxt > 0 Then
                        gintTNO = xxt
                        Teach(gintTNO).iLock = 1
                        fTeach.Show()
                        fTeach.BringToFront()
                    End If
                Case 1
                    xxc = TenatblVI(iIdx).crltNumV

                    For Each aa2019FORM In mdi2019.MdiChildren

                        If aa2019FORM.Name = "frmJyugyo" Then
                            GoTo NextFOR4
                        End If

                        If aa2019FORM.Name = "frmSJyugyo" Then
                            GoTo NextFOR4
                        End If

                        If aa2019FORM.Name = "frmTeachS" Then
                            GoTo NextFOR4
                        End If

                        If aa2019FORM.Name = "frmRoomS" Then
                            GoTo NextFOR4
                        End If

                        If aa2019FORM.Name = "frmLessonS" Then
                            GoTo NextFOR4
                        End If

                        '授業検討フォームの場合
                        If aa2019FORM.Name = "frmClassS" Then
                            If xxc > 0 Then
                                If bClass = 0 Then
                                    aa2019FORM.Show()
                                    Class_Renamed(xxc).iLock = 1
                                    aa2019FORM.WindowState = 0
                                    aa2019FORM.BringToFront()

                                    With aa2019FORM.lblClass
                                        .Text = Str(xxc)
                                    End With

                                    aa2019FORM.frmClassS_Paint(aa2019FORM)
                                    bClass = 1
                                Else
                                    If Val(aa2019FORM.lblClass.Text) = xxc Then
                                        aa2019FORM.Close()
                                    End If
                                End If
                            End If
                            GoTo NextFOR4
                        End If


NextFOR4:
                    Next

                    If bClass = 0 And xxc > 0 Then
                        gintCNO = xxc
                        Class_Renamed(gintCNO).iLock = 1
                        fClass.Show()
                        fClass.BringToFront()
                    End If

                Case 2
                    xxr = TenatblVI(iIdx).crltNumV
                    ' xxc is set to 1 here only so that the xxr > 0 And xxc > 0 tests below
                    ' succeed; it is not a class number in this case.
                    xxc = 1
                    '教室検討フォームの場合
                    For Each aa2019FORM In mdi2019.MdiChildren

                        If aa2019FORM.Name = "frmJyugyo" Then
                            GoTo NextFOR5
                        End If

                        If aa2019FORM.Name = "frmSJyugyo" Then
                            GoTo NextFOR5
                        End If

                        If aa2019FORM.Name = "frmTeachS" Then
                            GoTo NextFOR5
                        End If

                        If aa2019FORM.Name = "frmClassS" Then
                            GoTo NextFOR5
                        End If

                        If aa2019FORM.Name = "frmLessonS" Then
                            GoTo NextFOR5
                        End If


                        If aa2019FORM.Name = "frmRoomS" Then
                            If xxr > 0 And xxc > 0 Then
                                If bRoom = 0 Then
                                    aa2019FORM.Show()
                                    Room(xxr).iLock = 1
                                    aa2019FORM.WindowState = 0
                                    aa2019FORM.BringToFront()

                                    With aa2019FORM.lblRoom
                                        .Text = Str(xxr)
                                    End With

                                    aa2019FORM.frmRoomS_Paint(aa2019FORM)
                                    bRoom = 1
                                Else
                                    If Val(aa2019FORM.lblRoom.Text) = xxr Then
                                        aa2019FORM.Close()
                                    End If
                                End If
                            End If
                            GoTo NextFOR5
                        End If


NextFOR5:
                    Next

                    If bRoom = 0 And xxr > 0 And xxc > 0 Then
                        gintRNO = xxr
                        Room(gintRNO).iLock = 1
                        fRoom.Show()
                        fRoom.BringToFront()
                    End If


                Case 3, 0
                    xxl = TenatblVI(iIdx).crltNumV
                    '講座検討フォームの場合
                    For Each aa2019FORM In mdi2019.MdiChildren

                        If aa2019FORM.Name = "frmJyugyo" Then
                            GoTo NextFOR6
                        End If

                        If aa2019FORM.Name = "frmSJyugyo" Then
                            GoTo NextFOR6
                        End If

                        If aa2019FORM.Name = "frmClassS" Then
                            GoTo NextFOR6
                        End If

                        If aa2019FORM.Name = "frmRoomS" Then
                            GoTo NextFOR6
                        End If

                        If aa2019FORM.Name = "frmTeachS" Then
                            GoTo NextFOR6
                        End If

                        If aa2019FORM.Name = "frmLessonS" Then
                            If xxl > 0 Then
                                If bLesson = 0 Then
                                    aa2019FORM.Show()
                                    Lesson(xxl).iLock = 1
                                    aa2019FORM.WindowState = 0
                                    aa2019FORM.BringToFront()

                                    With aa2019FORM.lblLesson
                                        .Text = Str(xxl)
                                    End With

                                    aa2019FORM.frmLessonS_Paint(aa2019FORM)
                                    bLesson = 1
                                Else
                                    If Val(aa2019FORM.lblLesson.Text) = xxl Then
                                        aa2019FORM.Close()
                                    End If
                                End If
                            End If
                            GoTo NextFOR6
                        End If


NextFOR6:
                    Next

                    If bLesson = 0 And xxl > 0 Then
                        gintLNO = xxl
                        Lesson(gintLNO).iLock = 1
                        fLesson.Show()
                        fLesson.BringToFront()
                    End If


            End Select
        End If

        pic1DoubleClickRunning = False
        ' pic1DoubleClickRunning is cleared first, so a double-click processed during this DoEvents runs the handler
        ' again in full.
        System.Windows.Forms.Application.DoEvents()

        ' Keeps normal flow out of the error handler below.
        Exit Sub

treError:
        ' Error 7 is VB's out-of-memory error. After the message, Resume runs the failing
        ' statement again, so the message returns each time that statement fails.
        If Err.Number = 7 Then
            MsgBox("メモリが不足しています", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "システムリソース不足")
            Err.Clear()
            ' Lets pending window messages be processed before the failing statement is tried
            ' again.
            System.Windows.Forms.Application.DoEvents()
            Resume
        End If
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
        ' Any other error is discarded and execution continues at the statement after the one that
        ' failed. For example, a failed late-bound window call skips only that call, and the loop
        ' carries on with the remaining windows.
        Resume Next

    End Sub

End Class
