' Redraws a form on demand, and fills a combo box with the distinct teacher attribute values.
' FrmTHREAD receives a form as a late-bound Object and routes it by its Name to that form's own
' grid refresh and paint routines. sComb1Set reads the shared 定義.Teach table and the 定義.gintTeach
' count to build a list with no duplicates. Neither method keeps any state of its own.
Partial Module MainAndSub

    '==================================================
    '　サブルーチン名：フォームの手動描画
    '==================================================
    Public Sub FrmTHREAD(ByRef aobj As Object)

        ' Members are resolved at run time, so each case depends on the named form exposing that
        ' method. A name not listed here matches no case and nothing is redrawn.
        Select Case aobj.Name
            Case "frmJyugyo"
                ' The grid is rebuilt before the paint call.
                aobj.grdJyu_ALL()
                aobj.frmJyugyo_Paint(aobj)
            Case "frmTsuika"
                aobj.frmtsuika_Paint()
            Case "frmSJyugyo"
                aobj.grdSJyu_ALL()
                aobj.frmSJyugyo_Paint(aobj)
            Case "frmClassA"
                aobj.frmClassA_Paint(aobj)
            Case "frmClassJA"
                aobj.frmClassJA_Paint(aobj)
            Case "frmClassJSA"
                aobj.frmClassJSA_Paint(aobj)
            Case "frmClassS"
                aobj.frmClassS_Paint(aobj)
            Case "frmClassT"
                aobj.frmClassT_Paint(aobj)
            Case "frmClassJS"
                aobj.frmClassJS_Paint(aobj)
            Case "frmRoomS"
                aobj.frmRoomS_Paint(aobj)
            Case "frmRoomA"
                aobj.frmRoomA_Paint(aobj)
            Case "frmRoomJA"
                aobj.frmRoomJA_Paint(aobj)
            Case "frmRoomJS"
                aobj.frmRoomJS_Paint(aobj)
            Case "frmLessonA"
                aobj.frmLessonA_Paint(aobj)
            Case "frmLessonJA"
                aobj.frmLessonJA_Paint(aobj)
            Case "frmLessonS"
                aobj.frmLessonS_Paint(aobj)
            Case "frmLessonJS"
                aobj.frmLessonJS_Paint(aobj)
            Case "frmTeachS"
                aobj.frmTeachS_Paint(aobj)
            Case "frmTeachJS"
                aobj.frmTeachJS_Paint(aobj)
            Case "frmTeachA"
                aobj.frmTeachA_Paint(aobj)
            Case "frmTeachKA"
                aobj.frmTeachKA_Paint(aobj)
            Case "frmTeachJA"
                aobj.frmTeachJA_Paint(aobj)
            Case "frmNOKORI"
                ' This form is refreshed through its double-click handler, with the form itself as
                ' sender and a new empty EventArgs.
                aobj.frmNOKORI_DoubleClick(aobj, New System.EventArgs)
            Case "frmTenall2"
                aobj.frmTenall2_Paint(aobj)
            Case "frmTenav2"
                aobj.frmTenav2_Paint(aobj)
            Case "frmTenav3"
                aobj.frmTenav3_Paint(aobj)
            Case "frmTeianV"
                aobj.frmTeianV_Paint(aobj)
            Case "frmTestV"
                aobj.frmTestV_Paint(aobj)
            Case "frmSentakuA"
                aobj.frmSentakuA_Paint(aobj)
            Case "frmOption"
                ' Options are redrawn only while Picture2 is shown, and LessonCHG runs before
                ' Picture2 is painted.
                If aobj.Picture2.Visible = True Then
                    aobj.LessonCHG()
                    aobj.Picture2_Paint(aobj.Picture2)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Fills comb1 with a blank entry, then each distinct trimmed strZoku2 from Teach(1) to
    ''' Teach(gintTeach) in first-seen order, then selects the last entry added.
    ''' </summary>
    Public Sub sComb1Set(ByRef comb1 As Object, ByVal strA As String)

        Dim i, j As Short
        Dim lngCount As Short
        Dim blnEnable As Boolean

        ' The control stays disabled while its items change, then gets back its earlier enabled
        ' state.
        blnEnable = comb1.Enabled
        If blnEnable = True Then
            comb1.Enabled = False
        End If

        comb1.Clear()
        comb1.AddItem("", 0)
        j = 0
        ' With no teachers, the list holds only the blank entry and ListIndex is not set.
        If Not (定義.gintTeach > 0) Then
            comb1.Enabled = blnEnable
            Exit Sub
        End If
        For lngCount = 1 To 定義.gintTeach
            If lngCount = 1 Then
                comb1.AddItem(Trim(定義.Teach(lngCount).strZoku2), 1)
                j = 1
            Else
                ' On no match, the loop leaves i at j + 1, which the check below treats as a new
                ' value to append.
                For i = 1 To j
                    If (Trim(定義.Teach(lngCount).strZoku2) = comb1.List(i)) Then
                        Exit For
                    End If
                Next
                If (i > j) Then
                    j = j + 1
                    comb1.AddItem(Trim(定義.Teach(lngCount).strZoku2), j)
                End If
            End If
        Next
        ' For values A, B, A the list becomes blank, A, B with j = 2, so B is selected.
        comb1.ListIndex = j

        If blnEnable = True Then
            comb1.Enabled = blnEnable
        End If

    End Sub

End Module
