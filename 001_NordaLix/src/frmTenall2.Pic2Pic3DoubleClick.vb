' Handles double-clicks on two picture boxes of frmTenall2 by opening or reusing MDI child detail
' windows, and adds helpers over the NOKORI and iCTN lists. Each double-click handler walks
' mdi2019.MdiChildren and repaints the first matching frmClassS, frmRoomS or frmTeachS window with
' the chosen number. It closes any further window already showing that number and shows a freshly
' created window only when none was reused. Chosen numbers pass through shared globals such as
' gintCNO, gintRNO and gintTNO, and lock values are written into Class_Renamed and Teach. Option
' Strict Off lets the loops reach controls like lblClass through the late-bound Object myFrm.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Returns the index, from 1 to NOKORI(0).intNum, of the entry with the largest intTesu, using
    ''' NOKORI(0).intTesu as the running maximum, so that field is overwritten. It returns 0 when
    ''' the list is empty, when ItteModosi.ItteCount is 0, or when no entry has intTesu above 0. On
    ''' ties the first entry wins because the test is strict. Example: intTesu 3, 7, 7 gives 2.
    ''' </summary>
    Private Function NokoItte() As Integer
        Dim i, index As Integer
        index = 0
        ' Exiting before any assignment leaves the function's default result of 0.
        If NOKORI(0).intNum = 0 Then Exit Function
        If ItteModosi.ItteCount = 0 Then
            NokoItte = index
            Exit Function
        End If
        NOKORI(0).intTesu = 0
        For i = 1 To NOKORI(0).intNum
            If NOKORI(0).intTesu < NOKORI(i).intTesu Then
                NOKORI(0).intTesu = NOKORI(i).intTesu
                index = i
            End If
        Next i
        NokoItte = index
    End Function

    ''' <summary>
    ''' Rewrites gnum in place from one code set to another; for example 12 becomes 58 and 20
    ''' becomes 6. Any value not listed, such as 5 or 14, is left unchanged.
    ''' </summary>
    Private Sub GnumSort(ByRef gnum As Integer)
        Select Case gnum
            Case 0, 1, 2, 3
                gnum = 0
            Case 10
                gnum = 2
            Case 11, 12, 13
                gnum = 58
            Case 20
                gnum = 6
            Case 21, 22, 23
                gnum = 62
            Case 30
                gnum = 3
            Case 31, 32, 33
                gnum = 59
            Case 40
                gnum = 4
            Case 41, 42, 43
                gnum = 60
            Case 90, 91
                gnum = 41
            Case 99
                gnum = 49
        End Select
    End Sub

    ''' <summary>
    ''' Resets all seven shared counters to 0 together.
    ''' </summary>
    Public Sub siCRLTJSClear()
        iCC = 0
        iRR_Renamed = 0
        iLL = 0
        iTT = 0
        iJJ = 0
        iSS = 0
        iSJ = 0
    End Sub

    ''' <summary>
    ''' Moves j to the front of the list held in iCTN(1) to iCTN(8), using iCTN(0) as a staging
    ''' slot. Example: with 5, 7, 9 in slots 1 to 3 and j = 9, the match at slot 3 is overwritten by
    ''' the shift, giving 9, 5, 7. If j is not present, every entry moves down one place and slot
    ''' 8's value is dropped. A j of 0 changes nothing.
    ''' </summary>
    Private Sub subiCTNINC(ByRef j As Integer)
        Dim i, y As Integer
        If j = 0 Then
            Exit Sub
        End If

        iCTN(0) = j

        ' When j already sits in slot 1, i keeps its default 0, so the shift loop below does not
        ' run.
        If iCTN(0) <> iCTN(1) Then
            ' Starting i at 8 means a j that the search does not find shifts the whole list.
            i = 8
            y = 8
            Do
                ' Searching from slot 8 downward means a duplicated value is matched at its
                ' highest slot.
                If iCTN(0) = iCTN(y) Then
                    i = y
                    Exit Do
                End If
                y = y - 1
                If y < 1 Then
                    Exit Do
                End If
            Loop
        End If


        ' Copies each slot from the one before it, ending with iCTN(1) taking j from iCTN(0).
        For y = i To 1 Step -1
            iCTN(y) = iCTN(y - 1)
        Next y

        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the class or teacher detail window for the number held in j after subSDisp. Option 0
    ''' selects a class, and options 1 and 2 select a teacher.
    ''' </summary>
    Private Sub Pic2_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Pic2.DoubleClick
        Dim frmC111 As frmClassS, i, j, k As Integer, CF As Integer, TF As Integer
        Dim frmT As frmTeachS, myFrm As Object
        On Error GoTo SysError
        ' The static flag keeps a second double-click from re-entering while windows are still
        ' being opened, and Pic2 is disabled for the same span.
        Static Flag1 As Boolean
        If Flag1 Then Exit Sub
        Flag1 = True

        Err.Clear()

        Pic2.Enabled = False

        subSDisp(j)
        ' The same number serves as class number i and teacher number j; the checked option
        ' decides which one is used.
        i = j

        CF = 0
        TF = 0
        k = 0
        For Each myFrm In mdi2019.MdiChildren
            If myFrm.Name = "frmClassS" Then
                ' Only the first frmClassS found is reused. It is restored to normal state,
                ' relabelled and repainted, and CF records that. Later frmClassS windows already
                ' showing the same class are closed so only one remains.
                If _Option1_0.Checked = True Then
                    If i > 0 Then
                        If i <= gintClass Then
                            If CF = 0 Then
                                myFrm.Show()
                                Class_Renamed(i).iLock = 11
                                myFrm.WindowState = 0
                                ' Str gives a leading space for positive numbers, and Val reads it
                                ' back when windows are compared below.
                                myFrm.lblClass.Text = Str(i)
                                frmClassS.frmClassS_Paint(myFrm)
                                CF = 1
                            Else
                                If Val(myFrm.lblClass.Text) = i Then myFrm.Close()
                            End If
                        End If
                    End If
                End If
            ElseIf myFrm.Name = "frmTeachS" Then
                If _Option1_1.Checked = True Or _Option1_2.Checked = True Then
                    If j > 0 Then
                        If j <= gintTeach Then
                            If TF = 0 Then
                                myFrm.Show()
                                Teach(j).iLock = 1
                                myFrm.WindowState = 0
                                myFrm.LblTeach.Text = Str(j)
                                frmTeachS.frmTeachS_Paint(myFrm)
                                TF = 1
                            Else
                                If Val(myFrm.LblTeach.Text) = j Then myFrm.Close()
                            End If

                        End If
                    End If
                End If
            End If
        Next myFrm
        ' Both windows are constructed on every call but shown only when no existing window was
        ' reused.
        frmC111 = New frmClassS
        frmT = New frmTeachS
        ' This test decides the branch, so the class branch runs whenever neither teacher option
        ' is checked, even if option 0 is not checked.
        If _Option1_1.Checked = True Or _Option1_2.Checked = True Then
            If TF = 0 Then
                If j > 0 Then
                    If j <= gintTeach Then
                        gintTNO = j
                        Teach(gintTNO).iLock = 1
                        frmT.Show()
                    End If
                End If
            End If
            ' Brings every teacher window showing j above the other children, whether it was
            ' reused or newly shown.
            For Each myFrm In mdi2019.MdiChildren
                If myFrm.Name = "frmTeachS" Then
                    If Val(myFrm.LblTeach.Text) = j Then
                        myFrm.BringToFront()
                    End If
                End If
            Next myFrm
        Else
            If CF = 0 Then
                If i > 0 Then
                    If i <= gintClass Then
                        gintCNO = i
                        Class_Renamed(gintCNO).iLock = 11
                        frmC111.Show()
                    End If
                End If
            End If
            For Each myFrm In mdi2019.MdiChildren
                If myFrm.Name = "frmClassS" Then
                    If Val(myFrm.lblClass.Text) = i Then
                        myFrm.BringToFront()
                    End If
                End If
            Next myFrm
        End If
        Flag1 = False
        Pic2.Enabled = True
        Application.DoEvents()

        Exit Sub
SysError:
        ' Error 7 is out of memory: after the message, Resume retries the failing statement. Any
        ' other error is cleared and Resume Next continues with the following statement, so the
        ' flag and Pic2 are still reset.
        If Err.Number = 7 Then
            MsgBox("メモリが不足しています", 0, "システムリソース不足")
            Err.Clear()
            Application.DoEvents()
            Resume
        End If
        Err.Clear()
        Application.DoEvents()
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears both drop-state fields of TeDDS.
    ''' </summary>
    Private Sub Pic2_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        Application.DoEvents()
    End Sub

    Private Sub Pic2_KeyPress(ByRef KeyAscii As Integer)
        ' Escape (27) sets gintCHUDAN only while gintDAME is 1; other keys are ignored.
        If KeyAscii = 27 Then
            If gintDAME = 1 Then
                gintCHUDAN = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens detail windows for the NOKORI entry at index curOptLesxN plus Nstart. Only a left
    ''' double-click counts. Nothing happens while gintDAME is above 0, when gintNOKORI is 0, or
    ''' when the index falls outside 1 to NOKORI(0).intNum.
    ''' </summary>
    Private Sub Pic3_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Pic3.MouseDoubleClick
        Dim k, j, i, m As Integer
        Dim frmT As frmTeachS
        Dim frmR As frmRoomS, frmC As frmClassS, myFrm As Object
        Static bFormShow As Boolean
        If eventArgs.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        If gintNOKORI = 0 Then Exit Sub

        If curOptLesxN + Nstart < 1 Then Exit Sub
        If curOptLesxN + Nstart > NOKORI(0).intNum Then Exit Sub

        ' A static guard against re-entry while windows are being opened.
        If bFormShow = True Then Exit Sub
        bFormShow = True
        k = curOptLesxN + Nstart
        i = 0
        j = 0
        m = 0

        frmT = New frmTeachS
        frmR = New frmRoomS
        frmC = New frmClassS
        ' With gintRENDO at 1, the entry's class, room and teacher windows all open; otherwise
        ' only its teacher window opens.
        If gintRENDO = 1 Then
            For Each myFrm In mdi2019.MdiChildren
                ' Empty branches skip these window kinds, so they are neither reused nor closed.
                If "frmJyugyo" = myFrm.Name Then
                ElseIf "frmSJyugyo" = myFrm.Name Then
                ElseIf myFrm.Name = "frmClassS" Then
                    ' i, j and m mark whether a class, room and teacher window has been reused.
                    ' The first of each kind is repainted for the entry, and later ones already
                    ' showing the same number are closed.
                    If i = 0 Then
                        gintCNO = NOKORI(k).intC
                        myFrm.Show()
                        myFrm.WindowState = 0
                        myFrm.BringToFront()
                        myFrm.lblClass.Text = Str(NOKORI(k).intC)
                        myFrm.frmClassS_Paint(myFrm)
                        i = 1
                    Else
                        If Val(myFrm.lblClass.Text) = NOKORI(k).intC Then myFrm.Close()
                    End If
                ElseIf myFrm.Name = "frmRoomS" Then
                    If j = 0 Then
                        gintRNO = NOKORI(k).intR
                        myFrm.Show()
                        myFrm.WindowState = 0
                        myFrm.BringToFront()
                        myFrm.lblRoom.Text = Str(NOKORI(k).intR)
                        myFrm.frmRoomS_Paint(myFrm)
                        j = 1
                    Else
                        If Val(myFrm.lblRoom.Text) = NOKORI(k).intR Then myFrm.Close()
                    End If
                ElseIf myFrm.Name = "frmLessonS" Then
                    'Nothing
                ElseIf myFrm.Name = "frmTeachS" Then
                    If m = 0 Then
                        gintTNO = NOKORI(k).intT
                        myFrm.Show()
                        Teach(NOKORI(k).intT).iLock = 1
                        myFrm.WindowState = 0
                        myFrm.BringToFront()
                        myFrm.LblTeach.Text = Str(NOKORI(k).intT)
                        myFrm.frmTeachS_Paint(myFrm)
                        m = 1
                    Else
                        If Val(myFrm.LblTeach.Text) = NOKORI(k).intT Then myFrm.Close()
                    End If
                End If
            Next myFrm
            ' Any kind that was not reused gets its newly created window, after the matching
            ' global number is set.
            If i = 0 Then
                gintCNO = NOKORI(k).intC
                frmC.Show()
                frmC.BringToFront()
            End If
            If j = 0 Then
                gintRNO = NOKORI(k).intR
                frmR.Show()
                frmR.BringToFront()
            End If
            If m = 0 Then
                gintTNO = NOKORI(k).intT
                Teach(gintTNO).iLock = 1
                frmT.Show()
                frmT.BringToFront()
            End If
        Else
            For Each myFrm In mdi2019.MdiChildren
                If "frmJyugyo" = myFrm.Name Then
                ElseIf "frmSJyugyo" = myFrm.Name Then
                ElseIf myFrm.Name = "frmClassS" Then
                    'Nothing
                ElseIf myFrm.Name = "frmRoomS" Then
                    'Nothing
                ElseIf myFrm.Name = "frmLessonS" Then
                    'Nothing
                ElseIf myFrm.Name = "frmTeachS" Then
                    If m = 0 Then
                        gintTNO = NOKORI(k).intT
                        myFrm.Show()
                        Teach(NOKORI(k).intT).iLock = 1
                        myFrm.WindowState = 0
                        myFrm.BringToFront()
                        myFrm.LblTeach.Text = Str(NOKORI(k).intT)
                        myFrm.frmTeachS_Paint(myFrm)
                        m = 1
                    Else
                        If Val(myFrm.LblTeach.Text) = NOKORI(k).intT Then myFrm.Close()
                    End If
                End If
            Next myFrm
            If m = 0 Then
                gintTNO = NOKORI(k).intT
                Teach(gintTNO).iLock = 1
                frmT.Show()
                frmT.BringToFront()
            End If
        End If

        ' A final pass raises the entry's teacher windows to the front.
        For Each myFrm In mdi2019.MdiChildren
            If myFrm.Name = "frmTeachS" Then
                If Val(myFrm.LblTeach.Text) = NOKORI(k).intT Then
                    myFrm.BringToFront()
                End If
            End If
        Next myFrm

        bFormShow = False

        Pic3.Enabled = True
    End Sub

    ''' <summary>
    ''' Same Escape handling as Pic2_KeyPress.
    ''' </summary>
    Private Sub Pic3_KeyPress(ByRef KeyAscii As Integer)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub
End Class
