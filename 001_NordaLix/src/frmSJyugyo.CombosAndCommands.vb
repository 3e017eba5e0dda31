' Event handlers for the elective-subject form, all working on the shared Sentaku array at the
' current subject index SNo. ComboS switches between subjects or renames one, ComboN resizes the
' current subject's JYU entry tables, and the in-grid combos comboR and comboT write a chosen
' index into constraint CRLT(JNO) and its grid cell. Edits through ComboN, comboR, comboT, a
' rename, and the rename, New and Paste buttons first bump TesuCNT and ItteCount, set
' gintUpdateFlg and call sItteS. The buttons check subjects for unset values, create, rename,
' delete, copy and paste subjects, and reset the layout. The combo Leave and change handlers
' return at once while sFin is False, and most handlers end by repainting through
' frmSJyugyo_Paint.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmSJyugyo
    Inherits System.Windows.Forms.Form

''' <summary>
''' Applies a new entry count for subject SNo, taken from the list index or, when typed, from the
''' narrowed text clamped to 0..32. It then resets the per-entry arrays of JYU and the jFlg string
''' of every constraint so that only entries 1..Ns stay live. Entries past the new count are zeroed
''' and their iNM cells restored from gintKihon.
''' </summary>
Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
Dim KeepComboN As Integer
    If Not (sFin) Then Exit Sub

    Dim i, j, k, kk, Ns, sTcnt, CrCNT, oldKOMA As Integer

    '科目数を保存
    Dim wkD, wkH As Integer
    If SNo < 1 Then
        MsgBox("[新規]ボタンをクリックして、選択科目を登録して下さい", 0, "選択科目が存在しません")
        Exit Sub
    End If
    ' Runs when the chosen index differs from the stored count, or whenever text is present, so
    ' entering the same number again still reprocesses the subject.
    If Not (ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX) Or Not (ComboN.Text = "") Then

        If ComboN.SelectedIndex = -1 And Not (ComboN.Text = "") Then
            ' StrConv to Narrow turns full-width digits into ASCII before Val, so typing ４０ gives
            ' 40, which is clamped to 32; non-numeric text gives 0.
            i = Val(StrConv(ComboN.Text, VbStrConv.Narrow))
            If Not (i > 0) Then i = 0
            If (i > 32) Then i = 32
            Ns = i
        Else
            Ns = ComboN.SelectedIndex
        End If


        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(SNo)
        ' Shrinking only: for each dropped entry the iNM cell at its (intDnum, intHnum) position
        ' is put back to the gintKihon value, e.g. going from 5 to 3 restores entries 4 and 5.
        ' This must run before numMAX changes and before the loop below zeroes intDnum and
        ' intHnum.
        If (Sentaku(SNo).JYU.numMAX > Ns) Then
            CrCNT = Ns + 1
            For kk = CrCNT To Sentaku(SNo).JYU.numMAX
                wkD = Sentaku(SNo).JYU.intDnum(kk)
                wkH = Sentaku(SNo).JYU.intHnum(kk)
                Sentaku(SNo).iOPT.iNM(wkD, wkH) = gintKihon.iNM(wkD, wkH)
            Next kk
        End If

        ' sTcnt keeps the old count so the loop can tell newly added entries (k > sTcnt) from kept
        ' ones.
        sTcnt = Sentaku(SNo).JYU.numMAX   '前
        Sentaku(SNo).JYU.numMAX = Ns      '入力値

        ' With Option Strict Off a Boolean True multiplied by a number acts as -1, so -x * (k <=
        ' numMAX) keeps x for live entries and yields 0 beyond numMAX; e.g. numMAX 3 and
        ' intHOPT(5) = 30 gives -30 * False = 0.
        For k = 1 To 32
            ' A live entry with no value gets the default 30, and entries added by growing (k
            ' beyond the old count) get 30 and lose any leftover intDnum and intHnum.
            If k <= Ns And Sentaku(SNo).JYU.intHOPT(k) = 0 Then
                Sentaku(SNo).JYU.intHOPT(k) = 30
            ElseIf sTcnt < Ns And k > sTcnt Then
                Sentaku(SNo).JYU.intHOPT(k) = -30 * (k <= Sentaku(SNo).JYU.numMAX)
                Sentaku(SNo).JYU.intDnum(k) = 0
                Sentaku(SNo).JYU.intHnum(k) = 0
            Else
                Sentaku(SNo).JYU.intHOPT(k) = -Sentaku(SNo).JYU.intHOPT(k) * (k <= Sentaku(SNo).JYU.numMAX)
            End If

            ' In each constraint, jFlg holds one character per entry: ○ marks entries 1..Ns when
            ' they are new or when the count shrank, and a full-width space clears entries beyond
            ' Ns. The Mid statement only replaces existing characters, so jFlg must already be at
            ' least k long.
            For CrCNT = 1 To Sentaku(SNo).intCRLTMAX

                If (k <= Ns) Then
                    If (k > sTcnt) Or (sTcnt > Ns) Then
                        Mid(Sentaku(SNo).CRLT(CrCNT).jFlg, k, 1) = "○"
                    End If
                Else
                    Mid(Sentaku(SNo).CRLT(CrCNT).jFlg, k, 1) = "　"
                    ' This clearing sits inside the constraint loop, so it only happens when the
                    ' subject has at least one constraint.
                    Sentaku(SNo).JYU.intJnum(k) = 0
                    Sentaku(SNo).JYU.intKnum(k) = 0

                End If
            Next


            Sentaku(SNo).JYU.intDnum(k) = -Sentaku(SNo).JYU.intDnum(k) * (k <= Sentaku(SNo).JYU.numMAX)
            Sentaku(SNo).JYU.intHnum(k) = -Sentaku(SNo).JYU.intHnum(k) * (k <= Sentaku(SNo).JYU.numMAX)

            ' Unset live entries default to their own position, e.g. entry 3 gets intJnum 3 and
            ' intKnum 3; entries beyond numMAX stay 0.
            If Sentaku(SNo).JYU.intJnum(k) = 0 Then Sentaku(SNo).JYU.intJnum(k) = -k * (k <= Sentaku(SNo).JYU.numMAX)
            If Sentaku(SNo).JYU.intKnum(k) = 0 Then Sentaku(SNo).JYU.intKnum(k) = -k * (k <= Sentaku(SNo).JYU.numMAX)

        Next k

        ' Column 0 of every row except row 0 is blanked, as most combo handlers in this file do
        ' after an edit.
        For kk = 1 To grdSJyu.RowCount - 1
            If kk < grdSJyu.RowCount Then
            End If
            grdSJyu.Item(0, kk).Value = ""
        Next
        If j < grdSJyu.RowCount Then
        End If
    End If

    ' sTcnt and Ns are both 0 when nothing was applied, so sJSSETALL(False) runs only after the
    ' count was reduced.
    If (sTcnt > Ns) Then sJSSETALL(False)

    frmSJyugyo_Paint(Me)
    Call sfrmPaintALLnMe(Me) '20080204
