' Builds the hover tooltip for a grid picture of days and periods on the timetable form. On each
' mouse move it maps the pointer to a day and period cell and starts a status code and message
' from the selected entry's own value at that cell. It then runs four passes over the entry's
' class, room, subject and teacher rows whose flag character is "○", and each pass folds in that
' row's blocks and existing lessons. The form-level state it reads (SNo, ROWI, COLI, pXX, pYY and
' the Sentaku, Class_Renamed, Room, Lesson, Teach, InClass and InTeach tables) has to be filled in
' before the picture is hovered. The static isRunning flag keeps the checks from running again
' inside themselves.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        ' Integer division by &H100000 maps MouseButtons values to small numbers: Left gives 1,
        ' Right (&H200000) gives 2 and Middle (&H400000) gives 4.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' ShiftKeyDown converts to -1 when True and to 0 when False, so Abs turns the result into
        ' 1 or 0.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' isRunning stays True while a check runs, so a MouseMove raised during the DoEvents call below
        ' returns at once instead of running the checks again.
        Static isRunning As Boolean
        Dim n As Integer
        Dim I As Integer
        Dim MSG As String = ""

        ' A negative SNo means there is no selected Sentaku entry to index, so nothing is checked.
        If isRunning Or SNo < 0 Then Exit Sub
        ' Moves reported outside the picture's client area are ignored, so X and Y below are never
        ' negative and never past the picture's edges.
        If Not Picture1.ClientRectangle.Contains(eventArgs.Location) Then Exit Sub
        ' From here on, a statement that raises an error is skipped and execution goes on with the
        ' next one.
        On Error Resume Next
        ' This is the default tooltip, and it stays in place when no case below matches.
        MSG = "クリックして確定授業を設定/解除"

        If grdSJyu.SelectedCells.Count = 0 Then Exit Sub

        ' ROWI must fall in 1..intCRLTMAX, which is the range of CRLT rows for the selected entry.
        If ROWI > Sentaku(SNo).intCRLTMAX Or ROWI <= 0 Then
            Exit Sub
        Else
            Dim CRLF As Integer = ROWI
            Dim W1 As Integer
            ' W1 picks the character position in each row's jFlg string. For example, COLI 8 gives
            ' 2, but if numMAX is 1 it falls back to 1, and any COLI of 6 or less gives 1.
            If COLI > 6 Then
                W1 = COLI - 6 : If Sentaku(SNo).JYU.numMAX < W1 Then W1 = 1
            Else
                W1 = 1
            End If
            ' Both divisors must be nonzero before dividing, and this check comes before isRunning
            ' is set so this exit never leaves the flag stuck.
            If pXX = 0 Or pYY = 0 Then Exit Sub
            isRunning = True
            ' Cell indexes are 1-based. For example, X = 130 with pXX = 60 gives Int(2.17) + 1 =
            ' 3.
            Dim D As Integer = Int(X / pXX) + 1
            Dim H As Integer = Int(Y / pYY) + 1
            ' Every early exit from here on clears isRunning first, because a flag left True would
            ' block all later moves.
            If D <= gintDay AndAlso H <= gintHour AndAlso D > 0 Then
                If H <= 0 Then
                    isRunning = False
                    Exit Sub
                End If
            Else
                isRunning = False
                Exit Sub
            End If
            ' Raw codes outside the listed cases keep their own value, such as 1 or 9, and the
            ' later passes test for those values.
            n = Sentaku(SNo).iOPT.iNM(D, H)
            Select Case Sentaku(SNo).iOPT.iNM(D, H)
                Case 10
                    n = 2
                    MSG = "授業が配置されています"
                Case 11, 12, 13
                    n = 58
                    MSG = "授業が配置されています"
                Case 20
                    n = 6
                    MSG = "確定授業として配置されています"
                Case 21, 22, 23
                    n = 62
                    MSG = "確定授業として配置されています"
                Case 30, 31, 32, 33
                    n = 3
                    MSG = "選択授業が配置されています"
                Case 40
                    n = 4
                    MSG = "確定選択授業として配置されています"
                Case 41, 42, 43
                    n = 60
                    MSG = "確定選択授業として配置されています"
                Case 90, 91
                    n = 41
                    MSG = "科目の禁制時間です"
                Case 99
                    n = 49
                    MSG = "先生の禁制時間です"
            End Select
            For CRLF = 1 To Sentaku(SNo).intCRLTMAX
                ' A row takes part only when its jFlg has "○" at position W1, and the same filter
                ' is used in all four passes.
                If Mid$(Sentaku(SNo).CRLT(CRLF).jFlg, W1, 1) = "○" Then
                    ' A blocked class cell replaces any earlier n with 100, whatever the entry's
                    ' own code was.
                    Select Case Class_Renamed(Sentaku(SNo).CRLT(CRLF).intC).iOPT.iNM(D, H)
                        Case 0, 90, 99
                            n = 100
                            MSG = "ここには授業が配置できません"
                    End Select
                    ' intNum(0) holds the count of lessons in the class cell, and the codes sit in
                    ' InClass2's intHOPT from 1 up to that count.
                    If InClass(Sentaku(SNo).CRLT(CRLF).intC).DDHH(D, H).intNum(0) > 0 Then
                        For I = 1 To InClass(Sentaku(SNo).CRLT(CRLF).intC).DDHH(D, H).intNum(0)
                            Select Case InClass2(Sentaku(SNo).CRLT(CRLF).intC).DDHH(D, H).intHOPT(I)
                                Case 20, 21, 22, 23
                                    ' These upgrades apply only while n is still a plain code. For
                                    ' example, n = 1 with a 20 entry becomes 30, and a later 30
                                    ' entry turns that into 27, while a block code such as 100 is
                                    ' left as it is.
                                    If n = 1 Or n = 9 Then n = 30 : MSG = "クラスに確定授業が配置されています"
                                Case 30, 31, 32, 33
                                    If n = 1 Or n = 9 Or n = 30 Then n = 27 : MSG = "クラスに選択授業が配置されています"
                                Case 40, 41, 42, 43
                                    If n = 1 Or n = 9 Or n = 30 Then n = 31 : MSG = "クラスに確定の選択授業が配置されています"
                            End Select
                        Next
                    End If
                End If
            Next
            ' A blocked room after a blocked class (n = 100 or 210) gives 210; otherwise it sets 200
            ' and overwrites n.
            For CRLF = 1 To Sentaku(SNo).intCRLTMAX
                If Mid$(Sentaku(SNo).CRLT(CRLF).jFlg, W1, 1) = "○" Then
                    ' Rooms are indexed through each row's intR, in the same way that intC indexes
                    ' the class tables.
                    Select Case Room(Sentaku(SNo).CRLT(CRLF).intR).iOPT.iNM(D, H)
                        Case 0, 90, 99
                            If n = 100 Or n = 210 Then
                                n = 210
                                MSG = "ここには授業が配置できません"

                            Else
                                n = 200
                                MSG = "指定された教室が使用できません"
                            End If
                    End Select
                End If
            Next
            ' Subject blocks combine with earlier codes: 100 or 410 gives 410, 210 or 430 gives 430,
            ' 200 or 420 gives 420, anything else gives 400.
            For CRLF = 1 To Sentaku(SNo).intCRLTMAX
                If Mid$(Sentaku(SNo).CRLT(CRLF).jFlg, W1, 1) = "○" Then
                    ' Lessons are indexed by the row's intL.
                    Select Case Lesson(Sentaku(SNo).CRLT(CRLF).intL).iOPT.iNM(D, H)
                        Case 0, 90, 99
                            If n = 100 Or n = 410 Then
                                n = 410
                                MSG = "ここには授業が配置できません"
                            Else
                                If n = 210 Or n = 430 Then
                                    n = 430
                                    MSG = "ここには授業が配置できません"
                                Else
                                    If n = 200 Or n = 420 Then
                                        n = 420
                                        MSG = "指定された教室が使用できません"
                                    Else
                                        n = 400
                                        MSG = "科目の禁制時間です"
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
            ' Teacher blocks combine with earlier codes: 100 or 810 gives 810; 210, 410 and 430 gain
            ' 800 once (for example 410 gives 1210); 200 or 820 gives 820; 400 or 840 gives 840;
            ' anything else gives 800.
            For CRLF = 1 To Sentaku(SNo).intCRLTMAX
                If Mid$(Sentaku(SNo).CRLT(CRLF).jFlg, W1, 1) = "○" Then
                    Select Case Teach(Sentaku(SNo).CRLT(CRLF).intT).iOPT.iNM(D, H)
                        Case 0, 90, 99
                            If n = 100 Or n = 810 Then
                                n = 810
                                MSG = "ここには授業が配置できません"
                            Else
                                ' Codes at 1000 or above only get the message, so the 800 is added
                                ' at most once.
                                If n = 210 Or n = 410 Or n = 430 Or n = 1010 Or n = 1210 Or n = 1230 Then
                                    If n < 1000 Then n = n + 800
                                    MSG = "ここには授業が配置できません"
                                Else
                                    If n = 200 Or n = 820 Then
                                        n = 820
                                        MSG = "指定された教室が使用できません"
                                    Else
                                        If n = 400 Or n = 840 Then
                                            n = 840
                                            MSG = "先生と科目の禁制時間です"
                                        Else
                                            n = 800
                                            MSG = "先生の禁制時間です"
                                        End If
                                    End If
                                End If

                            End If
                    End Select
                    ' Lessons already held by a teacher are checked only after that teacher's
                    ' block. A block code such as 800 is never replaced by these occupancy codes,
                    ' whereas n = 1 with a 30 entry becomes 27.
                    If InTeach(Sentaku(SNo).CRLT(CRLF).intT).DDHH(D, H).intNum(0) > 0 Then
                        For I = 1 To InTeach(Sentaku(SNo).CRLT(CRLF).intT).DDHH(D, H).intNum(0)
                            Select Case InTeach2(Sentaku(SNo).CRLT(CRLF).intT).DDHH(D, H).intHOPT(I)
                                Case 20, 21, 22, 23
                                    If n = 1 Or n = 9 Or n = 33 Then n = 26 : MSG = "先生に確定授業が配置されています"
                                Case 30, 31, 32, 33
                                    If n = 1 Or n = 9 Or n = 30 Or n = 33 Then n = 27 : MSG = "先生に選択授業が配置されています"
                                Case 40, 41, 42, 43
                                    If n = 1 Or n = 9 Or n = 30 Or n = 33 Then n = 28 : MSG = "先生に選択の確定授業が配置されています"
                            End Select
                        Next
                    End If
                End If
            Next
            ' MSG holds the text set by the last rule that matched across all passes, so a later
            ' pass can override an earlier message.
            Me.ToolTip1.SetToolTip(Me.Picture1, MSG)
            ' Pending window messages run here, including further MouseMove events, which are
            ' turned away by isRunning until it is cleared on the next line.
            System.Windows.Forms.Application.DoEvents()
            isRunning = False
        End If

    End Sub

End Class
