Option Strict Off
Option Explicit On

''' <summary>
''' 指定授業（単駒）の単位数を変更, first step: the subjects whose lessons get a new unit count,
''' each with its count in gintKTANI. 次へ hands them on in prin.WKintPrnOptLesson to frmJTClassSEL,
''' which picks the classes and rewrites the lessons. Twin of frmJLessonSEL.
''' </summary>
Friend Class frmJTLessonSEL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 1 goes on to the class step, 2 cancels, 3 keeps the form open once.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim PagePer As Integer
    Dim PageMax As Integer
    Dim PageNow As Integer
    ''' <summary>
    ''' Slot 0 holds the designer box _chkSenPrn1_0 and stands for no subject; slots 1 to gintLesson
    ''' are the subject boxes, and each box's Tag is its slot index.
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button

    ''' <summary>
    ''' Slot n of the work list holds the n-th ticked subject, in subject order; slot 0 the count.
    ''' </summary>
    Private Sub sworkSet()
        Dim i, n As Integer
        ' The ReDim empties the list on every call. For example, ticks on subjects 2 and 5 give
        ' slot 1 iNum 2 and slot 2 iNum 5, and slot 0 iNum 2.
        ReDim prin.WKintPrnOptLesson(gintLesson + 1)
        n = 0
        For i = 1 To gintLesson
            ' Ticks past the 32nd are not copied, which matches the limit that 次へ enforces.
            If prin.gintSenLesson(i).FLG = 1 And n < 32 Then
                n = n + 1
                prin.WKintPrnOptLesson(n) = prin.gintSenLesson(i).Clones()
                prin.WKintPrnOptLesson(n).iNum = i
            End If
        Next
        prin.WKintPrnOptLesson(0).iNum = n
    End Sub

    ''' <summary>
    ''' The count typed in TextTani, narrowed and kept within 1 to 32.
    ''' </summary>
    Private Function fTani() As Integer
        ' The leading "0" makes an empty or non-numeric box read as 0, which is then raised to 1.
        ' For example, "４０" narrows to "40" and is clamped to 32.
        fTani = Val("0" & StrConv(Trim(TextTani.Text), VbStrConv.Narrow))
        If fTani < 1 Then fTani = 1
        If fTani > 32 Then fTani = 32
    End Function

    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim index As Integer = eventSender.Tag
        If index = 0 Then Exit Sub
        If chkSenPrn1(index).CheckState = System.Windows.Forms.CheckState.Checked Then
            ' FLG is the mark that sworkSet reads. The caption keeps the first 6 characters and
            ' adds the count, so "数学" with 3 becomes "数学(3)". Unticking a box leaves its gintKTANI
            ' value as it was.
            prin.gintSenLesson(index).FLG = 1
            ' A ticked subject takes the count shown in TextTani at that moment.
            gintKTANI(index) = fTani()
            chkSenPrn1(index).Text = Trim(Strings.Left(Lesson(index).strName, 6)) & "(" & Trim(Str(gintKTANI(index))) & ")"
        Else
            prin.gintSenLesson(index).FLG = 0
            chkSenPrn1(index).Text = Trim(Lesson(index).strName)
        End If
    End Sub

    Private Sub TextTani_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextTani.Leave
        ' Writing the box back shows the clamped value, so "0" is redisplayed as 1. Subjects that
        ' are already ticked keep the count they had.
        gintJTANI = fTani()
        TextTani.Text = Trim(Str(gintJTANI))
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' The static flag drops a second click while the InputBox is open. An empty answer or
        ' Cancel does nothing. Each box ticked here goes through the CheckStateChanged handler, so
        ' it also gets the current count.
        Static isRunning As Boolean
        Dim res As String, i, j As Integer
        If isRunning Then Exit Sub
        isRunning = True
        res = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索", "")
        If res <> "" Then
            j = 0
            For i = 1 To gintLesson
                If InStr(Trim(Lesson(i).strName), Trim(res)) <> 0 And chkSenPrn1(i).Enabled Then
                    j = 1 : chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            Next
            If j = 0 Then MsgBox("[" & res & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "科目名称の検索")
        End If
        isRunning = False
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Integer = eventSender.Tag
        Dim i, j As Integer
        Select Case Index
            Case 0 '次へ
                j = 0
                For i = 1 To gintLesson
                    ' The count covers boxes on every page, including the hidden ones.
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then j = j + 1
                Next
                If j = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                If j > 32 Then
                    MsgBox("選択されている科目の数が多すぎます。一度の変更は３０以下を目安にしてください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                ' closetype 1 makes FormClosing build the work list and open the class step.
                closetype = 1
                Me.Close()
            Case 1 'キャンセル
                If MsgBox("単位数の一括変更をキャンセルしますか", MsgBoxStyle.YesNo, "授業の単位数一括変更") = MsgBoxResult.Yes Then
                    closetype = 2
                    Me.Close()
                Else
                    ' The button carries DialogResult.Cancel, so the close that follows is refused.
                    closetype = 3
                End If
            Case 2 '全選択
                ' Disabled boxes belong to subjects with no lesson and stay unticked.
                For j = 1 To gintLesson
                    If chkSenPrn1(j).Enabled Then chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked
                Next
            Case 3 '全解除
                For j = 1 To gintLesson
                    chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
            Case 4 '表示頁切替
                ' Pages cycle, for example 1, 2, 3 and back to 1 when PageMax is 3. Box j belongs
                ' to page Int((j-1)/PagePer)+1.
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For j = 1 To gintLesson
                    chkSenPrn1(j).Visible = (Int((j - 1) / PagePer) + 1 = PageNow)
                Next
        End Select
    End Sub

    Private Sub frmJTLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, y As Integer
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4}
        CntMake.CheckBoxARM(chkSenPrn1, gintLesson)
        chkSenPrn1(0) = _chkSenPrn1_0
        ' The ReDim clears every FLG, so each opening starts with nothing ticked. ReDim Preserve
        ' keeps the per-subject counts already in gintKTANI.
        ReDim prin.gintSenLesson(gintLesson + 1)
        ReDim Preserve gintKTANI(gintLesson + 1)
        If gintJTANI <= 0 Then gintJTANI = 3
        TextTani.Text = Trim(Str(gintJTANI))
        ' Any close other than 次へ counts as a cancel.
        closetype = 2

        ' 20 boxes a column, columns 1700 twips apart; pages hold the columns that fit the main
        ' window.
        Me.Width = CInt(553.3333333333334 / GSngSysFntHRatio)
        ' Each column holds 20 boxes. For example, 45 subjects need 3 columns: 3*1700+1668 = 6768
        ' twips, /15 = 451 pixels at ratio 1.
        If gintLesson > 20 Then Me.Width = CInt(((Int((gintLesson - 1) / 20) + 1) * 1700 + 1668) / 15 / GSngSysFntHRatio)
        If Me.Width > mdi2019.Width - 20 Then Me.Width = mdi2019.Width - 20
        Me.Height = CInt(493.3333333333333 / GSngSysFntHRatio)
        ' This turns the width back into whole columns. With 451 pixels: 451*15-1668 = 5097, /1700
        ' gives Int 2, +1 = 3 columns, so 60 boxes a page.
        PagePer = (Int((15 * Me.Width - 1668) * GSngSysFntHRatio / 1700) + 1) * 20
        If PagePer < 20 Then PagePer = 20
        ' For example, 45 subjects with 60 boxes a page make one page, which hides the page
        ' button.
        PageMax = Int((gintLesson - 1) / PagePer) + 1
        PageNow = 1
        _comSenPrn1_4.Visible = (PageMax > 1)
        For i = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            ' The position comes from p = (i-1) Mod PagePer. For i = 23 with PagePer 60, p = 22,
            ' which is row 2 of column 1: top (3*250+1500) = 2250 and left (2*1700-1000) = 2400
            ' twips.
            chkSenPrn1(i).Top = CInt(((((i - 1) Mod PagePer) Mod 20 + 1) * 250 + 1500) / 15 / GSngSysFntHRatio)
            chkSenPrn1(i).Left = CInt(((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio)
            chkSenPrn1(i).Width = CInt(1600 / 15 / GSngSysFntHRatio)
            chkSenPrn1(i).Height = CInt(250 / 15 / GSngSysFntHRatio)
            chkSenPrn1(i).Text = Trim(Lesson(i).strName)
            chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(i).TabIndex = i + 10
            ' Only subjects that have at least one lesson can be picked.
            chkSenPrn1(i).Enabled = False
            ' The tooltip shows the full name, because a ticked caption keeps only 6 characters.
            If Len(Trim(Lesson(i).strName)) >= 6 Then ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Lesson(i).strName))
        Next
        For y = 1 To gintJyugyo
            ' Lessons whose intL falls outside 1 to gintLesson enable nothing.
            If JUGYO(y).CRLT.intL > 0 And JUGYO(y).CRLT.intL <= gintLesson Then chkSenPrn1(JUGYO(y).CRLT.intL).Enabled = True
        Next
        ' Attached after the boxes are set up, so loading ticks nothing.
        Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Me.Controls.AddRange(chkSenPrn1)
    End Sub

    Private Sub frmJTLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' closetype 3 refuses one close, then drops back to 2 so the next close is treated as a
        ' cancel.
        If closetype = 3 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        If closetype = 1 Then
            ' The count is taken from the box again here, clamped, without waiting for its Leave
            ' handler.
            gintJTANI = fTani()
            sworkSet()
            ' The class step runs modally inside this close, with this form hidden.
            Me.Visible = False
            frmJTClassSEL.ShowDialog(mdi2019)
        End If
        ' This runs for both cancel and 次へ; on the 次へ path the class step has already closed.
        mdi2019.Enabled = True
    End Sub

    Private Sub frmJTLessonSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The designer box in slot 0 is skipped; only the boxes built for the subjects are
        ' disposed here.
        Array.ForEach(Of CheckBox)(chkSenPrn1, Sub(cbox) If cbox IsNot _chkSenPrn1_0 Then cbox.Dispose())
    End Sub
End Class
