' Handles a mouse release over the timetable picture for the elective group SNo. It maps the
' release point to a day and period cell and takes the lesson block from the grid selection or
' from that slot, where a block is the run of entries that share one intJnum. The cell's slot code
' decides the action: place the block as fixed after checks and OkCancel confirmations, call
' sOutKakutei2, or lower 40-series codes by 10. Afterwards it moves the grid selection to the next
' block and repaints. It reads and changes form-level state (DwnFlg, JCNO, ROWI, JNO, the Sentaku
' arrays and the counters) and does nothing unless DwnFlg is nonzero on entry.
Option Strict Off
Option Explicit On
Partial Friend Class frmSJyugyo
	Inherits System.Windows.Forms.Form
	
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        ' MouseButtons.Left is &H100000, so integer division gives 1 for left, 2 for right and 4
        ' for middle.
        Dim Button As Integer = eventArgs.Button \ &H100000


        ' CInt(True) is -1, so Abs gives 1 while Shift is held and 0 otherwise.
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))

        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        If DwnFlg = 0 Or SNo <= 0 Then Exit Sub
        ' The flag is cleared first, so a second release without it being set again returns at
        ' once.
        DwnFlg = 0

        'UPGRADE_WARNING: This On Error statement ignores all errors. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="E1034813-EF1C-4BC5-AC11-975A824E81FC"'
        On Error Resume Next
        ' Under On Error Resume Next, a failing statement such as an out-of-range array access is
        ' skipped and execution continues with the next line.
        Dim i, JCNOS, JCNOE As Integer
        ' SColRowRange fills JCNOS and JCNOE from the current selection. With nothing selected,
        ' the cell in column JCNO, row 1 is selected first.
        If grdSJyu.SelectedCells.Count > 0 Then
            Call grdSJyu.SColRowRange(0, 0, JCNOS, JCNOE)
        Else
            ' Lesson entries start at grid column 7, so JCNO - 6 is the entry index; column 9
            ' gives entry 3.
            If JCNO - 6 > 0 And JCNO - 6 <= Sentaku(SNo).JYU.numMAX Then
                grdSJyu.Item(JCNO, 1).Selected = True
                Call grdSJyu.SColRowRange(0, 0, JCNOS, JCNOE)
            Else
                Exit Sub
            End If
        End If
        ' JCNOS must lie in 1..gintSJyugyo and ROWI in 1..intCRLTMAX before either is used as an
        ' index.
        If JCNOS > gintSJyugyo Or JCNOS <= 0 Then Exit Sub


        If ROWI > Sentaku(SNo).intCRLTMAX Or ROWI <= 0 Then Exit Sub

        JNO = ROWI

        If Sentaku(SNo).JYU.numMAX <= 0 Then Exit Sub

        If JCNO > 0 And JCNO < 32 Then
        End If
        Dim jj, kk, JCNUM, ii, jj2, JJ3, kk2, iz As Integer
        Dim ix, iy As Boolean
        ' Int returns a Double, which Option Strict Off lets narrow to Integer. With pXX = 40 and
        ' X = 95, Int(2.375) + 1 gives day 3; periods come from Y and pYY the same way.
        jj = Int(X / pXX) + 1
        kk = Int(Y / pYY) + 1
        If jj > gintDay Or kk > gintHour Or jj <= 0 Then Exit Sub
        If kk <= 0 Then Exit Sub

        ' Every row needs a class, a lesson, a teacher and a room. The room may be 0 when gSPFlg2
        ' is nonzero, and the teacher may be 0 when gSPFlg is nonzero. The first row that fails
        ' stops the scan.
        For i = 1 To Sentaku(SNo).intCRLTMAX
            If Sentaku(SNo).CRLT(i).intC = 0 Or (Sentaku(SNo).CRLT(i).intR = 0 And gSPFlg2 = 0) Or Sentaku(SNo).CRLT(i).intL = 0 Or (Sentaku(SNo).CRLT(i).intT = 0 And gSPFlg = 0) Then
                ix = True

                Exit For
            End If
        Next i

        If ix = True Then
            MsgBox("授業を駒入れするために必要な設定項目が不足しています。設定を確認してください。", MsgBoxStyle.OkOnly, "サンプルのＡＩ時間割 2019 Pro 体験版　")
            Exit Sub
        End If

        ' For a slot code above 1 other than 9, the block is taken from the entry already at this
        ' day and period, or entry 1 if none matches. For any other code it comes from the
        ' selected column JCNOE, falling back to entry 1.
        If Sentaku(SNo).iOPT.iNM(jj, kk) > 1 And Sentaku(SNo).iOPT.iNM(jj, kk) <> 9 Then
            JCNOS = 1
            For i = 1 To Sentaku(SNo).JYU.numMAX
                If Sentaku(SNo).JYU.intDnum(i) = jj And Sentaku(SNo).JYU.intHnum(i) = kk Then
                    JCNOS = i
                    Exit For
                End If
            Next i
        Else
            If JCNOE > 6 Then
                JCNOS = JCNOE - 6
                If Sentaku(SNo).JYU.numMAX < JCNOS Then JCNOS = 1
            Else
                JCNOS = 1
            End If
        End If


        ' JCNOS moves back to the first entry sharing its intJnum, and JCNUM counts those entries.
        ' If entries 3, 4 and 5 share one, clicking on 4 gives JCNOS 3 and JCNUM 3.
        JCNUM = 0
        JJ3 = Sentaku(SNo).JYU.intJnum(JCNOS)
        ' X is reused here as the loop index, so the click coordinate is no longer held after this
        ' loop.
        For X = 1 To Sentaku(SNo).JYU.numMAX
            If Sentaku(SNo).JYU.intJnum(X) = JJ3 Then
                If JCNUM = 0 Then
                    JCNOS = X
                End If
                JCNUM = JCNUM + 1
            End If
        Next
        Select Case Sentaku(SNo).iOPT.iNM(jj, kk)
            Case 1, 9, 57
                iy = False
                ' On an LHR slot (code 57), any row whose lesson name is not one of the four LHR
                ' spellings blocks placement.
                If Sentaku(SNo).intCRLTMAX > 0 And Sentaku(SNo).iOPT.iNM(jj, kk) = 57 Then
                    For i = 1 To Sentaku(SNo).intCRLTMAX
                        If Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName) <> "LHR" And Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName) <> "ＬＨＲ" And Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName) <> "学活" And Trim(Lesson(Sentaku(SNo).CRLT(i).intL).strName) <> "がっかつ" Then
                            iy = True

                            Exit For

                        End If

                    Next i
                End If
                If iy = True Then
                    MsgBox("ＬＨＲの時間に授業を配置することはできません", , "確定授業の配置エラー")
                    Exit Sub
                End If
                ' The codes listed lead to placement. Codes 10, 20 and 40 show a refusal, and any
                ' other code places nothing.
                Select Case fschkCRLT2(SNo, JCNOS, JCNUM, jj, kk)
                    Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 55, 56, 57, 58, 59, 30
                        ' Result 30 is accepted only on an LHR slot; elsewhere it shows the
                        ' overflow message and nothing is placed.
                        If (fschkCRLT2(SNo, JCNOS, JCNUM, jj, kk) = 30 And Sentaku(SNo).iOPT.iNM(jj, kk) <> 57) Then
                            MsgBox("クラスや教室の授業時間からはみ出します", MsgBoxStyle.Exclamation, "確定授業")

                        Else
                            Dim strCRLT2, strCRLT, CLRRROOM, defCLRROOM As String
                            strCRLT = ""
                            strCRLT2 = ""
                            CLRRROOM = ""
                            defCLRROOM = ""
                            ' The block covers periods kk through kk + JCNUM - 1. Periods past
                            ' gintHour are skipped, and only rows whose jFlg has "○" at position
                            ' JCNOS are examined.
                            For kk2 = kk To (kk + JCNUM - 1)
                                If kk2 <= gintHour Then
                                    For jj2 = 1 To Sentaku(SNo).intCRLTMAX
                                        If InClass(Sentaku(SNo).CRLT(jj2).intC).DDHH(jj, kk2).intNum(0) > 0 And Mid(New String(Sentaku(SNo).CRLT(jj2).jFlg), JCNOS, 1) = "○" Then
                                            For i = 1 To InClass(Sentaku(SNo).CRLT(jj2).intC).DDHH(jj, kk2).intNum(0)
                                                JJ3 = InClass(Sentaku(SNo).CRLT(jj2).intC).DDHH(jj, kk2).intNum(i)
                                                Select Case InClass2(Sentaku(SNo).CRLT(jj2).intC).DDHH(jj, kk2).intHOPT(i)
                                                    ' Codes 20 to 23 mark a fixed lesson from JUGYO.
                                                    ' Only the first one found is named, and "など" is
                                                    ' appended at most once for any further ones.
                                                    Case 20, 21, 22, 23
                                                        If strCRLT2 = "" Then
                                                            strCRLT2 = Trim(Class_Renamed(Sentaku(SNo).CRLT(jj2).intC).strName) & "クラスに" & Trim(Teach(JUGYO(JJ3).CRLT.intT).strName) & "先生の" & Trim(Lesson(JUGYO(JJ3).CRLT.intL).strName) & "の確定授業"
                                                        Else
                                                            If Strings.Right(strCRLT2, 2) <> "など" Then
                                                                strCRLT2 = strCRLT2 & "など"
                                                            End If
                                                        End If
                                                    Case 40, 41, 42, 43
                                                        ii = 1
                                                        ' For an elective (codes 40 to 43), JJ3 indexes
                                                        ' another Sentaku group. Its row with the same class
                                                        ' supplies the teacher and lesson names, and ii
                                                        ' stays 1 if no row matches.
                                                        For iz = 1 To Sentaku(JJ3).intCRLTMAX
                                                            If Sentaku(SNo).CRLT(jj2).intC = Sentaku(JJ3).CRLT(iz).intC Then
                                                                ii = iz
                                                                Exit For
                                                            End If
                                                        Next
                                                        If strCRLT2 = "" Then
                                                            strCRLT2 = Trim(Class_Renamed(Sentaku(SNo).CRLT(jj2).intC).strName) & "クラスに" & Trim(Teach(Sentaku(JJ3).CRLT(ii).intT).strName) & "先生の" & Trim(Lesson(Sentaku(JJ3).CRLT(ii).intL).strName) & "の確定の選択授業"
                                                        Else
                                                            If Strings.Right(strCRLT2, 2) <> "など" Then
                                                                strCRLT2 = strCRLT2 & "など"
                                                            End If
                                                        End If

                                                End Select
                                            Next i
                                        End If
                                        If InTeach(Sentaku(SNo).CRLT(jj2).intT).DDHH(jj, kk2).intNum(0) > 0 And Mid(New String(Sentaku(SNo).CRLT(jj2).jFlg), JCNOS, 1) = "○" Then
                                            For i = 1 To InTeach(Sentaku(SNo).CRLT(jj2).intT).DDHH(jj, kk2).intNum(0)
                                                JJ3 = InTeach(Sentaku(SNo).CRLT(jj2).intT).DDHH(jj, kk2).intNum(i)
                                                Select Case InTeach2(Sentaku(SNo).CRLT(jj2).intT).DDHH(jj, kk2).intHOPT(i)
                                                    Case 20, 21, 22, 23
                                                        If strCRLT = "" Then
                                                            strCRLT = Trim(Teach(Sentaku(SNo).CRLT(jj2).intT).strName) & "先生に" & Trim(Class_Renamed(JUGYO(JJ3).CRLT.intC).strName) & "クラスの" & Trim(Lesson(JUGYO(JJ3).CRLT.intL).strName) & "の確定授業"
                                                        Else
                                                            If Strings.Right(strCRLT, 2) <> "など" Then
                                                                strCRLT = strCRLT & "など"
                                                            End If
                                                        End If
                                                    Case 40, 41, 42, 43
                                                        ii = 1
                                                        For iz = 1 To Sentaku(JJ3).intCRLTMAX
                                                            ' Same lookup as for classes, matched on the teacher
                                                            ' instead.
                                                            If Sentaku(SNo).CRLT(jj2).intT = Sentaku(JJ3).CRLT(iz).intT Then
                                                                ii = iz
                                                                Exit For
                                                            End If
                                                        Next
                                                        If strCRLT = "" Then
                                                            strCRLT = Trim(Teach(Sentaku(SNo).CRLT(jj2).intT).strName) & "先生に" & Trim(Class_Renamed(Sentaku(JJ3).CRLT(ii).intC).strName) & "クラスの" & Trim(Lesson(Sentaku(JJ3).CRLT(ii).intL).strName) & "の確定の選択授業"
                                                        Else
                                                            If Strings.Right(strCRLT, 2) <> "など" Then
                                                                strCRLT = strCRLT & "など"
                                                            End If
                                                        End If
                                                End Select
                                            Next i
                                        End If
                                        If InRoom(Sentaku(SNo).CRLT(jj2).intR).DDHH(jj, kk2).intNum(0) > 0 And Mid(New String(Sentaku(SNo).CRLT(jj2).jFlg), JCNOS, 1) = "○" Then
                                            ' A room is reported only when its occupancy count has
                                            ' reached intLEN. Only consecutive repeats of one room
                                            ' name are suppressed, so the list reads A、B and not
                                            ' A、A、B.
                                            If InRoom(Sentaku(SNo).CRLT(jj2).intR).DDHH(jj, kk2).intNum(0) >= Room(Sentaku(SNo).CRLT(jj2).intR).intLEN Then
                                                For i = 1 To InRoom(Sentaku(SNo).CRLT(jj2).intR).DDHH(jj, kk2).intNum(0)
                                                    Select Case InRoom2(Sentaku(SNo).CRLT(jj2).intR).DDHH(jj, kk2).intHOPT(i)
                                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                                            If CLRRROOM = "" Then
                                                                CLRRROOM = Trim(Room(Sentaku(SNo).CRLT(jj2).intR).strName)
                                                            Else
                                                                If defCLRROOM <> Trim(Room(Sentaku(SNo).CRLT(jj2).intR).strName) Then
                                                                    CLRRROOM = CLRRROOM & "、" & Trim(Room(Sentaku(SNo).CRLT(jj2).intR).strName)
                                                                End If

                                                            End If
                                                            defCLRROOM = Trim(Room(Sentaku(SNo).CRLT(jj2).intR).strName)
                                                    End Select
                                                Next i
                                            End If
                                        End If
                                    Next jj2
                                End If
                            Next kk2
                            ' jj2 holds the MsgBox result. It stays 0 when no dialog is shown, and
                            ' Cancel returns 2.
                            jj2 = 0

                            ' Class and teacher clashes share one dialog when both exist.
                            If strCRLT <> "" And strCRLT2 <> "" Then
                                jj2 = MsgBox(strCRLT2 & "と、" & strCRLT & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", MsgBoxStyle.OkCancel, "確定授業の重複配置")

                            Else
                                If strCRLT <> "" Or strCRLT2 <> "" Then
                                    jj2 = MsgBox(strCRLT2 & strCRLT & "がすでに配置されています。同じ時間に重複して授業を配置してよろしいですか？", MsgBoxStyle.OkCancel, "確定授業の重複配置")

                                End If


                            End If
                            ' The room dialog appears only if the clash dialog was not cancelled.
                            If jj2 <> 2 And CLRRROOM <> "" Then
                                jj2 = MsgBox(CLRRROOM & "の教室の同時収容数がすでに一杯です。同じ時間に重複して授業を配置してよろしいですか？。", MsgBoxStyle.OkCancel, "確定授業の重複配置")

                            End If
                            If jj2 <> 2 Then


                                ' Both counters and sItteS are updated before the block is
                                ' written, the same as in the other two branches below.
                                TesuCNT = TesuCNT + 1
                                ItteCount = ItteCount + 1
                                Call sItteS(SNo)
                                Call sSetKakutei2(2, SNo, JCNOS, JCNUM, jj, kk)

                                ' Column 0 of each row is cleared after the change.
                                For i = 1 To Sentaku(SNo).intCRLTMAX
                                    grdSJyu.Item(0, i).Value = ""
                                    For kk2 = (JCNOS + 6) To JCNOS + JCNUM + 5
                                    Next kk2
                                Next i
                            Else
                                ' Leaving here also skips the selection advance and the repaint at
                                ' the end.
                                Exit Sub
                            End If
                        End If
                    Case 10
                        MsgBox("先生の禁制時間があるので確定授業を配置できません", MsgBoxStyle.Exclamation, "確定授業")
                    Case 20
                        MsgBox("科目の禁制時間から始まる確定授業を配置できません", MsgBoxStyle.Exclamation, "確定授業")
                    Case 40
                        MsgBox("他の確定授業が配置されています", MsgBoxStyle.Exclamation, "確定授業")
                End Select
                ' This runs after every fschkCRLT2 result, including refusals, so the selection
                ' moves on even when nothing was placed.
                If JCNOS + JCNUM - 1 <= 32 Then
                    JCNO = JCNOE


                    If JCNOS + JCNUM - 1 < Sentaku(SNo).JYU.numMAX Then
                        grdSJyu.ClearSelection()
                        ' Entry n sits in column n + 6, so this selects the entry right after the
                        ' block. With JCNOS 3 and JCNUM 3 that is column 12, entry 6.
                        grdSJyu.Item(JCNOS + JCNUM + 6, ROWI).Selected = True
                        JCNOS = JCNO - 6
                    Else
                        grdSJyu.ClearSelection()

                        ' When the block ends at or after numMAX, the selection wraps to column 7,
                        ' which is entry 1.
                        grdSJyu.Item(7, ROWI).Selected = True
                        JCNOS = 1
                    End If
                End If
            ' For slot codes 30 to 33 the block is passed to sOutKakutei2 directly, with no checks
            ' or confirmation.
            Case 30, 31, 32, 33
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Call sItteS(SNo)
                Call sOutKakutei2(1, SNo, JCNOS, JCNUM, jj, kk)

                For i = 1 To Sentaku(SNo).intCRLTMAX
                    grdSJyu.Item(0, i).Value = ""
                    For kk2 = (JCNOS + 6) To JCNOS + JCNUM + 5
                    Next kk2
                Next i
                If JCNOS + JCNUM - 1 <= 32 Then
                    JCNO = JCNOE


                    If JCNOS + JCNUM - 1 < Sentaku(SNo).JYU.numMAX Then
                        grdSJyu.ClearSelection()
                        grdSJyu.Item(JCNOS + JCNUM + 6, ROWI).Selected = True
                        JCNOS = JCNO - 6
                    Else
                        grdSJyu.ClearSelection()

                        grdSJyu.Item(7, ROWI).Selected = True
                        JCNOS = 1
                    End If
                End If
            ' For elective codes 40 to 43 the slot and lesson codes are lowered in place instead
            ' of calling a placement routine.
            Case 40, 41, 42, 43

                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Call sItteS(SNo)
                For kk2 = 1 To JCNUM
                    ' Each of the JCNUM periods from the block's first period onward loses 10 in both
                    ' the slot code and the lesson's intHOPT, so 41 becomes 31. Those periods must lie
                    ' within iOPT's bounds.
                    Sentaku(SNo).iOPT.iNM(jj, Sentaku(SNo).JYU.intHnum(JCNOS) + kk2 - 1) = Sentaku(SNo).iOPT.iNM(jj, Sentaku(SNo).JYU.intHnum(JCNOS) + kk2 - 1) - 10
                    Sentaku(SNo).JYU.intHOPT(JCNOS + kk2 - 1) = Sentaku(SNo).JYU.intHOPT(JCNOS + kk2 - 1) - 10
                Next kk2

                ' sJSSETALL runs after the codes change and before the grid is cleared.
                Call sJSSETALL(False)

                For i = 1 To Sentaku(SNo).intCRLTMAX
                    grdSJyu.Item(0, i).Value = ""
                    For kk2 = (JCNOS + 6) To JCNOS + JCNUM + 5
                    Next kk2
                Next i
                If JCNOS + JCNUM - 1 <= 32 Then
                    JCNO = JCNOE


                    If JCNOS + JCNUM - 1 < Sentaku(SNo).JYU.numMAX Then
                        grdSJyu.ClearSelection()
                        grdSJyu.Item(JCNOS + JCNUM + 6, ROWI).Selected = True
                        JCNOS = JCNO - 6
                    Else
                        grdSJyu.ClearSelection()

                        grdSJyu.Item(7, ROWI).Selected = True
                        JCNOS = 1
                    End If
                End If
            ' Code 17 only shows a message. Codes not listed fall through to the repaint with
            ' nothing changed.
            Case 17

                MsgBox("振替先に授業を配置することはできません", , "確定授業の配置エラー")

        End Select

        ' The repaint is called directly rather than through an invalidate, so it runs before the
        ' handler returns.
        Call frmSJyugyo_Paint(Me)

    End Sub
End Class
