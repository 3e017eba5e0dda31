' Renumbers lessons and priority lessons into a dense 1..n order, then rewrites every stored
' reference to them, and also builds paired class and room records. Each renumbering routine fills
' TranTBL as an old-number-to-new-number table, runs every dependent array through it, and erases
' it at the end. Any old number with no current owner maps to 0, and the schedule compaction drops
' those entries. Both renumbering routines hold gintDAME at 1 while they work, restore it
' afterwards and then call sJSSETALL. fsMTrim strips blanks from text, and subMakeClassRoom
' appends class and room records in matching pairs.
Imports System.Math
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.IO.Path
Imports MeldeVo.定義
Imports MeldeVo.basCommon
Imports MeldeVo.MeldeVo
Imports System.Windows.Forms.MessageBoxIcon
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.DialogResult
Imports Microsoft.VisualBasic.FileIO
Partial Module MainAndSub

    ''' <summary>
    ''' Renumbers Sentaku so each entry's intNum equals its index. It then remaps and compacts the
    ''' slot lists of every class, room, lesson and teacher for every day and hour.
    ''' </summary>
    Sub ReNumSJyugyo()
        'この処理にて、優先指定授業の時数番号を整理
        Dim i, j As Short, h As Short, k As Short, s As Short, DciSu(10) As Short, XX As Integer
        ' The caller's gintDAME is saved in XX, forced to 1 for the whole pass, and put back
        ' before sJSSETALL runs.
        XX = gintDAME
        gintDAME = 1
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        ' The table starts at 0..gintSJyugyo+1 and grows further only when an old number exceeds
        ' its bound. Indexes never assigned stay 0.
        ReDim TranTBL(0 To gintSJyugyo + 1)
        For j = 1 To gintSJyugyo
            If Sentaku(j).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(0 To Sentaku(j).intNum)
            End If
            ' Records old→new before overwriting intNum. For example, if Sentaku(3) had intNum 7,
            ' then TranTBL(7)=3 and the entry becomes 3.
            TranTBL(Sentaku(j).intNum) = j
            Sentaku(j).intNum = j
        Next j
        ' Lets the form repaint after the table is built and before the long day/hour/object
        ' loops.
        Application.DoEvents()
        For k = 1 To gintDay
            For h = 1 To gintHour
                For i = 1 To gintClass
                    Array.Clear(DciSu, 0, DciSu.Length)
                    If InClass(i).DDHH(k, h).intNum(0) > 0 Then
                        For s = 1 To InClass(i).DDHH(k, h).intNum(0)
                            ' Only entries whose intHOPT exceeds 29 carry a Sentaku number, so
                            ' only they are translated. Other entries keep their number unchanged.
                            If InClass2(i).DDHH(k, h).intHOPT(s) > 29 Then
                                InClass(i).DDHH(k, h).intNum(s) = TranTBL(InClass(i).DDHH(k, h).intNum(s))
                            End If
                            ' An entry whose number is 0, including one just translated from an
                            ' unmapped old number, is not recorded and so disappears in the
                            ' compaction below.
                            If InClass(i).DDHH(k, h).intNum(s) > 0 Then
                                ' A VB comparison gives True as -1, so subtracting it adds 1 while
                                ' the count is below 10. At 10 it stays 10, and later entries
                                ' overwrite DciSu(10).
                                DciSu(0) -= (DciSu(0) < 10)
                                DciSu(DciSu(0)) = s
                            End If
                        Next
                        ' ここでDciSu(0)人分の重複する人データが格納されている
                        If DciSu(0) > 0 Then
                            ' The copy runs forward in place. This works because DciSu(s) is never
                            ' less than s, so no source entry is overwritten before it is read.
                            ' For example, kept positions 2,5 move to 1,2.
                            For s = 1 To DciSu(0)
                                InClass(i).DDHH(k, h).intNum(s) = InClass(i).DDHH(k, h).intNum(DciSu(s))
                                InClass(i).DDHH(k, h).intKnum(s) = InClass(i).DDHH(k, h).intKnum(DciSu(s))
                                InClass2(i).DDHH(k, h).intJnum(s) = InClass2(i).DDHH(k, h).intJnum(DciSu(s))
                                InClass2(i).DDHH(k, h).intHOPT(s) = InClass2(i).DDHH(k, h).intHOPT(DciSu(s))
                            Next
                        End If
                        ' The count is written even when it is 0, which leaves the slot empty.
                        InClass(i).DDHH(k, h).intNum(0) = DciSu(0)
                        ' (Class)次の人に移行
                    End If
                Next i

                ' Rooms get the same translate-and-compact pass as classes, using InRoom and
                ' InRoom2.
                For i = 1 To gintRoom
                    Array.Clear(DciSu, 0, DciSu.Length)
                    If InRoom(i).DDHH(k, h).intNum(0) > 0 Then
                        For s = 1 To InRoom(i).DDHH(k, h).intNum(0)
                            If InRoom2(i).DDHH(k, h).intHOPT(s) > 29 Then
                                InRoom(i).DDHH(k, h).intNum(s) = TranTBL(InRoom(i).DDHH(k, h).intNum(s))
                            End If
                            If InRoom(i).DDHH(k, h).intNum(s) > 0 Then
                                DciSu(0) -= (DciSu(0) < 10)
                                DciSu(DciSu(0)) = s
                            End If
                        Next
                        ' ここでDciSu(0)人分の重複する人データが格納されている
                        If DciSu(0) > 0 Then
                            For s = 1 To DciSu(0)
                                InRoom(i).DDHH(k, h).intNum(s) = InRoom(i).DDHH(k, h).intNum(DciSu(s))
                                InRoom(i).DDHH(k, h).intKnum(s) = InRoom(i).DDHH(k, h).intKnum(DciSu(s))
                                InRoom2(i).DDHH(k, h).intJnum(s) = InRoom2(i).DDHH(k, h).intJnum(DciSu(s))
                                InRoom2(i).DDHH(k, h).intHOPT(s) = InRoom2(i).DDHH(k, h).intHOPT(DciSu(s))
                            Next
                        End If
                        InRoom(i).DDHH(k, h).intNum(0) = DciSu(0)
                        ' (Room)次の人に移行
                    End If
                Next i

                ' Lessons get the same translate-and-compact pass.
                For i = 1 To gintLesson
                    Array.Clear(DciSu, 0, DciSu.Length)
                    If InLesson(i).DDHH(k, h).intNum(0) > 0 Then
                        For s = 1 To InLesson(i).DDHH(k, h).intNum(0)
                            If InLesson2(i).DDHH(k, h).intHOPT(s) > 29 Then
                                InLesson(i).DDHH(k, h).intNum(s) = TranTBL(InLesson(i).DDHH(k, h).intNum(s))
                            End If
                            If InLesson(i).DDHH(k, h).intNum(s) > 0 Then
                                DciSu(0) -= (DciSu(0) < 10)
                                DciSu(DciSu(0)) = s
                            End If
                        Next
                        ' ここでDciSu(0)人分の重複する人データが格納されている
                        If DciSu(0) > 0 Then
                            For s = 1 To DciSu(0)
                                InLesson(i).DDHH(k, h).intNum(s) = InLesson(i).DDHH(k, h).intNum(DciSu(s))
                                InLesson(i).DDHH(k, h).intKnum(s) = InLesson(i).DDHH(k, h).intKnum(DciSu(s))
                                InLesson2(i).DDHH(k, h).intJnum(s) = InLesson2(i).DDHH(k, h).intJnum(DciSu(s))
                                InLesson2(i).DDHH(k, h).intHOPT(s) = InLesson2(i).DDHH(k, h).intHOPT(DciSu(s))
                            Next
                        End If
                        InLesson(i).DDHH(k, h).intNum(0) = DciSu(0)
                        ' (Lesson)次の人に移行
                    End If
                Next i

                ' Teachers get the same translate-and-compact pass.
                For i = 1 To gintTeach
                    Array.Clear(DciSu, 0, DciSu.Length)
                    If InTeach(i).DDHH(k, h).intNum(0) > 0 Then
                        For s = 1 To InTeach(i).DDHH(k, h).intNum(0)
                            If InTeach2(i).DDHH(k, h).intHOPT(s) > 29 Then
                                InTeach(i).DDHH(k, h).intNum(s) = TranTBL(InTeach(i).DDHH(k, h).intNum(s))
                            End If
                            If InTeach(i).DDHH(k, h).intNum(s) > 0 Then
                                DciSu(0) -= (DciSu(0) < 10)
                                DciSu(DciSu(0)) = s
                            End If
                        Next
                        ' ここでDciSu(0)人分の重複する人データが格納されている
                        If DciSu(0) > 0 Then
                            For s = 1 To DciSu(0)
                                InTeach(i).DDHH(k, h).intNum(s) = InTeach(i).DDHH(k, h).intNum(DciSu(s))
                                InTeach(i).DDHH(k, h).intKnum(s) = InTeach(i).DDHH(k, h).intKnum(DciSu(s))
                                InTeach2(i).DDHH(k, h).intJnum(s) = InTeach2(i).DDHH(k, h).intJnum(DciSu(s))
                                InTeach2(i).DDHH(k, h).intHOPT(s) = InTeach2(i).DDHH(k, h).intHOPT(DciSu(s))
                            Next
                        End If
                        InTeach(i).DDHH(k, h).intNum(0) = DciSu(0)
                        ' (Teach)次の人に移行
                    End If
                Next i

            Next h
        Next k
        Erase TranTBL
        gintDAME = XX
        ' Called after gintDAME is restored, so it runs with the caller's setting over the
        ' renumbered data.
        Call sJSSETALL()
        Call SetMousePtr(gintMOUSE_DEFAULT)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Renumbers Lesson so each intNum equals its index. It then rewrites lesson references in
    ''' JUGYO, Sentaku, gintOPTKam and any open frmLessonS windows.
    ''' </summary>
    Sub ReNumLesson()
        'この処理にて、講座番号を整理
        Dim i, j, k, l, p As Short, XX As Integer
        XX = gintDAME
        gintDAME = 1
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        ' Example: with three lessons numbered 5, 2, 9, the table grows to 0..9 and gets
        ' TranTBL(5)=1, TranTBL(2)=2 and TranTBL(9)=3. Every other index maps to 0.
        ReDim TranTBL(0 To gintLesson + 1)
        For i = 1 To gintLesson
            If Lesson(i).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(0 To Lesson(i).intNum)
            End If
            TranTBL(Lesson(i).intNum) = i
            Lesson(i).intNum = i
        Next i
        Dim dfrmLessonS As Object
        Application.DoEvents()
        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' Every JUGYO entry's lesson field is translated, and all of them must pass
                ' through the same table before it is erased.
                JUGYO(i).CRLT.intL = TranTBL(JUGYO(i).CRLT.intL)
            Next i
        End If
        If gintSJyugyo > 0 Then
            For i = 1 To gintSJyugyo
                For p = 1 To Sentaku(i).intCRLTMAX
                    ' Only CRLT(1..intCRLTMAX) of each Sentaku entry is translated, so positions
                    ' past intCRLTMAX keep their old values.
                    Sentaku(i).CRLT(p).intL = TranTBL(Sentaku(i).CRLT(p).intL) ' CRLT
                Next p
            Next i
        End If
        ' でもって、gintOPTKamも
        If gintOPTKamMAX > 0 Then
            For i = 1 To gintOPTKamMAX
                ' Rows 1 to 3 of each gintOPTKam column hold lesson numbers, and all three are
                ' remapped.
                gintOPTKam(1, i) = TranTBL(gintOPTKam(1, i))
                gintOPTKam(2, i) = TranTBL(gintOPTKam(2, i))
                gintOPTKam(3, i) = TranTBL(gintOPTKam(3, i))
            Next
        End If


        ' The forms are reached late-bound through Object, so Name, lblLesson and Form_DblClick
        ' are resolved at run time. Only children named "frmLessonS" are touched.
        For Each dfrmLessonS In mdi2010.MdiChildren()
            If "frmLessonS" = dfrmLessonS.Name Then
                ' Val reads the old number from the label and the table maps it. Str then writes
                ' it back with a leading space for non-negative values.
                dfrmLessonS.lblLesson.Text = Str(TranTBL(Val(dfrmLessonS.lblLesson.Text)))
                dfrmLessonS.Form_DblClick()
            End If
        Next
        Erase TranTBL
        gintDAME = XX
        Call sJSSETALL()
        Call SetMousePtr(gintMOUSE_DEFAULT)
        Application.DoEvents()

    End Sub
    Function fsMTrim(ByVal strS As String) As String
        '------------------------------------------------------------------------------
        '   機能：文字列を左詰めし、スペース、タブを除く
        ' 引数：strS   --> 対象文字列
        ' 戻値：編集後の文字列
        '------------------------------------------------------------------------------
        Dim [iS] As Short, i As Short, strBuff As String
        Dim strC As String

        fsMTrim = ""

        [iS] = Len(strS)
        If [iS] = 0 Then Exit Function

        For i = 1 To [iS]
            strC = Mid(strS, i, 1)
            ' Each character is kept only if it is none of the three blank characters, and kept
            ' characters are appended in their original order.
            If strC <> "　" And strC <> " " And strC <> vbTab Then
                fsMTrim = fsMTrim & strC
            End If
        Next

    End Function
    ''' <summary>
    ''' Appends iNen × iCls classes, each with a room created alongside it. For example, 2 years × 3
    ''' classes adds 6 of each.
    ''' </summary>
    Sub subMakeClassRoom(ByVal iNen As Short, ByVal iCls As Short, ByVal strH As String, ByVal istrN As Short, ByVal istrC As Short)
        Dim i As Short, j As Short, strN As String, strC As String

        ' While this is active, a statement that raises a run-time error is skipped and execution
        ' continues with the next one.
        On Error Resume Next

        ' On the first build, the arrays are reset and slot 0 gets blank names.
        If gintClass = 0 Then
            ReDim Class_Renamed(1)
            ReDim InClass(1), InClass2(1)
            Class_Renamed(0).strName = ""
            Class_Renamed(0).strName1 = ""
            Class_Renamed(0).strName2 = ""
        End If

        If gintRoom = 0 Then
            ReDim Room(1), InRoom(1), InRoom2(1)
            Room(0).strName = ""
            Room(0).strName1 = ""
            Room(0).strName2 = ""
        End If

        ' When gintClass is 0, this trims Class_Renamed back to slot 0 before the loop starts
        ' appending.
        ReDim Preserve Class_Renamed(0 To gintClass)

        For i = 1 To iNen
            strN = ""
            ' istrN selects the year part: 1 uses gstrNumNM, 2 uses gstrNumGN, and 3 uses both in
            ' that order.
            If istrN = 1 Or istrN = 3 Then
                strN = strN & gstrNumNM(i)
            End If
            If istrN = 2 Or istrN = 3 Then
                strN = strN & gstrNumGN(i)
            End If
            For j = 1 To iCls
                strC = ""
                ' istrC works as bits: 1 adds gstrNumNM, 2 adds gstrNumGN and 4 adds gstrNumAB.
                ' For example, 5 gives gstrNumNM(j) & gstrNumAB(j).
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    strC = strC & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    strC = strC & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    strC = strC & gstrNumAB(j)
                End If
                gintClass = gintClass + 1
                ' The count is incremented before the arrays are grown, so the new record always
                ' lands at index gintClass. InClass and InClass2 are grown in step with it.
                ReDim Preserve Class_Renamed(0 To gintClass), InClass(0 To gintClass), InClass2(0 To gintClass)
                System.Windows.Forms.Application.DoEvents()
                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = strN & strH & strC
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow)
                ' strName2 omits strH, unlike strName and strName1, which contain strN & strH &
                ' strC.
                Class_Renamed(gintClass).strName2 = StrConv(strN & strC, vbNarrow)
                ' intRoom names the room created alongside, the next one after gintRoom.
                Class_Renamed(gintClass).intRoom = gintRoom + 1
                Class_Renamed(gintClass).intLEN = 1
                ' Years past 15 all share gstrNEN(16).
                If i < 16 Then Class_Renamed(gintClass).strZoku1 = gstrNEN(i) Else Class_Renamed(gintClass).strZoku1 = gstrNEN(16)
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""

                gintRoom = gintRoom + 1
                ReDim Preserve Room(0 To gintRoom), InRoom(0 To gintRoom), InRoom2(0 To gintRoom)
                System.Windows.Forms.Application.DoEvents()
                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName = strN & strH & strC
                Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow)
                Room(gintRoom).strName2 = StrConv(strN & strC, vbNarrow)
                Room(gintRoom).intRoom = gintRoom
                Room(gintRoom).intLEN = 1
                If i < 16 Then Room(gintRoom).strZoku1 = gstrNEN(i) Else Room(gintRoom).strZoku1 = gstrNEN(16)
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""

                Class_Renamed(gintClass).strsCHOOL = gstrGakkoFLG
                ' Clone gives each class and room its own copy of the gintKihon.iNM array, so
                ' later edits to one record do not alter the others.
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone

                Room(gintRoom).strsCHOOL = gstrGakkoFLG
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
            Next j
        Next i

        ' Normal error raising is restored before returning.
        On Error GoTo 0
    End Sub

End Module