End Sub

''' <summary>
''' Enter commits the current choice; Escape first restores the stored intR so comboR_Leave sees no
''' change and only hides the combo. Either key is marked handled.
''' </summary>
Private Sub comboR_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboR.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue
    If KeyCode = System.Windows.Forms.Keys.Return Then
        KeyCode = 0
        comboR_Leave(comboR, New System.EventArgs())
    ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
        comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
        KeyCode = 0
        comboR_Leave(comboR, New System.EventArgs())
    End If
    If KeyCode = 0 Then 
        eventArgs.Handled = True
    End If
End Sub
    
Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
Dim r1 As Integer
Dim KeepGrdRow As Integer
    If Not (sFin) Then Exit Sub

    ' With On Error Resume Next a failing step does not stop the handler, so the combo is still
    ' hidden and the grid refocused.
    On Error Resume Next
    Dim i, j, kk, CRLTMAX, ii, JMAX As Integer

    ' Nothing is recorded when the index equals the stored intR; sSchange receives the subject,
    ' code 2, the old and new values and the row before intR is overwritten.
    If Not (comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR) Then
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(SNo)
        Call sSchange(SNo, 2, Sentaku(SNo).CRLT(JNO).intR, comboR.SelectedIndex, JNO)
        '************************************************************
        '制約数増設
        '************************************************************
        If (JNO > Sentaku(SNo).intCRLTMAX) Then
            ' Editing the spare last grid row (JNO beyond intCRLTMAX) creates a constraint: the
            ' count becomes JNO and rows from the old last index up to JNO get ○ for every entry
            ' up to numMAX. Example: intCRLTMAX 3 and JNO 4 fill rows 3 and 4.
            CRLTMAX = Sentaku(SNo).intCRLTMAX
            Sentaku(SNo).intCRLTMAX = JNO
            For i = CRLTMAX To Sentaku(SNo).intCRLTMAX
                JMAX = Sentaku(SNo).JYU.numMAX
                For ii = 1 To JMAX
                    Mid(Sentaku(SNo).CRLT(i).jFlg, ii, 1) = "○"
                Next ii
            Next
        End If

        ' A SelectedIndex of -1 stores nothing; otherwise the index goes into intR and the item
        ' text into grid column 5.
        If (comboR.SelectedIndex >= 0) Then
            Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
            If JNO < grdSJyu.RowCount Then
            End If
            grdSJyu.Item(5, JNO).Value = Trim(CMBGetItemString(comboR, comboR.SelectedIndex))
        End If
    End If

    comboR.Visible = False
    grdSJyu.Focus()

    For kk = 1 To grdSJyu.RowCount - 1
        grdSJyu.Item(0, kk).Value = ""
    Next kk

    frmSJyugyo_Paint(Me)
