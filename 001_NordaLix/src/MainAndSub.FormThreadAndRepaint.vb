' Redraws every open MDI child of mdi2019 except the caller, or sets whether those children are
' enabled. FrmTHREAD maps a child's Name to that form's own refresh calls. sfrmPaintALLnMe runs
' FrmTHREAD on each other child and then returns the caller to the front. Module-level Boolean
' flags make nested calls to either Sub return at once.
Imports System.Data.OleDb   'oledbと省略するとエラー
Imports System.Drawing.Drawing2D
Partial Module MainAndSub


    'フォーム_paintイベント再描画
    Public Sub FrmTHREAD(ByRef aobj As Object)
        If "frmJyugyo" = aobj.Name Then
            ' For frmJyugyo the grid is refreshed first so the paint routine draws the updated
            ' grid.
            aobj.grdJyu_ALL()
            aobj.frmJyugyo_Paint(aobj, True)


        ElseIf "frmTsuika" = aobj.Name Then


            aobj.frmtsuika_Paint()


        ElseIf "frmSJyugyo" = aobj.Name Then
            ' The calls run in the order shown: SentakuCHG2, then the grid refresh, then the form
            ' paint, and finally Picture1's own paint.
            aobj.SentakuCHG2()
            aobj.grdSJyu_ALL()
            aobj.frmSJyugyo_Paint(aobj)
            aobj.Picture1_Paint(aobj.Picture1)


        ElseIf aobj.Name = "frmClassA" Then
            aobj.frmClassA_Paint(aobj)

        ElseIf aobj.Name = "frmClassJA" Then
            aobj.frmClassJA_Paint(aobj)

        ElseIf aobj.Name = "frmClassJSA" Then
            aobj.frmClassJSA_Paint(aobj)

        ElseIf aobj.Name = "frmClassS" Then
            aobj.frmClassS_Paint(aobj)

        ElseIf aobj.Name = "frmClassT" Then
            aobj.frmClassT_Paint(aobj)
        ElseIf aobj.Name = "frmClassJS" Then
            aobj.frmClassJS_Paint(aobj)
        ElseIf aobj.Name = "frmRoomS" Then
            aobj.frmRoomS_Paint(aobj)

        ElseIf aobj.Name = "frmRoomA" Then
            aobj.frmRoomA_Paint(aobj)

        ElseIf aobj.Name = "frmRoomJA" Then
            aobj.frmRoomJA_Paint(aobj)

        ElseIf aobj.Name = "frmRoomJS" Then
            aobj.frmRoomJS_Paint(aobj)

        ElseIf aobj.Name = "frmLessonA" Then
            aobj.frmLessonA_Paint(aobj)

        ElseIf aobj.Name = "frmLessonJA" Then
            aobj.frmLessonJA_Paint(aobj)

        ElseIf aobj.Name = "frmLessonS" Then
            aobj.frmLessonS_Paint(aobj)

        ElseIf aobj.Name = "frmLessonJS" Then
            aobj.frmLessonJS_Paint(aobj)
        ElseIf aobj.Name = "frmTeachS" Then
            aobj.frmTeachS_Paint(aobj)
        ElseIf aobj.Name = "frmTeachJS" Then
            aobj.frmTeachJS_Paint(aobj)
        ElseIf aobj.Name = "frmTeachA" Then
            aobj.frmTeachA_Paint(aobj)
        ElseIf aobj.Name = "frmTeachKA" Then
            aobj.frmTeachKA_Paint(aobj)
        ElseIf aobj.Name = "frmTeachJA" Then
            aobj.frmTeachJA_Paint(aobj)
        ElseIf aobj.Name = "frmNOKORI" Then
            ' frmNOKORI has no paint branch. Its DoubleClick handler is called directly with a
            ' fresh EventArgs to make it refresh.
            aobj.frmNOKORI_DoubleClick(aobj, New System.EventArgs)

        ElseIf aobj.Name = "frmTenall2" Then
            ' The three Tenall2 and Tenav forms first run sNarabiSET. Each then re-lays itself
            ' out, by ReDesigner or a direct Resize handler call, before painting.
            aobj.sNarabiSET()
            aobj.ReDesigner()
            aobj.frmTenall2_Paint(aobj)
        ElseIf aobj.Name = "frmTenav2" Then
            aobj.sNarabiSET()
            aobj.frmTenav2_Resize(aobj, New System.EventArgs)
            aobj.frmTenav2_Paint(aobj)
        ElseIf aobj.Name = "frmTenav3" Then
            aobj.sNarabiSET()
            aobj.frmTenav3_Resize(aobj, New System.EventArgs)
            aobj.frmTenav3_Paint(aobj)

        ElseIf aobj.Name = "frmTeianV" Then
            aobj.frmTeianV_Paint(aobj)

        ElseIf aobj.Name = "frmTestV" Then
            aobj.frmTestV_Paint(aobj)

        ElseIf aobj.Name = "frmSentakuA" Then
            aobj.frmSentakuA_Paint(aobj)
        ElseIf aobj.Name = "frmOption" Then
            ' frmOption is refreshed only when Picture2 is showing.
            If aobj.Picture2.Visible = True Then
                aobj.LessonCHG()
                aobj.Picture2_Paint(aobj.Picture2)
            End If

        End If
    End Sub

    '再描画
    Dim paintAllRunning As Boolean
    Public Sub sfrmPaintALLnMe(ByRef Meform As Form)
        ' paintAllRunning blocks re-entry: a repaint routine below may call back into this Sub, and without the
        ' flag the windows would redraw each other endlessly.
        If paintAllRunning = True Then Exit Sub
        ' Turns off any active error handler in this Sub, so errors raised by a repaint go to the
        ' caller.
        On Error GoTo 0

        paintAllRunning = True
        Dim fo
        For Each fo In My.Forms.mdi2019.MdiChildren

            ' Children are matched by Name, so any other child with the caller's Name is skipped
            ' too.
            If fo.Name <> Meform.Name Then
                FrmTHREAD(fo)



            End If
        Next
        paintAllRunning = False
        ' Runs after all the other children have been redrawn, so the caller ends up on top.
        Meform.BringToFront()
    End Sub
    Dim enableAllRunning As Boolean
    Public Sub sfrmEnableALLnMe(ByRef Meform As Form, ByRef BTorF As Boolean)

        ' enableAllRunning stops nested enable or disable passes.
        If enableAllRunning = True Then Exit Sub

        enableAllRunning = True
        Dim fo
        For Each fo In My.Forms.mdi2019.MdiChildren

            If fo.Name <> Meform.Name Then
                ' BTorF is only read, and the caller keeps its own Enabled state.
                fo.Enabled = BTorF
            End If
        Next

        Meform.BringToFront()
        enableAllRunning = False
    End Sub



End Module
