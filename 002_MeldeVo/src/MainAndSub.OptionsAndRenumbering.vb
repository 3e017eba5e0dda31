' Turns 96-character option strings into codes in a tbl1416 grid, counts slots from the JUGYO and
' Sentaku tables into gintKOMA and gintNOKORI, and renumbers classes, rooms, teachers and JUGYO
' entries so they run 1..n in table order. Each renumbering sub fills TranTBL so that TranTBL(old
' number) = new index, and rewrites every reference through it. It then updates the labels of
' matching open MDI child forms, clears TranTBL and calls sJSSETALL. gintDAME is held at 1 during
' the work and restored before sJSSETALL, and the mouse pointer shows the hourglass until the end.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module MainAndSub

    '1=廃止,S=選択時のみ,F=反則コマ,W=自動入力用,'K=空きコマ
    'wは通常使われていない
    Public Sub subiddOptSet(ByRef iOPT As tbl1416, ByVal sOPT As String, ByVal FDflg As Short)
        ' Sets one cell per character of sOPT; characters with no matching Case (e.g. "W" or
        ' lowercase letters) leave the existing cell value untouched.
        Dim strOpt As String
        Dim intCh As Short
        Dim intD As Short
        Dim intH As Short
        For intCh = 1 To 96
            ' Character positions fill rows of 8: intCh 10 gives intD = Int(9/8)+1 = 2 and intH =
            ' 9 Mod 8 + 1 = 2, so 96 characters cover 12 rows by 8 columns.
            intD = Int((intCh - 1) / 8) + 1
            intH = (intCh - 1) Mod 8 + 1
            ' Mid past the end of sOPT returns "", which the first Case turns into 0, so a short
            ' string clears all remaining cells.
            strOpt = Mid(sOPT, intCh, 1)
            Select Case strOpt
                Case Is = "0", " ", ""
                    iOPT.iNM(intD, intH) = 0
                ' Only whether a digit is nonzero is kept; "7" and "1" both store 1.
                Case Is = "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    iOPT.iNM(intD, intH) = 1
                Case "K"
                    iOPT.iNM(intD, intH) = 90
                Case Is = "F"
                    ' With FDflg 0, "F" and "S" collapse to the same value as a digit; any other
                    ' FDflg keeps them distinct as 50 and 52.
                    If FDflg = 0 Then
                        iOPT.iNM(intD, intH) = 1
                    Else
                        iOPT.iNM(intD, intH) = 50 '反則のコマ
                    End If
                Case "S"
                    If FDflg = 0 Then
                        iOPT.iNM(intD, intH) = 1
                    Else
                        iOPT.iNM(intD, intH) = 52  '特殊記号
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Uses the same position-to-cell mapping as subiddOptSet but writes only where sOPT has "S",
    ''' so it can be applied over a grid that is already filled without disturbing other cells.
    ''' </summary>
    Public Sub subiddOptSetS(ByRef iOPT As tbl1416, ByVal sOPT As String, ByVal FDflg As Short)
        Dim strOpt As String
        Dim intCh As Short
        Dim intD As Short
        Dim intH As Short
        For intCh = 1 To 96
            intD = Int((intCh - 1) / 8) + 1
            intH = (intCh - 1) Mod 8 + 1
            strOpt = Mid(sOPT, intCh, 1)
            Select Case strOpt
                Case "S"
                    If FDflg = 0 Then
                        iOPT.iNM(intD, intH) = 1
                    Else
                        iOPT.iNM(intD, intH) = 52
                    End If
            End Select
        Next
    End Sub

    'シミュレートダイアログのＯＰＴプロローグ（ additional process for Form_Load( SIM_DIALOG_OPT.vb ) ）
    '授業数・空き数の計算
    Public Sub sCountKOMA()
        ' Any runtime error, such as an index out of range, is skipped and the loops carry on;
        ' Err.Clear at the end drops the last error.
        On Error Resume Next
        gintKOMA = 0
        gintNOKORI = 0
        ' The counters are zeroed first, so an empty schedule exits with both totals at 0.
        If (gintJyugyo = 0 And gintSJyugyo = 0) Then
            Exit Sub
        End If
        Dim intJ As Short, intH As Short
        Dim intKAISU As Short
        For intJ = 1 To gintJyugyo
            intKAISU = JUGYO(intJ).JYU.numMAX
            For intH = 1 To intKAISU
                ' A slot counts toward gintKOMA only when its intKnum equals its intJnum; of
                ' those, the ones with intDnum 0 also add to gintNOKORI.
                If JUGYO(intJ).JYU.intKnum(intH) = JUGYO(intJ).JYU.intJnum(intH) Then
                    gintKOMA = gintKOMA + 1
                    If JUGYO(intJ).JYU.intDnum(intH) = 0 Then
                        gintNOKORI = gintNOKORI + 1
                    End If
                End If
            Next
        Next

        For intJ = 1 To gintSJyugyo
            intKAISU = Sentaku(intJ).JYU.numMAX
            For intH = 1 To intKAISU
                If Sentaku(intJ).JYU.intKnum(intH) = Sentaku(intJ).JYU.intJnum(intH) Then
                    gintKOMA = gintKOMA + 1
                    ' Sentaku slots test intHnum rather than intDnum, and add to gintNOKORI only
                    ' when the entry has at least one CRLT row (intCRLTMAX > 0).
                    If Sentaku(intJ).JYU.intHnum(intH) = 0 Then
                        If Sentaku(intJ).intCRLTMAX > 0 Then
                            gintNOKORI = gintNOKORI + 1
                        End If
                    End If
                End If
            Next
        Next
        Err.Clear()
    End Sub

    '学級番号の付け替え
    Public Sub ReNumClass()
        Dim intTeMax As Short
        Dim intCR As Short, intT As Short, idx As Short
        Dim fA As Object
        Dim intN As Short
        ' gintDAME is saved and forced to 1 for the whole renumbering, then restored just before
        ' sJSSETALL runs.
        intN = gintDAME
        gintDAME = 1
        SetMousePtr(gintMOUSE_HOURGLASS)
        ' TranTBL starts sized to the class count and grows with ReDim Preserve whenever an old
        ' number exceeds its bound. Example: classes numbered 3 and 7 give TranTBL(3) = 1 and
        ' TranTBL(7) = 2, and their intNum become 1 and 2. Slots for numbers no class holds keep
        ' their default value.
        ReDim TranTBL(gintClass + 1)
        For idx = 1 To gintClass
            If Class_Renamed(idx).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Class_Renamed(idx).intNum)
            End If
            TranTBL(Class_Renamed(idx).intNum) = idx
            Class_Renamed(idx).intNum = idx
        Next
        System.Windows.Forms.Application.DoEvents()
        If gintJyugyo > 0 Then
            For idx = 1 To gintJyugyo
                ' JUGYO holds one CRLT per entry, while Sentaku holds intCRLTMAX of them, so each
                ' needs its own loop.
                JUGYO(idx).CRLT.intC = TranTBL(JUGYO(idx).CRLT.intC)
            Next
        End If
        If gintSJyugyo > 0 Then
            For idx = 1 To gintSJyugyo
                For intT = 1 To Sentaku(idx).intCRLTMAX
                    Sentaku(idx).CRLT(intT).intC = TranTBL(Sentaku(idx).CRLT(intT).intC)
                Next
            Next
        End If
        If gintTeach > 0 Then
            For idx = 1 To gintTeach
                ' Teach().intRoom is translated here through the class table built above.
                Teach(idx).intRoom = TranTBL(Teach(idx).intRoom)
            Next
        End If
        ' fA is Object and Option Strict is Off, so Name, lblClass and Form_DblClick are resolved
        ' at run time. Each open frmClassS has its label's old number remapped and is redrawn
        ' through Form_DblClick.
        For Each fA In mdi2010.MdiChildren
            If fA.Name = "frmClassS" Then
                ' VB.Str puts a leading space before positive numbers, so the label text gets one;
                ' Val reads it back either way.
                fA.lblClass.Text = VB.Str(TranTBL(Val(fA.lblClass.Text)))
                fA.Form_DblClick()
            End If
        Next
        TranTBL = Nothing
        gintDAME = intN
        Call sJSSETALL()
        SetMousePtr(gintMOUSE_DEFAULT)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub ReNumRoom()
        Dim intTeMax As Short
        Dim idx As Short
        Dim intCR As Short, intT As Short
        Dim fA As Object
        Dim intN As Short
        intN = gintDAME
        gintDAME = 1
        SetMousePtr(gintMOUSE_HOURGLASS)
        ' Same table-building method as ReNumClass, applied to Room, whose numbers are referenced
        ' from JUGYO, Sentaku, Class_Renamed and Lesson.
        ReDim TranTBL(gintRoom + 1)
        For idx = 1 To gintRoom
            If Room(idx).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Room(idx).intNum)
            End If
            TranTBL(Room(idx).intNum) = idx
            Room(idx).intNum = idx
        Next
        System.Windows.Forms.Application.DoEvents()
        If gintJyugyo > 0 Then
            For idx = 1 To gintJyugyo
                JUGYO(idx).CRLT.intR = TranTBL(JUGYO(idx).CRLT.intR)
            Next
        End If
        If gintSJyugyo > 0 Then
            For idx = 1 To gintSJyugyo
                For intT = 1 To Sentaku(idx).intCRLTMAX
                    Sentaku(idx).CRLT(intT).intR = TranTBL(Sentaku(idx).CRLT(intT).intR)
                Next
            Next
        End If
        If gintClass > 0 Then
            For idx = 1 To gintClass
                Class_Renamed(idx).intRoom = TranTBL(Class_Renamed(idx).intRoom)
            Next
        End If
        If gintLesson > 0 Then
            For idx = 1 To gintLesson
                Lesson(idx).intRoom = TranTBL(Lesson(idx).intRoom)
            Next
        End If
        ' Open frmRoomS forms get their label remapped and are redrawn, as in ReNumClass.
        For Each fA In mdi2010.MdiChildren
            If fA.Name = "frmRoomS" Then
                fA.lblRoom.Text = VB.Str(TranTBL(Val(fA.lblRoom.Text)))
                fA.Form_DblClick()
            End If
        Next
        TranTBL = Nothing
        gintDAME = intN
        Call sJSSETALL()
        SetMousePtr(gintMOUSE_DEFAULT)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub ReNumTeach()
        Dim intTeMax As Short
        Dim intCR As Short, intT As Short, idx As Short
        Dim fA As Object
        Dim intN As Short
        intN = gintDAME
        gintDAME = 1
        SetMousePtr(gintMOUSE_HOURGLASS)
        ' Same table-building method, applied to Teach. Only the CRLT rows of JUGYO and Sentaku
        ' and any open frmTeachS forms are rewritten.
        ReDim TranTBL(gintTeach + 1)
        For idx = 1 To gintTeach
            If Teach(idx).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Teach(idx).intNum)
            End If
            TranTBL(Teach(idx).intNum) = idx
            Teach(idx).intNum = idx
        Next
        System.Windows.Forms.Application.DoEvents()
        If gintJyugyo > 0 Then
            For idx = 1 To gintJyugyo
                JUGYO(idx).CRLT.intT = TranTBL(JUGYO(idx).CRLT.intT)
            Next
        End If
        If gintSJyugyo > 0 Then
            For idx = 1 To gintSJyugyo
                For intT = 1 To Sentaku(idx).intCRLTMAX
                    Sentaku(idx).CRLT(intT).intT = TranTBL(Sentaku(idx).CRLT(intT).intT)
                Next
            Next
        End If
        For Each fA In mdi2010.MdiChildren
            If fA.Name = "frmTeachS" Then
                fA.lblTeach.Text = VB.Str(TranTBL(Val(fA.lblTeach.Text)))
                fA.Form_DblClick()
            End If
        Next
        TranTBL = Nothing
        gintDAME = intN
        Call sJSSETALL()
        SetMousePtr(gintMOUSE_DEFAULT)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub ReNumJyugyo()
        Dim intTeMax As Short
        Dim j As Short, intDAY As Short, intHR As Short, intIN As Short
        Dim intCR As Short, intT As Short, idx As Short
        Dim fA As Object
        Dim intN As Short
        Dim intWORK(10) As Short
        intN = gintDAME
        gintDAME = 1
        SetMousePtr(gintMOUSE_HOURGLASS)
        ReDim TranTBL(gintJyugyo + 1)
        ' The bound is tracked in intMAXnum rather than read back with UBound; the table still
        ' grows only when an old number exceeds the current bound.
        Dim intMAXnum As Short = gintJyugyo + 1
        For idx = 1 To gintJyugyo
            If JUGYO(idx).intNum > intMAXnum Then
                intMAXnum = JUGYO(idx).intNum
                ReDim Preserve TranTBL(intMAXnum)
            End If
            TranTBL(JUGYO(idx).intNum) = idx
            JUGYO(idx).intNum = idx
        Next
        System.Windows.Forms.Application.DoEvents()
        ' Each day/hour cell of every class, room, lesson and teacher holds a list. intNum(0) is
        ' its length, and positions 1..intNum(0) run in parallel with intKnum and with the *2
        ' table's intJnum and intHOPT. Each list is translated and then compacted.
        For intDAY = 1 To gintDay
            For intHR = 1 To gintHour
                For idx = 1 To gintClass
                    ' intWORK(0) counts kept entries and intWORK(1..) records their old positions;
                    ' it is cleared for every cell.
                    System.Array.Clear(intWORK, 0, intWORK.Length)
                    If InClass(idx).DDHH(intDAY, intHR).intNum(0) > 0 Then
                        For intIN = 1 To InClass(idx).DDHH(intDAY, intHR).intNum(0)
                            ' Only entries whose intHOPT is below 29 are translated; others keep
                            ' their stored number unchanged.
                            If InClass2(idx).DDHH(intDAY, intHR).intHOPT(intIN) < 29 Then
                                InClass(idx).DDHH(intDAY, intHR).intNum(intIN) = TranTBL(InClass(idx).DDHH(intDAY, intHR).intNum(intIN))
                            End If
                            ' Entries that end up 0 are dropped from the list, whether they were 0
                            ' before or were mapped to 0.
                            If InClass(idx).DDHH(intDAY, intHR).intNum(intIN) > 0 Then
                                ' A True comparison is -1 in VB, so subtracting it adds 1 while
                                ' the count is below 10. At 10 it is False and the count stays 10,
                                ' so an 11th kept entry overwrites the position recorded in slot
                                ' 10.
                                intWORK(0) -= intWORK(0) < 10
                                intWORK(intWORK(0)) = intIN
                            End If
                        Next
                        ' Kept entries move down to positions 1..n in ascending order. Since
                        ' intWORK(k) >= k, each source is read before anything is written over it.
                        ' Old values past n are left in place but fall outside the new count.
                        If intWORK(0) > 0 Then
                            For intIN = 1 To intWORK(0)
                                InClass(idx).DDHH(intDAY, intHR).intNum(intIN) = InClass(idx).DDHH(intDAY, intHR).intNum(intWORK(intIN))
                                InClass(idx).DDHH(intDAY, intHR).intKnum(intIN) = InClass(idx).DDHH(intDAY, intHR).intKnum(intWORK(intIN))
                                InClass2(idx).DDHH(intDAY, intHR).intJnum(intIN) = InClass2(idx).DDHH(intDAY, intHR).intJnum(intWORK(intIN))
                                InClass2(idx).DDHH(intDAY, intHR).intHOPT(intIN) = InClass2(idx).DDHH(intDAY, intHR).intHOPT(intWORK(intIN))
                            Next
                        End If
                        ' The new length is written last. If nothing was kept it becomes 0 and the
                        ' cell reads as empty.
                        InClass(idx).DDHH(intDAY, intHR).intNum(0) = intWORK(0)
                    End If
                Next
                ' Room lists are translated and compacted exactly as the class lists above.
                For idx = 1 To gintRoom
                    System.Array.Clear(intWORK, 0, intWORK.Length)
                    If InRoom(idx).DDHH(intDAY, intHR).intNum(0) > 0 Then
                        For intIN = 1 To InRoom(idx).DDHH(intDAY, intHR).intNum(0)
                            If InRoom2(idx).DDHH(intDAY, intHR).intHOPT(intIN) < 29 Then
                                InRoom(idx).DDHH(intDAY, intHR).intNum(intIN) = TranTBL(InRoom(idx).DDHH(intDAY, intHR).intNum(intIN))
                            End If
                            If InRoom(idx).DDHH(intDAY, intHR).intNum(intIN) > 0 Then
                                intWORK(0) -= intWORK(0) < 10
                                intWORK(intWORK(0)) = intIN
                            End If
                        Next
                        If intWORK(0) > 0 Then
                            For intIN = 1 To intWORK(0)
                                InRoom(idx).DDHH(intDAY, intHR).intNum(intIN) = InRoom(idx).DDHH(intDAY, intHR).intNum(intWORK(intIN))
                                InRoom(idx).DDHH(intDAY, intHR).intKnum(intIN) = InRoom(idx).DDHH(intDAY, intHR).intKnum(intWORK(intIN))
                                InRoom2(idx).DDHH(intDAY, intHR).intJnum(intIN) = InRoom2(idx).DDHH(intDAY, intHR).intJnum(intWORK(intIN))
                                InRoom2(idx).DDHH(intDAY, intHR).intHOPT(intIN) = InRoom2(idx).DDHH(intDAY, intHR).intHOPT(intWORK(intIN))
                            Next
                        End If
                        InRoom(idx).DDHH(intDAY, intHR).intNum(0) = intWORK(0)
                    End If
                Next
                ' Lesson lists use the same translate-and-compact steps.
                For idx = 1 To gintLesson
                    System.Array.Clear(intWORK, 0, intWORK.Length)
                    If InLesson(idx).DDHH(intDAY, intHR).intNum(0) > 0 Then
                        For intIN = 1 To InLesson(idx).DDHH(intDAY, intHR).intNum(0)
                            If InLesson2(idx).DDHH(intDAY, intHR).intHOPT(intIN) < 29 Then
                                InLesson(idx).DDHH(intDAY, intHR).intNum(intIN) = TranTBL(InLesson(idx).DDHH(intDAY, intHR).intNum(intIN))
                            End If
                            If InLesson(idx).DDHH(intDAY, intHR).intNum(intIN) > 0 Then
                                intWORK(0) -= intWORK(0) < 10
                                intWORK(intWORK(0)) = intIN
                            End If
                        Next
                        If intWORK(0) > 0 Then
                            For intIN = 1 To intWORK(0)
                                InLesson(idx).DDHH(intDAY, intHR).intNum(intIN) = InLesson(idx).DDHH(intDAY, intHR).intNum(intWORK(intIN))
                                InLesson(idx).DDHH(intDAY, intHR).intKnum(intIN) = InLesson(idx).DDHH(intDAY, intHR).intKnum(intWORK(intIN))
                                InLesson2(idx).DDHH(intDAY, intHR).intJnum(intIN) = InLesson2(idx).DDHH(intDAY, intHR).intJnum(intWORK(intIN))
                                InLesson2(idx).DDHH(intDAY, intHR).intHOPT(intIN) = InLesson2(idx).DDHH(intDAY, intHR).intHOPT(intWORK(intIN))
                            Next
                        End If
                        InLesson(idx).DDHH(intDAY, intHR).intNum(0) = intWORK(0)
                    End If
                Next
                ' Teacher lists use the same translate-and-compact steps, ending the per-cell
                ' pass.
                For idx = 1 To gintTeach
                    System.Array.Clear(intWORK, 0, intWORK.Length)
                    If InTeach(idx).DDHH(intDAY, intHR).intNum(0) > 0 Then
                        For intIN = 1 To InTeach(idx).DDHH(intDAY, intHR).intNum(0)
                            If InTeach2(idx).DDHH(intDAY, intHR).intHOPT(intIN) < 29 Then
                                InTeach(idx).DDHH(intDAY, intHR).intNum(intIN) = TranTBL(InTeach(idx).DDHH(intDAY, intHR).intNum(intIN))
                            End If
                            If InTeach(idx).DDHH(intDAY, intHR).intNum(intIN) > 0 Then
                                intWORK(0) -= intWORK(0) < 10
                                intWORK(intWORK(0)) = intIN
                            End If
                        Next
                        If intWORK(0) > 0 Then
                            For intIN = 1 To intWORK(0)
                                InTeach(idx).DDHH(intDAY, intHR).intNum(intIN) = InTeach(idx).DDHH(intDAY, intHR).intNum(intWORK(intIN))
                                InTeach(idx).DDHH(intDAY, intHR).intKnum(intIN) = InTeach(idx).DDHH(intDAY, intHR).intKnum(intWORK(intIN))
                                InTeach2(idx).DDHH(intDAY, intHR).intJnum(intIN) = InTeach2(idx).DDHH(intDAY, intHR).intJnum(intWORK(intIN))
                                InTeach2(idx).DDHH(intDAY, intHR).intHOPT(intIN) = InTeach2(idx).DDHH(intDAY, intHR).intHOPT(intWORK(intIN))
                            Next
                        End If
                        InTeach(idx).DDHH(intDAY, intHR).intNum(0) = intWORK(0)
                    End If
                Next
            Next
        Next
        ' Unlike the other renumbering subs, no open forms are updated here; TranTBL is released
        ' and gintDAME restored before sJSSETALL.
        TranTBL = Nothing
        gintDAME = intN
        Call sJSSETALL()
        SetMousePtr(gintMOUSE_DEFAULT)
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Module