End Sub

''' <summary>
''' Blanks the row markers, applies the new selection through CMBSLeave and puts the grid cursor on
''' row 1, column 1 when the grid has more than row 0.
''' </summary>
Private Sub ComboS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.SelectedIndexChanged
Dim i As Integer
    If Not (sFin) Then Exit Sub
    For i = 1 To grdSJyu.RowCount - 1
        grdSJyu.Item(0, i).Value = ""
    Next
    Call CMBSLeave()
    If grdSJyu.RowCount > 1 Then
        grdSJyu.Item(1, 1).Selected = True
    End If
End Sub

''' <summary>
''' Enter commits; Escape puts the list back on SNo so CMBSLeave sees no change. Key code 34 (Page
''' Down) and -32408 are reassigned only in the local KeyCode, which stays non-zero, so those keys
''' are not marked handled.
''' </summary>
Private Sub ComboS_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboS.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue
    If KeyCode = System.Windows.Forms.Keys.Return Then
        KeyCode = 0
        ComboS_Leave(ComboS, New System.EventArgs())
    ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
        ComboS.SelectedIndex = SNo
        KeyCode = 0
        ComboS_Leave(ComboS, New System.EventArgs())
    ElseIf KeyCode = 34 Then    
        '20061027 追加
        KeyCode = Keys.Right    '39
    ElseIf KeyCode = -32408 Then
        KeyCode = -32410
    End If
    If KeyCode = 0 Then eventArgs.Handled = True
End Sub
        
Private Sub ComboS_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.Leave
    If Not (sFin) Then Exit Sub

    CMBSLeave()

End Sub
''' <summary>
''' Applies the ComboS state to the form. Index -1 with text renames subject SNo, and an index above
''' 0 switches SNo; both paths then reload the name text boxes, ComboN and an empty grid for that
''' subject. Index 0 is not a subject choice: while subjects exist the list is put back on SNo.
''' DoNotPaint skips the final repaint.
''' </summary>
Private Sub CMBSLeave(Optional ByVal DoNotPaint As Boolean = False)
Dim CrCNT As Integer '1999/04/19
Dim oldSenName As String
Dim oldSenName1 As String
Dim oldSenName2 As String
Dim wkSTR1 As String

    If Not (ComboS.SelectedIndex = SNo) And ComboS.SelectedIndex <> 0 Then
        If ComboS.SelectedIndex = -1 And SNo > 0 And Not (ComboS.Text = "") Then

            '新規作成 又は 科目名前変更
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1

            ' The old name is read before the rename so that strName1, strName2 and JName entries
            ' still equal to it follow the new name; e.g. renaming A to B also changes a strName2
            ' that read A.
            oldSenName = Trim(Sentaku(SNo).strName)
            sItteS(SNo)
            Sentaku(SNo).strName = ComboS.Text
            Sentaku(SNo).strName1 = TextRY1.Text
            Sentaku(SNo).strName2 = TextRY2.Text
            If (Sentaku(SNo).intCRLTMAX > 0) Then

                If oldSenName = Trim(Sentaku(SNo).strName1) Then
                    Sentaku(SNo).strName1 = Trim(Sentaku(SNo).strName)
                    TextRY1.Text = Trim(Sentaku(SNo).strName)
                End If
                If oldSenName = Trim(Sentaku(SNo).strName2) Then
                    Sentaku(SNo).strName2 = Trim(Sentaku(SNo).strName)
                    TextRY2.Text = Trim(Sentaku(SNo).strName)
                End If
                For CrCNT = 1 To Sentaku(SNo).intCRLTMAX
                    If oldSenName = Trim(Sentaku(SNo).JName(CrCNT)) Then
                        Sentaku(SNo).JName(CrCNT) = Trim(Sentaku(SNo).strName)
                    End If
                Next
            End If

            ' SentakuCHG runs before the list is reselected on SNo. The text color comes from
            ' lngColor only when gintSColorFlg is positive, otherwise from OLE value 0, which is
            ' black.
            Call SentakuCHG()
            ComboS.SelectedIndex = SNo
            If gintSColorFlg > 0 Then
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SNo).lngColor)
            Else
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
            End If
            ComboN.Focus()

        ElseIf ComboS.SelectedIndex > 0 Then
            SNo = ComboS.SelectedIndex
        End If

        TextRY1.Text = Trim(Sentaku(SNo).strName1)
        TextRY2.Text = Trim(Sentaku(SNo).strName2)
        ComboN.Enabled = False
        ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
        ComboN.Enabled = True
        ' Setting RowCount to 1 first discards all old rows. The grid then holds row 0, one row
        ' per constraint and one spare row, e.g. 3 constraints give 5 rows. Row 4 is the spare
        ' that comboR_Leave and comboT_Leave turn into a new constraint.
        grdSJyu.RowCount = 1
        grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2

        For CrCNT = 1 To grdSJyu.RowCount - 1
            If CrCNT < grdSJyu.RowCount Then
            End If
            grdSJyu.Item(0, CrCNT).Value = ""
        Next
        If grdSJyu.RowCount > 1 Then
        End If

        If Not DoNotPaint Then frmSJyugyo_Paint(Me)
    ElseIf ComboS.SelectedIndex = 0 And gintSJyugyo > 0 Then    '0.1999/11/13

        ' While subjects exist, index 0 is refused: ComboS is disabled while it is put back on
        ' SNo, and ComboN is resynced to that subject's count.
        ComboS.Enabled = False
        ComboS.SelectedIndex = SNo
        If ComboN.Items.Count > 0 Then
            ComboN.Enabled = False
            ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
            ComboN.Enabled = True
        End If
        ComboS.Enabled = True
        If Not DoNotPaint Then frmSJyugyo_Paint(Me)
    End If
End Sub
''' <summary>
''' Same key handling as comboR_KeyUp, with Escape restoring intT.
''' </summary>
Private Sub comboT_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboT.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue
    If KeyCode = System.Windows.Forms.Keys.Return Then
        KeyCode = 0
        comboT_Leave(comboT, New System.EventArgs())
    ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
        comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
        KeyCode = 0
        comboT_Leave(comboT, New System.EventArgs())
    End If
    If KeyCode = 0 Then eventArgs.Handled = True
End Sub
    
''' <summary>
''' Stores the chosen index as intT of constraint JNO (code 4 for sSchange) and in grid column 2,
''' creating the constraint from the spare row as comboR_Leave does. If a new value was stored for a
''' row inside the grid, that row's intL is still 0 and GrdFlg is 0, then comboL opens over column 3
''' of the same row and takes focus.
''' </summary>
Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave
Dim KeepGrdRow As Integer
Dim i, j, kk, CRLTMAX, ii, JMAX As Integer
    If Not (sFin) Then Exit Sub

    On Error Resume Next

    If Not (comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT) Then
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(SNo)
        Call sSchange(SNo, 4, Sentaku(SNo).CRLT(JNO).intT, comboT.SelectedIndex, JNO)
        '************************************************************
        '制約数増設
        '************************************************************
        If (JNO > Sentaku(SNo).intCRLTMAX) Then
            CRLTMAX = Sentaku(SNo).intCRLTMAX
            Sentaku(SNo).intCRLTMAX = JNO
            For i = CRLTMAX To Sentaku(SNo).intCRLTMAX
                JMAX = Sentaku(SNo).JYU.numMAX
                For ii = 1 To JMAX
                    Mid(Sentaku(SNo).CRLT(i).jFlg, ii, 1) = "○"
                Next ii
            Next
        End If

        If (comboT.SelectedIndex >= 0) Then
            Sentaku(SNo).CRLT(JNO).intT = comboT.SelectedIndex
            If JNO < grdSJyu.RowCount Then
                KeepGrdRow = JNO
            End If
            grdSJyu.Item(2, JNO).Value = Trim(CMBGetItemString(comboT, comboT.SelectedIndex))
        End If
    End If

    comboT.Visible = False

    If Sentaku(SNo).CRLT(JNO).intL = 0 And GrdFlg = 0 And KeepGrdRow = JNO Then
        comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(3, JNO, False).Top
        comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(3, JNO, False).Left
        comboL.Visible = True
        If Sentaku(SNo).CRLT(JNO).intL > 0 Then
            comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
        End If
        comboL.Focus()
    Else
        If GrdFlg = 0 Then
            grdSJyu.Focus()
        End If
        If KeepGrdRow < grdSJyu.RowCount Then
        End If
    End If

    For kk = 1 To grdSJyu.RowCount - 1
        grdSJyu.Item(0, kk).Value = ""
    Next kk

    frmSJyugyo_Paint(Me)


    ' While frmClassT is shown, frmSentakuA is also shown if it is not already visible.
    With frmClassT
        If .Visible And Not frmSentakuA.Visible Then frmSentakuA.Show()
    End With

End Sub
''' <summary>
''' Each text change in ComboZ is written through at once, so the stored names never lag the box.
''' </summary>
Private Sub ComboZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.TextChanged
    If Not (sFin) Then Exit Sub
    ComboZ_Leave(ComboZ, New System.EventArgs())
End Sub

Private Sub ComboZ_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboZ.KeyUp
Dim KeyCode As Integer = eventArgs.KeyValue
    If KeyCode = System.Windows.Forms.Keys.Return Then
        KeyCode = 0
        ComboZ_Leave(ComboZ, New System.EventArgs())
    ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
        ' Escape restores nothing here; it commits the text like Enter.
        KeyCode = 0
        ComboZ_Leave(ComboZ, New System.EventArgs())
    ElseIf KeyCode = 34 Then    
        '20061027 追加
        KeyCode = Keys.Right    '39
    ElseIf KeyCode = -32408 Then
        KeyCode = -32410
    End If
    If KeyCode = 0 Then eventArgs.Handled = True
End Sub
        
Private Sub ComboZ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.Leave
    If Not (sFin) Then Exit Sub
    ' The same combo text is stored as entry 0 of JName, JName1 and JName2.
    Sentaku(SNo).JName(0) = ComboZ.Text
    Sentaku(SNo).JName1(0) = ComboZ.Text '選択項目
    Sentaku(SNo).JName2(0) = ComboZ.Text '選択項目'20050517追加
End Sub
Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
    On Error Resume Next
    Me.Close()
End Sub

''' <summary>
''' Finds the first subject with unset or out-of-range values and selects it in ComboS, which
''' switches the form to it through ComboS_SelectedIndexChanged. A subject fails when it has no
''' constraints or no entries, or when any constraint's intC, intR, intL or intT is 0 or above
''' gintClass, gintRoom, gintLesson or gintTeach.
''' </summary>
Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
    Dim i, j, ii, CrC As Integer

    For j = 2 To gintSJyugyo  'Rev.25.07 サンプル科目含むようにjの開始 1 -> 2
        ' ii wraps past the last subject, e.g. 5 subjects and SNo 4 visit 5, 1, 2, 3. SNo itself
        ' is left to the check after the loop.
        ii = SNo + j - 1
        If ii > gintSJyugyo Then ii = ii - gintSJyugyo
        If (Sentaku(ii).intCRLTMAX <= 0) Or (Sentaku(ii).JYU.numMAX <= 0) Then
            '1999/05/16
            ComboS.SelectedIndex = ii
            Exit Sub
        End If

        For i = 1 To Sentaku(ii).intCRLTMAX
            If (Sentaku(ii).CRLT(i).intC = 0 Or Sentaku(ii).CRLT(i).intC > gintClass) Then
                ComboS.SelectedIndex = ii
                Exit Sub
            End If
            If (Sentaku(ii).CRLT(i).intR = 0 Or Sentaku(ii).CRLT(i).intR > gintRoom) Then
                ComboS.SelectedIndex = ii
                Exit Sub
            End If
            If (Sentaku(ii).CRLT(i).intL = 0 Or Sentaku(ii).CRLT(i).intL > gintLesson) Then
                ComboS.SelectedIndex = ii
                Exit Sub
            End If
            If (Sentaku(ii).CRLT(i).intT = 0 Or Sentaku(ii).CRLT(i).intT > gintTeach) Then
                ComboS.SelectedIndex = ii
                Exit Sub
            End If
        Next

    Next
    ' The current subject is checked last, and only for its constraint values, not for an empty
    ' count or empty constraint list.
    j = SNo
    For i = 1 To Sentaku(j).intCRLTMAX
        If (Sentaku(j).CRLT(i).intC = 0 Or Sentaku(j).CRLT(i).intC > gintClass) Then
            ComboS.SelectedIndex = j
            Exit Sub
        End If
        If (Sentaku(j).CRLT(i).intR = 0 Or Sentaku(j).CRLT(i).intR > gintRoom) Then
            ComboS.SelectedIndex = j
            Exit Sub
        End If
        If (Sentaku(j).CRLT(i).intL = 0 Or Sentaku(j).CRLT(i).intL > gintLesson) Then
            ComboS.SelectedIndex = j
            Exit Sub
        End If
        If (Sentaku(j).CRLT(i).intT = 0 Or Sentaku(j).CRLT(i).intT > gintTeach) Then
            ComboS.SelectedIndex = j
            Exit Sub
        End If
    Next

    MsgBox("未設定項目などのエラーは見つかりませんでした。授業時数の過少や超過など設定エラーはこのチェックでは発見できません。クラス別授業確認などで確認してください。", 0, "未設定項目チェック")

End Sub
''' <summary>
''' Passes mode 1 and the current subject through giJIDJS and giJIDSS, then opens frmJID modally
''' over mdi2019.
''' </summary>
Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
    On Error Resume Next
    giJIDJS = 1
    giJIDSS = SNo
    frmJID.ShowDialog(mdi2019)
End Sub

''' <summary>
''' Restores the default layout: a maximized window (state 2) goes back to normal (state 0). The
''' height comes from SentakYSize when it is set, otherwise from the fixed constant, and the grid
''' columns get their default widths before DGVColWidAdjust.
''' </summary>
Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
Dim i As Integer
    If Me.WindowState = 2 Then Me.WindowState = 0
    Me.Width = 15800 / 30 / GSngSysFntHRatio
    If SentakYSize > 0 Then
        Me.Height = 2 / 30 * SentakYSize
    Else
        Me.Height = 11400 / 30 / GSngSysFntHRatio
    End If
    grdSJyu.Columns(0).Visible = False
    grdSJyu.Columns(1).Width = 66
    grdSJyu.Columns(2).Width = 72
    grdSJyu.Columns(3).Width = 72
    grdSJyu.Columns(4).Width = 60
    grdSJyu.Columns(5).Width = 60
    grdSJyu.Columns(6).Width = 31
    For i = 7 To 38     '33->38
        grdSJyu.Columns(i).Width = 23
    Next i

    DGVColWidAdjust(grdSJyu)

End Sub

Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
    subHELPOpen("html/05051xv4.htm")
End Sub

''' <summary>
''' One handler serves the six buttons _Command3_0 to _Command3_5, whose Tag holds the action index.
''' The static Busy flag ignores clicks that arrive while an earlier one is still running, including
''' during the modal dialogs it opens.
''' </summary>
Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_0.Click, _Command3_1.Click, _Command3_2.Click, _Command3_3.Click, _Command3_4.Click, _Command3_5.Click
Dim Index As Integer = CType(eventSender.Tag, Integer)
Dim i, j, k As Integer
    Static Busy As Boolean
    If Busy Then Exit Sub

    '****************************************
    '選択科目処理
    '****************************************

    Busy = True
    ' With SNo below 0, the rename button is turned into New, starting from subject 1.
    If SNo < 0 And Index = 0 Then SNo = 1 : Index = 1
    SelSentaku = SNo
Define:
    Select Case Index
        '**********************************
        '1)科目名称入力 2)新規 3)科目削除
        '4)科目移動 5)貼り付け 6)科目選択
        '**********************************
        Case 0  '科目名称入力
            ' The rename dialog gets its data through globals: the current names, the entry count
            ' in gintSTANI, the subject in gintSNameSS, and gintSNameSFlg 1, which is 0 when a new
            ' subject is created.
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            sItteS(SNo)
            gstrSNAME = Trim(Sentaku(SNo).strName)
            gstrSNAME1 = Trim(Sentaku(SNo).strName1) '作成中'1999/11/12.AFTER
            gstrSNAME2 = Trim(Sentaku(SNo).strName2) '作成中'1999/11/12.AFTER
            gintSTANI = Sentaku(SNo).JYU.numMAX
            gintSNameSS = SNo
            gintSNameSFlg = 1
            frmSName.ShowDialog(mdi2019)
        Case 1  '科目名称[新規]
            '******************************
            '新規科目の作成
            '******************************
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            ' sItteS is called with the index the new subject will get, before the count is
            ' raised. ReDim Preserve then keeps one slot beyond the new last index.
            sItteS(gintSJyugyo + 1)
            gintSJyugyo = gintSJyugyo + 1
            SNo = gintSJyugyo
            ReDim Preserve Sentaku(gintSJyugyo + 1) '1999/10/09 20000106
            '科目データ情報を立ち上げる
            Sentaku(0).strName = ""
            Sentaku(0).strName1 = ""
            Sentaku(0).strName2 = ""
            ' The new subject starts from a fresh tblGOUDO with a cloned copy of the gintKihon iNM
            ' table and one entry (intHOPT 30, intJnum 1, intKnum 1). Str puts a space before
            ' positive numbers, so subject 3 is named 選択 3.
            Sentaku(gintSJyugyo) = New tblGOUDO(True)
            Sentaku(gintSJyugyo).intNum = gintSJyugyo
            Sentaku(gintSJyugyo).iOPT.iNM = gintKihon.iNM.Clone
            Sentaku(gintSJyugyo).strName = "選択" & Str(gintSJyugyo)
            Sentaku(gintSJyugyo).strName1 = "選択" & Str(gintSJyugyo)
            Sentaku(gintSJyugyo).strName2 = "選択" & Str(gintSJyugyo)
            Sentaku(gintSJyugyo).JName(0) = ""
            Sentaku(gintSJyugyo).JName1(0) = ""
            Sentaku(gintSJyugyo).JName2(0) = ""

            Sentaku(gintSJyugyo).JYU.numMAX = 1
            Sentaku(gintSJyugyo).JName(1) = ""
            Sentaku(gintSJyugyo).JName1(1) = ""
            Sentaku(gintSJyugyo).JName2(1) = ""
            Sentaku(gintSJyugyo).JYU.intHOPT(1) = 30
            Sentaku(gintSJyugyo).JYU.intJnum(1) = 1
            Sentaku(gintSJyugyo).JYU.intKnum(1) = 1
            ' Inserting at index gintSJyugyo keeps ComboS indexes equal to subject numbers, which
            ' every handler here relies on when it sets SelectedIndex to SNo.
            ComboS.Items.Insert(gintSJyugyo, Trim(Sentaku(gintSJyugyo).strName))
            ComboS.SelectedIndex = gintSJyugyo

            gstrSNAME = Trim(Sentaku(gintSJyugyo).strName)
            gstrSNAME1 = Trim(Sentaku(gintSJyugyo).strName1) '作成中'1999/11/12.AFTER
            gstrSNAME2 = Trim(Sentaku(gintSJyugyo).strName2) '作成中'1999/11/12.AFTER

            ' gintSTANI keeps its last value unless it is outside 1..32, in which case it becomes
            ' 4.
            If gintSTANI <= 0 Or gintSTANI > 32 Then gintSTANI = 4
            gintSNameSS = gintSJyugyo
            gintSNameSFlg = 0
            frmSName.ShowDialog(mdi2019)
            SNo = gintSJyugyo

        Case 2
            '******************************
            '科目の消去
            '******************************
            j = gintSJyugyo
            ' The count before deletion is passed to ReNumSJyugyo. Afterwards SNo is clamped to
            ' the remaining count, and the list and grid are rebuilt for it.
            frmSDelete.ShowDialog(mdi2019)
            Call ReNumSJyugyo(j)
            SentakuCHG()
            If SNo > gintSJyugyo Or SNo < 0 Then SNo = gintSJyugyo
            ComboS.SelectedIndex = SNo

            grdSJyu.RowCount = 1
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        Case 3
            '******************************
            '科目の移動(退避)
            '******************************
            If gintSJyugyo > 0 And SNo > 0 And SNo <= gintSJyugyo Then
                ' Copy keeps a clone of the whole subject in wkSENTAKU and enables the paste
                ' button (_Command3_4).
                wkSENTAKU = tblGoudoClones(Sentaku(SNo))
                _Command3_4.Enabled = True
            End If

        Case 4
            '******************************
            '科目の移動(移動)
            '******************************
            If gintSJyugyo > 0 And SNo > 0 And SNo <= gintSJyugyo Then

                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                sItteS(SNo)

                ' Paste replaces constraints 0 to 50, intCRLTMAX and the JYU tables of subject SNo
                ' with clones from wkSENTAKU. The target's names and iOPT stay as they are.
                For i = 0 To 50
                    Sentaku(SNo).CRLT(i) = wkSENTAKU.CRLT(i).Clones
                Next i

                Sentaku(SNo).intCRLTMAX = wkSENTAKU.intCRLTMAX
                Sentaku(SNo).JYU = tJYUClones(wkSENTAKU.JYU)

                ComboN.Enabled = False
                ComboN.SelectedIndex = Sentaku(SNo).JYU.numMAX
                ComboN.Enabled = True
                grdSJyu.RowCount = 1
                grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2

                For i = 1 To grdSJyu.RowCount - 1
                    grdSJyu.Item(0, i).Value = ""
                Next
                If 1 < grdSJyu.RowCount Then
                End If
            End If

        Case 5
            '******************************
            '選択科目一覧呼出
            '******************************
            frmSSelect.ShowDialog(mdi2019)

    End Select
    ' After any action the grid cursor returns to row 1, column 1 when that row exists, and Busy
    ' is cleared so the next click is accepted.
    If grdSJyu.RowCount > 1 Then
        grdSJyu.Item(1, 1).Selected = True
    End If
    Busy = False
End Sub

End Class
