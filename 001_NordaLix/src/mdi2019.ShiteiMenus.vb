' Menu handlers on the main MDI form that change placed lesson slots in bulk and start the
' timetable builder. Each editing handler increments TesuCNT and ItteCount, sets gintUpdateFlg and
' calls sItteS and/or sItteJ. It then rewrites slot fields in the shared Sentaku and JUGYO arrays
' and ends with sJSSETALL(True) and sfrmPaintALL. menuSHITEI_Click picks its targets through four
' modal dialogs that fill the gintSEL arrays, then filters entries with fSMatch and fJMatch.
' menuSHITEIS_Click picks Sentaku entries through frmSChoicee and the gintPrnOptSen flags.
' menuMAKEclicks runs AIgogo.fSakusei and turns its result code into log lines, messages and
' follow-up windows.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Index chooses the action: 3 raises HOPT by 10, 4 lowers it by 10, and 5 clears the placement
    ''' of unprotected slots. 6 changes nothing in the loops and runs fTuduki afterwards. Callers
    ''' pass parenthesised literals, so the ByRef parameter writes nothing back to them.
    ''' </summary>
    Private Sub menuSHITEI_Click(ByRef Index As Integer)
		
        Dim X, y, i, j, s As Integer
        Dim shuchu, maskyu As Integer

        ' Releasing the arrays makes the ReDim Preserve below build new arrays with default
        ' elements, so no selection survives from an earlier run. Each array is sized count+2
        ' (indexes 0..count+1), and element 0 carries the result checked after each dialog.
        gintSELClass = Nothing
        gintSELRoom = Nothing
        gintSELLesson = Nothing
        gintSELTeach = Nothing

        ' From here on any runtime error is ignored and execution continues at the next statement,
        ' including inside the loops, so a bad index skips only the statement that raised it.
        On Error Resume Next
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)


        ' The four dialogs run modally in a fixed order. Element 0's iNum is cleared before each
        ' one, and the method returns if the dialog leaves it at 0, so cancelling any dialog ends
        ' the command before any counter or slot changes.
        gintSELTeach(0).iNum = 0
        frmAIT.ShowDialog(Me)
        If gintSELTeach(0).iNum = 0 Then Exit Sub

        gintSELLesson(0).iNum = 0
        frmAIL.ShowDialog(Me)
        If gintSELLesson(0).iNum = 0 Then Exit Sub

        gintSELClass(0).iNum = 0
        frmAIC.ShowDialog(Me)
        If gintSELClass(0).iNum = 0 Then Exit Sub

        gintSELRoom(0).iNum = 0
        frmAIR.ShowDialog(Me)
        If gintSELRoom(0).iNum = 0 Then Exit Sub

        ' The counters, the update flag and sItteS/sItteJ run only after all four selections
        ' succeed, and before either loop, so they see the slots unchanged.
        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1

        sItteS(0)
        sItteJ(0)

        ' shuchu marks a slot left in place because its HOPT is at or above the limit. maskyu
        ' marks a slot kept by a mask. Together they choose one of the three messages at the end.
        shuchu = 0
        maskyu = 0

        For y = 0 To gintSJyugyo
            ' Sentaku entries use 39 as the HOPT limit. In case 3 a placed slot at 29 becomes 39
            ' and one at 35 becomes 45, while 39 and above stay unchanged.
            If fSMatch(y) Then
                Select Case Index
                    Case 3
                        '無駒も１コマ分加算する
                        For i = 1 To Sentaku(y).JYU.numMAX
                            ' A slot counts as placed only when both Dnum and Hnum are above zero,
                            ' so unplaced slots are never shifted.
                            If Sentaku(y).JYU.intDnum(i) > 0 And Sentaku(y).JYU.intHnum(i) > 0 Then
                                If Sentaku(y).JYU.intHOPT(i) < 39 Then
                                    Sentaku(y).JYU.intHOPT(i) += 10
                                End If
                            End If
                        Next i
                    ' Case 4 lowers only values above 39: 49 becomes 39 and 45 becomes 35. So
                    ' 35→45→35 round-trips through cases 3 and 4, but 29→39 stays at 39.
                    Case 4
                        '無駒も１コマ分減算する
                        For i = 1 To Sentaku(y).JYU.numMAX
                            If Sentaku(y).JYU.intDnum(i) > 0 And Sentaku(y).JYU.intHnum(i) > 0 Then
                                If Sentaku(y).JYU.intHOPT(i) > 39 Then
                                    Sentaku(y).JYU.intHOPT(i) -= 10
                                End If
                            End If
                        Next i
                    Case 5
                        'MASKと選択
                        For i = 1 To Sentaku(y).JYU.numMAX
                            ' X becomes 1 when the slot is protected. That happens when
                            ' gintMASK.iNM(0,0) is nonzero and the entry at (Dnum, Hnum) is
                            ' positive, or when a linked CRLT row is masked as described below.
                            X = 0
                            If gintMASK.iNM(0, 0) <> 0 And Sentaku(y).JYU.intDnum(i) > 0 And Sentaku(y).JYU.intHnum(i) > 0 And gintMASK.iNM(Sentaku(y).JYU.intDnum(i), Sentaku(y).JYU.intHnum(i)) > 0 Then X = 1
                            ' A CRLT row protects slot i only if the matching global flag
                            ' (gintTeachMASK, gintClassMASK or gintLessonMASK) is 1, the row's
                            ' teacher, class or lesson has optMASK = 1, and character i of its
                            ' jFlg is "○".
                            For j = 1 To Sentaku(y).intCRLTMAX
                                If gintTeachMASK = 1 Then
                                    If Teach(Sentaku(y).CRLT(j).intT).optMASK = 1 And Mid$(New String(Sentaku(y).CRLT(j).jFlg), i, 1) = "○" Then X = 1
                                End If
                                If gintClassMASK = 1 Then
                                    If Class_Renamed(Sentaku(y).CRLT(j).intC).optMASK = 1 And Mid$(New String(Sentaku(y).CRLT(j).jFlg), i, 1) = "○" Then X = 1
                                End If
                                If gintLessonMASK = 1 Then
                                    If Lesson(Sentaku(y).CRLT(j).intL).optMASK = 1 And Mid$(New String(Sentaku(y).CRLT(j).jFlg), i, 1) = "○" Then X = 1
                                End If
                            Next j
                            ' An unprotected slot below 39 is cleared by zeroing both Dnum and
                            ' Hnum. One at 39 or more is kept and sets shuchu. A protected slot is
                            ' kept and sets maskyu.
                            If X = 0 Then
                                If Sentaku(y).JYU.intHOPT(i) < 39 Then
                                    Sentaku(y).JYU.intDnum(i) = 0 : Sentaku(y).JYU.intHnum(i) = 0
                                Else
                                    shuchu = 1
                                End If
                            Else
                                maskyu = 1
                            End If
                        Next i
                    ' Case 6 does nothing per slot; its work runs after both loops.
                    Case 6
                End Select
            End If
        Next y
        ' JUGYO entries get the same actions with 19 as the limit. Case 3 turns 9 into 19 and 15
        ' into 25, case 4 turns 29 into 19, and 19 itself is left unchanged by both.
        For j = 0 To gintJyugyo
            If fJMatch(j) Then
                Select Case Index
                    Case 3
                        '無駒も１コマ分加算する
                        For i = 1 To JUGYO(j).JYU.numMAX
                            If JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 Then
                                If JUGYO(j).JYU.intHOPT(i) < 19 Then
                                    JUGYO(j).JYU.intHOPT(i) += 10
                                End If
                            End If
                        Next i
                    Case 4
                        '無駒も１コマ分減算する
                        For i = 1 To JUGYO(j).JYU.numMAX
                            If JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 Then
                                If JUGYO(j).JYU.intHOPT(i) > 19 Then
                                    JUGYO(j).JYU.intHOPT(i) -= 10
                                End If
                            End If
                        Next i
                    Case 5
                        'マスク考慮連続
                        For i = 1 To JUGYO(j).JYU.numMAX
                            X = 0
                            ' JUGYO has a single CRLT and its mask tests do not read jFlg, so a
                            ' masked teacher, class or lesson protects every slot of the entry.
                            If gintMASK.iNM(0, 0) <> 0 And JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 And gintMASK.iNM(JUGYO(j).JYU.intDnum(i), JUGYO(j).JYU.intHnum(i)) > 0 Then X = 1
                            If gintTeachMASK = 1 Then
                                If Teach(JUGYO(j).CRLT.intT).optMASK = 1 Then X = 1
                            End If
                            If gintClassMASK = 1 Then
                                If Class_Renamed(JUGYO(j).CRLT.intC).optMASK = 1 Then X = 1
                            End If
                            If gintLessonMASK = 1 Then
                                If Lesson(JUGYO(j).CRLT.intL).optMASK = 1 Then X = 1
                            End If
                            If X = 0 Then
                                If JUGYO(j).JYU.intHOPT(i) < 19 Then
                                    JUGYO(j).JYU.intDnum(i) = 0 : JUGYO(j).JYU.intHnum(i) = 0
                                Else
                                    shuchu = 1
                                End If
                            Else
                                maskyu = 1
                            End If
                        Next i
                    Case 6
                End Select
            End If
        Next j

        ' For 6, the table is rebuilt with TenaTBLMake and gstrGoTitle and gintShiteFLG = 1 are
        ' set only around fTuduki(0). Both are reset afterwards so later calls do not inherit
        ' them.
        If Index = 6 Then
            TenaTBLMake()
            gstrGoTitle = "指定された授業の"
            gintShiteFLG = 1
            subUNLoadWithoutME("frmCName")
            fTuduki((0))
            gstrGoTitle = ""
            gintShiteFLG = 0
        End If

        ' The recompute and repaint run for every Index, including when nothing matched.
        sJSSETALL(True)
        sfrmPaintALL()

        ' fixed-slot only, both, or mask only each give their own message; if neither flag is set
        ' no message appears.
        If shuchu = 1 And maskyu = 0 Then
            MsgBox("確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "確定授業があります")
        ElseIf shuchu = 1 And maskyu = 1 Then
            MsgBox("マスクされた授業や確定授業は駒はずしできませんでした。マスクを外したり通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "マスクが有効で確定授業があります")
        ElseIf shuchu = 0 And maskyu = 1 Then
            MsgBox("マスクされた授業は駒はずしできませんでした。マスクを外してから作業して下さい", MsgBoxStyle.Information, "マスクが有効です")
        End If
    End Sub
	''' <summary>
	''' Handlers 3, 4, 5 and 6 only forward their number to menuSHITEI_Click.
	''' </summary>
	Public Sub menuSHITEI3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI3.Click
        menuSHITEI_Click((3))
	End Sub
	Public Sub menuSHITEI4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI4.Click
		Call menuSHITEI_Click((4))
	End Sub
	Public Sub menuSHITEI5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI5.Click
		Call menuSHITEI_Click((5))
	End Sub
    ''' <summary>
    ''' A Sentaku-only variant: giSChoiceFLG tells frmSChoicee which command is running, and only
    ''' entries whose gintPrnOptSen(j).FLG is 1 are processed, using the same limit 39 and the same
    ''' actions as menuSHITEI_Click.
    ''' </summary>
    Private Sub menuSHITEIS_Click(ByRef Index As Integer)
        Dim i, j, s As Integer
        Dim yshuchu, nshuchu, maskyu, ChkFlg As Integer

        ' Unlike the arrays above, gintPrnOptSen is not released first, so ReDim Preserve keeps
        ' its existing entries and only adjusts the size. The command stops if element 0's iNum is
        ' 0 after the dialog.
        ReDim Preserve gintPrnOptSen(gintSJyugyo + 1)

        giSChoiceFLG = Index

        frmSChoicee.ShowDialog(Me)

        If gintPrnOptSen(0).iNum = 0 Then Exit Sub

        ' Only sItteS is called because this path never touches JUGYO.
        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1

        sItteS(0)

        ' Error suppression starts only after the dialog, so an error in the ReDim or the dialog
        ' is not ignored by this statement.
        On Error Resume Next

        ' yshuchu plays the role of shuchu in menuSHITEI_Click.
        yshuchu = 0
        maskyu = 0

        For j = 0 To gintSJyugyo
            If gintPrnOptSen(j).FLG = 1 Then
                Select Case Index
                    Case 3
                        '無駒も１コマ分加算する
                        For i = 1 To Sentaku(j).JYU.numMAX
                            If Sentaku(j).JYU.intDnum(i) > 0 And Sentaku(j).JYU.intHnum(i) > 0 Then
                                If Sentaku(j).JYU.intHOPT(i) < 39 Then
                                    Sentaku(j).JYU.intHOPT(i) += 10
                                End If
                            End If
                        Next i
                    Case 4
                        '無駒も１コマ分減算する
                        For i = 1 To Sentaku(j).JYU.numMAX
                            If Sentaku(j).JYU.intDnum(i) > 0 And Sentaku(j).JYU.intHnum(i) > 0 Then
                                If Sentaku(j).JYU.intHOPT(i) > 39 Then
                                    Sentaku(j).JYU.intHOPT(i) -= 10
                                End If
                            End If
                        Next i
                    ' The protection test matches case 5 of menuSHITEI_Click, with ChkFlg in place
                    ' of X and s indexing the CRLT rows.
                    Case 5
                        'MASK考慮選択
                        For i = 1 To Sentaku(j).JYU.numMAX
                            ChkFlg = 0
                            If gintMASK.iNM(0, 0) <> 0 And Sentaku(j).JYU.intDnum(i) > 0 And Sentaku(j).JYU.intHnum(i) > 0 And gintMASK.iNM(Sentaku(j).JYU.intDnum(i), Sentaku(j).JYU.intHnum(i)) > 0 Then ChkFlg = 1
                            For s = 1 To Sentaku(j).intCRLTMAX
                                If gintTeachMASK = 1 Then
                                    If Teach(Sentaku(j).CRLT(s).intT).optMASK = 1 And Mid$(New String(Sentaku(j).CRLT(s).jFlg), i, 1) = "○" Then ChkFlg = 1
                                End If
                                If gintClassMASK = 1 Then
                                    If Class_Renamed(Sentaku(j).CRLT(s).intC).optMASK = 1 And Mid$(New String(Sentaku(j).CRLT(s).jFlg), i, 1) = "○" Then ChkFlg = 1
                                End If
                                If gintLessonMASK = 1 Then
                                    If Lesson(Sentaku(j).CRLT(s).intL).optMASK = 1 And Mid$(New String(Sentaku(j).CRLT(s).jFlg), i, 1) = "○" Then ChkFlg = 1
                                End If
                            Next s
                            If ChkFlg = 0 Then
                                If Sentaku(j).JYU.intHOPT(i) < 39 Then
                                    Sentaku(j).JYU.intDnum(i) = 0 : Sentaku(j).JYU.intHnum(i) = 0
                                Else
                                    yshuchu = 1
                                End If
                            Else
                                maskyu = 1
                            End If

                        Next i
                    Case 6
                End Select
            End If
        Next j

        ' gintShiteFLG = 2 here versus 1 in menuSHITEI_Click tells fTuduki which command started
        ' it.
        If Index = 6 Then
            TenaTBLMake()
            gstrGoTitle = "指定された選択授業の"
            gintShiteFLG = 2
            subUNLoadWithoutME("frmCName")
            fTuduki((0))
            gstrGoTitle = ""
            gintShiteFLG = 0
        End If

        sJSSETALL(True)
        sfrmPaintALL()

        If yshuchu = 1 And maskyu = 0 Then
            MsgBox("確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "確定授業があります")
        ElseIf yshuchu = 1 And maskyu = 1 Then
            MsgBox("マスクされた授業や確定授業は駒はずしできませんでした。マスクを外したり通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "マスクが有効で確定授業があります")
        ElseIf yshuchu = 0 And maskyu = 1 Then
            MsgBox("マスクされた授業は駒はずしできませんでした。マスクを外してから作業して下さい", MsgBoxStyle.Information, "マスクが有効です")
        End If
    End Sub
	Public Sub menuSHITEI6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEI6.Click
        menuSHITEI_Click((6))
	End Sub
	
	''' <summary>
	''' With no dialog and no filter, every placed slot in both arrays is raised by 10 under the
	''' usual limits (39 for Sentaku, 19 for JUGYO). No message is shown.
	''' </summary>
	Public Sub menuSHITEIA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIA.Click
		Dim i, j, s As Integer
        Dim nshuchu, maskyu As Integer

        Dim X, y, o As Integer

        On Error Resume Next

        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1

        sItteS(0)
        sItteJ(0)

        nshuchu = 0
        maskyu = 0

        '無駒も加算
        For y = 0 To gintSJyugyo
            For i = 1 To Sentaku(y).JYU.numMAX
                If Sentaku(y).JYU.intDnum(i) > 0 And Sentaku(y).JYU.intHnum(i) > 0 Then
                    If Sentaku(y).JYU.intHOPT(i) < 39 Then
                        Sentaku(y).JYU.intHOPT(i) += 10
                    End If
                End If
            Next i
        Next y

        '無駒も加算
        For j = 0 To gintJyugyo
            For i = 1 To JUGYO(j).JYU.numMAX
                If JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 Then
                    If JUGYO(j).JYU.intHOPT(i) < 19 Then
                        JUGYO(j).JYU.intHOPT(i) += 10
                    End If
                End If
            Next i
        Next j

        sJSSETALL(True)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' The reverse of menuSHITEIA_Click: every placed slot above 39 (Sentaku) or 19 (JUGYO) drops
    ''' by 10, e.g. 49 to 39 and 29 to 19.
    ''' </summary>
    Public Sub menuSHITEIB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIB.Click
        Dim i, j, s As Integer
        Dim nshuchu, maskyu As Integer

        Dim X, y, o As Integer

        On Error Resume Next

        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1

        sItteS(0)
        sItteJ(0)

        nshuchu = 0
        maskyu = 0

        '無駒も減算
        For y = 0 To gintSJyugyo
            For i = 1 To Sentaku(y).JYU.numMAX
                If Sentaku(y).JYU.intDnum(i) > 0 And Sentaku(y).JYU.intHnum(i) > 0 Then
                    If Sentaku(y).JYU.intHOPT(i) > 39 Then
                        Sentaku(y).JYU.intHOPT(i) -= 10
                    End If
                End If
            Next i
        Next y

        '無駒も減算
        For j = 0 To gintJyugyo
            For i = 1 To JUGYO(j).JYU.numMAX
                If JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 Then
                    If JUGYO(j).JYU.intHOPT(i) > 19 Then
                        JUGYO(j).JYU.intHOPT(i) -= 10
                    End If
                End If
            Next i
        Next j

        sJSSETALL(True)
        sfrmPaintALL()

    End Sub
	
	''' <summary>
	''' Only JUGYO slots at exactly 20 are lowered to 10. Slots at 19 or 30 stay as they are, and
	''' only sItteJ is called since Sentaku is untouched.
	''' </summary>
	Public Sub menuSHITEIC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIC.Click
        Dim i, j, s As Integer
        Dim nshuchu, maskyu As Integer

        Dim X, y, o As Integer

        On Error Resume Next

        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1

        sItteJ(0)

        nshuchu = 0
        maskyu = 0

        '無駒も減算
        For j = 0 To gintJyugyo
            For i = 1 To JUGYO(j).JYU.numMAX
                If JUGYO(j).JYU.intDnum(i) > 0 And JUGYO(j).JYU.intHnum(i) > 0 Then
                    If JUGYO(j).JYU.intHOPT(i) = 20 Then
                        JUGYO(j).JYU.intHOPT(i) -= 10
                    End If
                End If
            Next i
        Next j

        sJSSETALL(True)
        sfrmPaintALL()

    End Sub

    Public Sub menuSHITEIs3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs3.Click
        menuSHITEIS_Click((3))
    End Sub
    Public Sub menuSHITEIs4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs4.Click
        menuSHITEIS_Click((4))
    End Sub
    Public Sub menuSHITEIs5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs5.Click
        menuSHITEIS_Click((5))
    End Sub
    Public Sub menuSHITEIs6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSHITEIs6.Click
        menuSHITEIS_Click((6))
    End Sub

    ''' <summary>
    ''' Setting WindowState to Normal after BringToFront also restores the window if it was
    ''' minimized.
    ''' </summary>
    Public Sub menuSjyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSjyugyo.Click
        On Error Resume Next
        frmSJyugyo.Show()
        frmSJyugyo.BringToFront()
        frmSJyugyo.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Public Sub menuSjyugyoA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSjyugyoA.Click
        On Error Resume Next
        frmSentakuA.Show()
        frmSentakuA.BringToFront()
        frmSentakuA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Three menu items share this handler. The Tag of whichever item fired is read late-bound and
    ''' converted to Integer under Option Strict Off, with no error handler here.
    ''' </summary>
    Public Sub menuSMake2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _menuSMake2_3.Click, _menuSMake2_2.Click, _menuSMake2_1.Click
        Dim Index As Integer = eventSender.Tag
        menuMAKEclicks((Index))
    End Sub
	''' <summary>
	''' Runs the builder for Index and reports the outcome. The log in fmLOG always gets a line,
	''' while message boxes depend on gintGuideMSG, gintCHUDAN and gintSINTYOK.
	''' </summary>
	Public Sub menuMAKEclicks(ByVal Index As Integer)
		
        Dim ChkFlg As Boolean

        ' menuView's checked state is read before the run and used afterwards to decide whether
        ' frmAutoReport is shown and painted.
        ChkFlg = menuView.Checked

        Dim msgSelect As Integer
        ' gintDAME stays 1 for the whole run and is reset to 0 once the result is handled.
        ' gintMatteFLG is set here but not reset in this method.
        gintDAME = 1
        gintMatteFLG = 1

        subUNLoadAllWithOutAI()
		
		TesuCNT += 1
		ItteCount += 1
		
		gintUpdateFlg = 1
		
		sItteS(0)
		sItteJ(0)
		
		sJSLHRsetALL()
		TenaTBLMake()
		
		
		' msgSelect stays 0 unless a branch sets it, and only vbYes or vbOK later opens the result
		' windows.
		msgSelect = 0
		
		Select Case AIgogo.fSakusei((Index))
			
			Case 0
				' gintCHUDAN picks the "completed" or the "interrupted" wording for a result of 0.
				If gintCHUDAN = 0 Then
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を完了しました" & vbCrLf
                Else
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を中断しました" & vbCrLf
                End If
                ' If gintSINTYOK is 0 or less, the user chooses Yes or No. Otherwise, or when
                ' interrupted, the OK-only box returns vbOK, so the result windows open anyway.
                ' With gintGuideMSG nonzero no box appears and vbOK is assumed.
                If gintGuideMSG = 0 Then
                    If gintCHUDAN = 0 Then
                        If gintSINTYOK <= 0 Then
                            msgSelect = MsgBox("時間割作成を完了しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                        Else
                            msgSelect = MsgBox("時間割作成を完了しました。", MsgBoxStyle.OkOnly, "時間割作成")
                        End If
                    Else
                        msgSelect = MsgBox("時間割作成を中断しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    msgSelect = vbOK
                End If
            ' Results -5 and -1 to -4 only log and optionally notify. msgSelect stays 0, so no
            ' result windows open.
            Case -5
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間が短いので、選択と連続授業の一部のみ試行して中断しました" & vbCrLf
                If gintGuideMSG = 0 Then
                    MsgBox("指定時間が短いので、一部のみ試行して中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                End If
            Case -4, -3, -2, -1
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を中断しました" & vbCrLf
                If gintGuideMSG = 0 Then
                    MsgBox("時間割作成を中断しました", MsgBoxStyle.OkOnly, "時間割作成")
                End If
            ' Any other code, including positive ones, is logged as an attempted placement. vbYes
            ' is assumed when gintGuideMSG suppresses the question.
            Case Else
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定の駒入れを試行しました。" & vbCrLf
                If gintGuideMSG = 0 Then
                    If gintSINTYOK <= 0 Then
                        msgSelect = MsgBox("指定の駒入れを試行しました。一覧表示をおこないますか？", MsgBoxStyle.YesNo, "時間割作成")
                    Else
                        msgSelect = MsgBox("指定の駒入れを試行しました。", MsgBoxStyle.OkOnly, "時間割作成")
                    End If
                Else
                    msgSelect = vbYes
                End If
        End Select
		
		' The cursor is reset to the default here in every outcome.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 

        gintDAME = 0
        If ChkFlg Then
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If

        ' On Yes or OK, sAllFlgSET(21, "") runs and TenaTBLMake rebuilds the table again with the
        ' run's results before frmTenall2 opens. frmNOKORI is added only when gintNOKORI is above
        ' zero.
        If msgSelect = vbYes Or msgSelect = vbOK Then
            sAllFlgSET(21, "")
            TenaTBLMake()
            frmTenall2.Show()

            If gintNOKORI > 0 Then
                frmNOKORI.Show()
                frmNOKORI.BringToFront()
                frmNOKORI.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
        End If
		
		' All forms are repainted whatever the result code was.
		sfrmPaintALL()
		
    End Sub
End Class
