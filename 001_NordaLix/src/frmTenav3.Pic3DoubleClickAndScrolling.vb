' Opens or raises the class, room and teacher windows for the entry picked in Pic3, and routes
' Escape keys, scroll-bar events and drops on this form. Pic3_DblClick takes the entry number from
' curOptLesxN + Nstart and walks mdi2019's MDI children. For each kind of window it reuses the
' first one found, closes any later one that shows the same number, and opens a new form when none
' was found. The Escape handlers only set gintCHUDAN while gintDAME is 1. Shown clears TeDDS and
' TeDDD before the first paint.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays True for the whole of Pic3_DblClick, so a call that re-enters through DoEvents leaves
    ''' at the guard.
    ''' </summary>
    Private pic3DoubleClickRunning As Boolean

    ''' <summary>
    ''' Moves j to the front of the recent list iCTN(1..8). Example: with 5,7,9 and j=7, ct=2 and
    ''' the list becomes 7,5,9. If j is absent, ct stays 8, so the last entry drops off. A zero j is
    ''' ignored, and iCTN needs indexes 0 to 8.
    ''' </summary>
    Private Sub subiCTNINC(ByRef j As Integer)
        If j = 0 Then Exit Sub

        ' Slot 0 holds the new value, so the shift loop below copies it into slot 1.
        iCTN(0) = j
        Dim i As Integer

        ' Already first, so there is nothing to move.
        If iCTN(0) = iCTN(1) Then Exit Sub

        Dim ct As Integer = 8
        For i = 8 To 1 Step -1
            If iCTN(0) = iCTN(i) Then
                ct = i
                Exit For
            End If
        Next

        For i = ct To 1 Step -1
            iCTN(i) = iCTN(i - 1)
        Next
    End Sub

    ''' <summary>
    ''' Does nothing while a long process is running (gintDAME &gt; 0) or while an earlier
    ''' double-click is still being handled (pic3DoubleClickRunning).
    ''' </summary>
    Private Sub Pic3_DblClick()
        If gintDAME > 0 Then Exit Sub
        ' Pending messages run before the remaining checks read gintNOKORI and the selection.
        System.Windows.Forms.Application.DoEvents()
        If gintNOKORI = 0 Then Exit Sub
        ' The entry number must lie in 1..NOKORI(0).intNum. Slot 0's intNum serves as the upper
        ' bound, so for example ni=0 or ni=intNum+1 exits.
        If curOptLesxN + Nstart < 1 Or curOptLesxN + Nstart > NOKORI(0).intNum Then Exit Sub
        If pic3DoubleClickRunning = True Then Exit Sub
        ' DoEvents can re-enter this handler, so pic3DoubleClickRunning must stay True until the end.
        pic3DoubleClickRunning = True
        Dim i, j, k As Integer
        Dim ni As Integer : ni = curOptLesxN + Nstart
        i = 0 : j = 0 : k = 0
        Dim obj As Object
        ' All three forms are created on every call, but each is shown only if no open window of
        ' its kind was found.
        Dim FTEACHS As New frmTeachS : Dim FROOMS As New frmRoomS : Dim FCLASSS As New frmClassS
        ' When gintRENDO is 1, the class, room and teacher windows are all handled. Otherwise only
        ' teacher windows are.
        If gintRENDO = 1 Then
            For Each obj In mdi2019.MdiChildren
                If "frmJyugyo" = obj.Name Then
                ElseIf "frmSJyugyo" = obj.Name Then
                ElseIf obj.Name = "frmClassS" Then
                    ' i, j and k record whether a class, room or teacher window has already been
                    ' reused in this pass.
                    If i = 0 Then
                        obj.Show()
                        obj.WindowState = 0
                        obj.BringToFront()
                        ' Str gives a leading space for positive numbers. Val reads the label back
                        ' in the comparisons below.
                        obj.lblClass.Text = Str(NOKORI(ni).intC)
                        obj.frmClassS_Paint(obj)
                        i = 1
                    Else
                        ' Only duplicates showing the same class number are closed. Windows for
                        ' other classes stay open.
                        If Val(obj.lblClass.Text) = NOKORI(ni).intC Then
                            obj.Close()
                        End If
                    End If
                ElseIf obj.Name = "frmRoomS" Then
                    If j = 0 Then
                        obj.Show()
                        obj.WindowState = 0
                        obj.BringToFront()
                        obj.lblRoom.Text = Str(NOKORI(ni).intR)
                        obj.frmRoomS_Paint(obj)
                        j = 1
                    Else
                        If Val(obj.lblRoom.Text) = NOKORI(ni).intR Then
                            obj.Close()
                        End If
                    End If
                ElseIf obj.Name = "frmLessonS" Then
                ElseIf obj.Name = "frmTeachS" Then
                    If k = 0 Then
                        obj.Show()
                        ' The lock is set before the label changes and the repaint runs.
                        Teach(NOKORI(ni).intT).iLock = 1    '2010.07.30   frmTenav3で処理長い教師を優先処理
                        obj.WindowState = 0
                        obj.BringToFront()
                        obj.LblTeach.Text = Str(NOKORI(ni).intT)
                        obj.frmTeachS_Paint(obj)
                        k = 1
                    Else
                        If Val(obj.LblTeach.Text) = NOKORI(ni).intT Then
                            obj.Close()
                        End If
                    End If
                End If
            Next obj
            ' The global number is assigned before Show, so it holds this entry's class when the
            ' new window opens.
            If i = 0 Then
                gintCNO = NOKORI(ni).intC
                FCLASSS.Show()
                FCLASSS.BringToFront()
            End If
            If j = 0 Then
                gintRNO = NOKORI(ni).intR
                FROOMS.Show()
                FROOMS.BringToFront()
            End If
            If k = 0 Then
                gintTNO = NOKORI(ni).intT
                Teach(gintTNO).iLock = 1    '2010.07.30   frmTenav3で処理長い教師を優先処理
                FTEACHS.Show()
                FTEACHS.BringToFront()
            End If
        Else
            ' Here the class, room and lesson windows are skipped on purpose, and only teacher
            ' windows are reused or closed.
            For Each obj In mdi2019.MdiChildren
                If "frmJyugyo" = obj.Name Then
                ElseIf "frmSJyugyo" = obj.Name Then
                ElseIf obj.Name = "frmClassS" Then
                ElseIf obj.Name = "frmRoomS" Then
                ElseIf obj.Name = "frmLessonS" Then
                ElseIf obj.Name = "frmTeachS" Then
                    If k = 0 Then
                        obj.Show()
                        Teach(NOKORI(ni).intT).iLock = 1    '2010.07.30   frmTenav3で処理長い教師を優先処理
                        obj.WindowState = 0
                        obj.BringToFront()
                        obj.LblTeach.Text = Str(NOKORI(ni).intT)
                        obj.frmTeachS_Paint(obj)
                        k = 1
                    Else
                        If Val(obj.LblTeach.Text) = NOKORI(ni).intT Then
                            obj.Close()
                        End If
                    End If
                End If
            Next obj
            If k = 0 Then
                gintTNO = NOKORI(ni).intT
                Teach(gintTNO).iLock = 1    '2010.07.30   frmTenav3で処理長い教師を優先処理
                FTEACHS.Show()
                FTEACHS.BringToFront()
            End If
        End If

        '2010.07.30 授業入力後、必ずfrmTeachSを表示　残っている場合
        For Each obj In mdi2019.MdiChildren
            ' The matching teacher window is raised last, so it sits above any class or room
            ' window brought forward earlier.
            If obj.Name = "frmTeachS" Then
                If Val(obj.LblTeach.Text) = NOKORI(ni).intT Then
                    obj.BringToFront()
                End If
            End If
        Next obj

        ' The flag is cleared before the final DoEvents, so a double-click queued meanwhile can
        ' run normally.
        pic3DoubleClickRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'ｱｲｺﾝ/D&Dｸﾘｯｸ行のKeyPressを処理する      '2002.05.29
    Private Sub PictIcon_KeyPress(ByRef KeyAscii As Integer)
        ' This handler requires gintDAME to equal 1 exactly, while Pic3_DblClick treats any value
        ' above 0 as busy.
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub
    Private Sub PictIcon2_KeyPress(ByRef KeyAscii As Integer)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub


    Private Sub Slider1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        ' A drop on the slider clears the class and teacher fields of the drag source TeDDS.
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Slider1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub


    Private Sub Vbar_Change(ByVal newScrollValue As Integer)
        subYDisp()
    End Sub

    Private Sub Vbar_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    Private Sub Vbar_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Vbar_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        ' KeyAscii is not changed above, so the char is written back as it was. Handled is set
        ' only for a NUL char.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    ''' <summary>
    ''' Dragging the thumb goes to Hbar_Scroll_Renamed and the end of a scroll goes to Hbar_Change.
    ''' Other scroll types are ignored.
    ''' </summary>
    Private Sub Hbar_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                Hbar_Scroll_Renamed(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Hbar_Change(eventArgs.NewValue)
        End Select
    End Sub
    Private Sub Vbar_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Vbar.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                ' This target is empty, so the rows are redrawn only at EndScroll, through
                ' Vbar_Change and subYDisp.
                Vbar_Scroll_Renamed(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Vbar_Change(eventArgs.NewValue)
        End Select
    End Sub

    Private Sub frmTenav3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter, Pic1.MouseEnter
        ' This fires only when the pointer enters with the left button held, as in a drag from
        ' another window. The form then activates and repaints.
        If System.Windows.Forms.Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            Me.Activate()
            frmTenav3_Paint(Me)
        End If
    End Sub

    Private Sub frmTenav3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Both drag structures start empty before the first paint.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        frmTenav3_Paint(Me)
    End Sub
End Class
