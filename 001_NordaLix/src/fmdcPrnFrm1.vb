' Lets the user pick which teachers to print and in what order, before printing or returning to
' the print-settings form. Each teacher has a check box and a number box, built at load time as
' arrays indexed 1 to gintTeach. Their state lives in prin.gintPrnOptTeach, where FLG marks the
' teacher as selected and iJUN is the print position; prin.gintPrnTjunMax is the highest position
' handed out. Checking a box appends the teacher at position gintPrnTjunMax + 1. Unchecking closes
' the gap, and typing a number moves the teacher and shifts the others. On close the order is
' written back to Teach and inverted into prin.WKintPrnOptTeach for the print code.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class fmdcPrnFrm1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Button index 6 sets 5. FormClosing treats 2 as "go back without committing" and any other
    ''' value as commit; only 1 starts printing. Load resets it to 2, so closing by the window box
    ''' also counts as a plain close.
    ''' </summary>
    Dim closetype As Integer = 2   '印刷ボタン（１）、　閉じるボタン（２）　or ESC（２）、 その他（３）
    Public Command3() As System.Windows.Forms.Button
    Public Command4() As System.Windows.Forms.Button

    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    Public txtSenPrin() As System.Windows.Forms.TextBox
    ''' <summary>
    ''' WidthMax is kept 15 times the pixel width, the same unit as the layout constants 1600, 1668
    ''' and 1700 used in Load.
    ''' </summary>
    Dim WidthMax As Integer
    ''' <summary>
    ''' PageNow is the page shown, counted from 1. PagePer is the number of teachers per page (20
    ''' rows times PageLow columns), and PageMax is the page count. The next-page button wraps from
    ''' PageMax back to 1.
    ''' </summary>
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
    Dim teaRes As Integer
    Dim wkJfile As String

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The form is shown as a child of mdi2019, and the parent is shown here so that the child
        ' has a visible container.
        Me.MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    ''' <summary>
    ''' Moves teacher iTD from its stored position to the number typed in its box, shifting every
    ''' selected teacher in between by one. Example with positions 1 to 5: moving 4 to 2 gives i=2
    ''' and j=4, so positions 2 and 3 become 3 and 4, and iTD takes 2. The moved teacher is never
    ''' caught by its own range test, because the bound at j is strict on one side. Its caller
    ''' clamps the typed value to 1..gintPrnTjunMax first.
    ''' </summary>
    Private Sub gintPrnOptTeachR(ByVal iTD As Integer) '-- 順ＢＯＸ変更例
        Dim i As Integer '-- 自先生順
        Dim j As Integer '-- 他先生順
        Dim P As Integer
        If prin.gintPrnOptTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            i = Val(txtSenPrin(iTD).Text)
            j = prin.gintPrnOptTeach(iTD).iJUN
            ' Only teachers with FLG = 1 are renumbered. Their boxes are refreshed at once, so the
            ' screen matches the stored order.
            For P = 1 To gintTeach
                If prin.gintPrnOptTeach(P).FLG = 1 Then
                    If prin.gintPrnOptTeach(P).iJUN >= i And prin.gintPrnOptTeach(P).iJUN < j Then
                        prin.gintPrnOptTeach(P).iJUN = prin.gintPrnOptTeach(P).iJUN + 1
                        txtSenPrin(P).Text = Trim(Str(prin.gintPrnOptTeach(P).iJUN))
                    End If
                End If
            Next P
            prin.gintPrnOptTeach(iTD).iJUN = i
        ElseIf prin.gintPrnOptTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            i = prin.gintPrnOptTeach(iTD).iJUN
            j = Val(txtSenPrin(iTD).Text)
            For P = 1 To gintTeach
                If prin.gintPrnOptTeach(P).FLG = 1 Then
                    If prin.gintPrnOptTeach(P).iJUN > i And prin.gintPrnOptTeach(P).iJUN <= j Then
                        prin.gintPrnOptTeach(P).iJUN = prin.gintPrnOptTeach(P).iJUN - 1
                        txtSenPrin(P).Text = Trim(Str(prin.gintPrnOptTeach(P).iJUN))
                    End If
                End If
            Next P
            prin.gintPrnOptTeach(iTD).iJUN = j
        End If
    End Sub

    ''' <summary>
    ''' Removes teacher iTD from the order and closes the gap. Example with positions 1 to 4:
    ''' removing position 2 turns 3 and 4 into 2 and 3, and gintPrnTjunMax becomes 3. If the teacher
    ''' had no position (ST = 0), nothing shifts and only the maximum is recomputed.
    ''' </summary>
    Private Sub gintPrnOptTeachD(ByVal iTD As Integer) '-- 先生が削除された場合
        Dim i As Integer
        Dim ST As Integer
        ST = prin.gintPrnOptTeach(iTD).iJUN
        '-- ﾌﾗｸﾞをオフにして、順ＢＯＸに空白をセット、自順番データを消去し他順番データの残りを繰り上げる
        prin.gintPrnOptTeach(iTD).iJUN = 0
        prin.gintPrnOptTeach(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        Dim jyunmax As Integer = 0
        ' Any runtime error inside the loop is passed over so the whole list is still walked.
        ' Err.Clear then drops it before the new maximum is stored.
        On Error Resume Next
        For i = 1 To gintTeach
            ' The removed teacher's iJUN is already 0, so it cannot match this test. Positions
            ' equal to ST can only belong to other teachers if numbers were duplicated.
            If ST > 0 And ST <= prin.gintPrnOptTeach(i).iJUN Then
                If prin.gintPrnOptTeach(i).iJUN > 0 Then
                    prin.gintPrnOptTeach(i).iJUN = prin.gintPrnOptTeach(i).iJUN - 1
                    txtSenPrin(i).Text = Trim(Str(prin.gintPrnOptTeach(i).iJUN))
                End If
            End If
            ' The maximum is rebuilt from every teacher's position, so gintPrnTjunMax stays equal
            ' to the largest number still in use.
            If prin.gintPrnOptTeach(i).iJUN > jyunmax Then
                jyunmax = prin.gintPrnOptTeach(i).iJUN
            End If
        Next i
        Err.Clear()
        prin.gintPrnTjunMax = jyunmax
    End Sub

    ''' <summary>
    ''' Keeps the order in step with the check box. Checking keeps an existing position or appends
    ''' the teacher at gintPrnTjunMax + 1; unchecking hands off to gintPrnOptTeachD. The box index
    ''' comes from the control's Tag, because the handler is shared by the whole array.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static msgShown As Integer
        Dim Index As Integer = CInt(eventSender.Tag)
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintPrnOptTeach(Index).FLG = 1
            If prin.gintPrnOptTeach(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintPrnOptTeach(Index).iJUN))
            Else
                ' When gintPrnTjunMax already equals the teacher count there is no free number,
                ' even though this teacher has none, so the list has a gap. The static msgShown
                ' makes the warning appear once per run of such failures, which matters when many
                ' boxes are checked in one loop. It is reset after the next successful append.
                If prin.gintPrnTjunMax >= gintTeach Then
                    If msgShown = 0 Then
                        MsgBox("印刷の番号指定に欠番があります。一度[全解除]をおこなってから指定してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "印刷順のエラー")
                        msgShown = 1
                    End If
                Else
                    msgShown = 0
                    prin.gintPrnTjunMax = prin.gintPrnTjunMax + 1
                    prin.gintPrnOptTeach(Index).iJUN = prin.gintPrnTjunMax
                    txtSenPrin(Index).Text = Trim(Str(prin.gintPrnOptTeach(Index).iJUN))
                End If
            End If
        Else
            gintPrnOptTeachD(Index)
        End If
    End Sub
    ''' <summary>
    ''' Checks every teacher whose strZoku2 contains the chosen item's text, using a
    ''' case-insensitive text compare. Each check goes through chkSenPrn1_CheckStateChanged, so
    ''' newly checked teachers get positions in teacher-index order. Index 1 is the heading row
    ''' inserted in Load and is skipped by the &gt; 1 test, as is index 0.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim Index As Integer = 0
        ' Load disables the combo while filling it, so the selection changes made during setup do
        ' not check anyone.
        If Combo1.Enabled = False Then
            Exit Sub
        End If
        Dim ANDSWKONFLG As Integer
        ANDSWKONFLG = 2
        If Combo1.SelectedIndex > 1 And Combo1.Enabled Then
            ANDSWKONFLG = 0
            For Index = 1 To gintTeach
                If InStr(1, Teach(Index).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
                    ANDSWKONFLG = 1
                End If
            Next Index
        End If
    End Sub
    ''' <summary>
    ''' Same as Combo1, but it matches the chosen item against strZoku1.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim Index As Integer = 0
        If Combo2.Enabled = False Then
            Exit Sub
        End If
        If Combo2.SelectedIndex > 1 And Combo2.Enabled Then
            For Index = 1 To gintTeach
                If InStr(1, Teach(Index).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            Next Index
        End If

    End Sub

    ''' <summary>
    ''' Same as Combo1, but it matches against strZoku4.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        Dim Index As Integer = 0
        If Combo3.Enabled = False Then
            Exit Sub
        End If
        Dim ANDSWKONFLG As Integer
        ANDSWKONFLG = 2
        If Combo3.SelectedIndex > 1 And Combo3.Enabled Then
            ANDSWKONFLG = 0
            For Index = 1 To gintTeach
                If InStr(1, Teach(Index).strZoku4, Trim(CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
                    chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
                    ANDSWKONFLG = 1
                End If
            Next Index
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Opens the help page for this form.
        subHELPOpen("html/0508233k.htm")
    End Sub

    ''' <summary>
    ''' Selects teachers by lesson and class. The selection arrays are emptied and resized to count
    ''' + 1 so that indexes 1..count are valid. A lesson dialog and then a class dialog are shown
    ''' modally. The routine stops if either leaves iNum of element 0 at 0. Teachers are then
    ''' checked for every class and lesson chosen in the dialogs.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim i As Integer
        Dim index As Integer
        Dim P As Integer
        gintSELClass = Nothing : gintSELRoom = Nothing : gintSELLesson = Nothing : gintSELTeach = Nothing
        System.Windows.Forms.Application.DoEvents()
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        Call sFILFLG(gintSELRoom, gintRoom)
        Call sFILFLG(gintSELTeach, gintTeach)
        ' Element 0's iNum is cleared before the dialog and read after it, so any value left from
        ' an earlier run cannot let the routine carry on.
        gintSELLesson(0).iNum = 0
        frmAIL.ShowDialog(mdi2019)
        If gintSELLesson(0).iNum = 0 Then
            Exit Sub
        End If
        gintSELClass(0).iNum = 0
        frmAIC.ShowDialog(mdi2019)
        If gintSELClass(0).iNum = 0 Then
            Exit Sub
        End If
        For i = 1 To gintClass
            If gintSELClass(i).FLG > 0 Then
                For index = 1 To gintJyugyo
                    ' Single lessons in JUGYO carry one class/lesson/teacher triple in CRLT. The
                    ' range checks keep the lesson and teacher indexes inside gintSELLesson and
                    ' chkSenPrn1.
                    If JUGYO(index).CRLT.intC = i Then
                        If JUGYO(index).CRLT.intL > 0 And JUGYO(index).CRLT.intL <= gintLesson Then
                            If gintSELLesson(JUGYO(index).CRLT.intL).FLG > 0 Then
                                If JUGYO(index).CRLT.intT > 0 And JUGYO(index).CRLT.intT <= gintTeach Then
                                    chkSenPrn1(JUGYO(index).CRLT.intT).CheckState = System.Windows.Forms.CheckState.Checked
                                End If
                            End If
                        End If
                    End If
                Next index
                ' Entries in Sentaku hold up to intCRLTMAX triples each, and every triple is
                ' tested with the same rules as above.
                For index = 1 To gintSJyugyo
                    For P = 1 To Sentaku(index).intCRLTMAX
                        If Sentaku(index).CRLT(P).intC = i Then
                            If Sentaku(index).CRLT(P).intL > 0 And Sentaku(index).CRLT(P).intL <= gintLesson Then
                                If gintSELLesson(Sentaku(index).CRLT(P).intL).FLG > 0 Then
                                    If Sentaku(index).CRLT(P).intT > 0 And Sentaku(index).CRLT(P).intT <= gintTeach Then
                                        chkSenPrn1(Sentaku(index).CRLT(P).intT).CheckState = System.Windows.Forms.CheckState.Checked
                                    End If
                                End If
                            End If
                        End If
                    Next P
                Next index
            End If
        Next i
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Rebuilds the order automatically. All boxes are cleared first, which also empties every
    ''' position through gintPrnOptTeachD. Boxes are then checked group by group, so positions
    ''' follow the group order. Finally every remaining enabled teacher is appended by "select all".
    ''' Already-checked boxes keep their number at that step, because setting Checked again raises
    ''' no CheckStateChanged.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_1.Click, _Command3_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim j As Integer
        Dim P As Integer
        Dim i As Integer
        Call comSenPrn1_Click(comSenPrn1(3), New System.EventArgs())
        Select Case Index
            Case 0 '学年順
                ' Index 0 first takes teachers whose strZoku3 equals a class name, in class order.
                ' It then steps Combo2 through every item so each grade group is appended in list
                ' order.
                For i = 1 To gintClass
                    For P = 1 To gintTeach
                        If Trim(Class_Renamed(i).strName) = Trim(Teach(P).strZoku3) Then
                            chkSenPrn1(P).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    Next P
                Next i
                For j = 1 To Combo2.Items.Count - 1
                    Combo2.SelectedIndex = j
                Next j

            Case 1 '科ｺﾒﾝﾄ順
                ' Index 1 steps Combo1 through every item, appending each comment group in list
                ' order.
                For j = 1 To Combo1.Items.Count - 1
                    Combo1.SelectedIndex = j
                Next j
        End Select
        Call comSenPrn1_Click(comSenPrn1(2), New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Index 0 saves the current order to a text file and index 1 loads one. After a success
    ''' (return 0), the file path is remembered in the per-user settings store, and it is offered as
    ''' the default the next time a file is loaded.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_1.Click, _Command4_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Select Case Index
            Case 0
                wkJfile = fstrGetPathName(-10, "先生順データ.txt")
                If wkJfile <> "" Then
                    If subSenseiJyunPut(wkJfile) = 0 Then
                        SaveSetting("nordaLixT", "Recent", "TJFile", wkJfile)
                    End If
                End If
            Case 1
                wkJfile = GetSetting("nordaLixT", "Recent", "TJFile", "先生順データ.txt")
                wkJfile = fstrGetPathName(10, wkJfile)
                If wkJfile <> "" Then
                    If subSenseiJyunGet(wkJfile) = 0 Then
                        SaveSetting("nordaLixT", "Recent", "TJFile", wkJfile)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shared handler for the command-button array, chosen by Tag. 0 and 6 commit and close, 1
    ''' closes without committing, 2 checks all, 3 clears all, and 4 shows the next page. 5 has no
    ''' case, so a click on it does nothing here.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click, _comSenPrn1_6.Click, _comSenPrn1_5.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim i, T As Integer
        Select Case Index
            Case 0, 6 'EXEC
                ' -----印刷指定のチェック---
                T = 0
                ' At least one teacher must be checked before committing; otherwise the form stays
                ' open.
                For i = 1 To gintTeach
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        T = 1
                    End If
                Next i
                If T = 0 Then
                    MsgBox("何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "印刷対象を選択してください")
                    Exit Sub
                End If
                '----------------
                If Index = 0 Then
                    closetype = 1
                Else
                    closetype = 5
                End If
                Me.Close()

            Case 1 'not exec
                closetype = 2
                Me.Close()
            Case 2
                ' Disabled boxes, such as teachers locked out in Load, are left unchecked.
                ' Teachers are appended in index order.
                For i = 1 To gintTeach
                    If chkSenPrn1(i).Enabled Then
                        chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next i
                Exit Sub
            Case 3
                ' Each uncheck runs gintPrnOptTeachD, so after this loop every position is 0 and
                ' gintPrnTjunMax is 0.
                For i = 1 To gintTeach
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
                Exit Sub
            Case 4
                ' Hides the current page, then shows the next one, wrapping after PageMax. Example
                ' with PagePer 40 and 90 teachers: the pages cover 1–40, 41–80 and 81–90, and the
                ' loop leaves early at 91.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintTeach Then
                        Exit For
                    Else
                        chkSenPrn1(i).Visible = False
                        txtSenPrin(i).Visible = False
                    End If
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintTeach Then
                        Exit For
                    Else
                        chkSenPrn1(i).Visible = True
                        txtSenPrin(i).Visible = True
                    End If
                Next i
                Exit Sub
        End Select
    End Sub
   ''' <summary>
   ''' Builds the per-teacher controls, repairs the saved order, sizes and paginates the form, and
   ''' then loads each teacher's check state. The event handlers are attached before the check
   ''' states are set, so setting a box here already runs chkSenPrn1_CheckStateChanged.
   ''' </summary>
   Private Sub fmdcPrnFrm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim j As Integer
        Dim i As Integer, TG As Integer
        Dim rtNo As Integer
        Command3 = New System.Windows.Forms.Button() {_Command3_0, _Command3_1}
        Command4 = New System.Windows.Forms.Button() {_Command4_0, _Command4_1}

        ReDim chkSenPrn1(-1)
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5, _comSenPrn1_6}
        ReDim txtSenPrin(-1)

        ReDim Preserve prin.gintPrnOptTeach(gintTeach + 1)
        ReDim Preserve prin.WKintPrnOptTeach(gintTeach + 1)
        ' The helpers fill the arrays with created controls for the teachers. Element 0 is then
        ' replaced by the designer-placed control, so teacher j uses element j.
        CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
        chkSenPrn1(0) = _chkSenPrn1_0
        CntMake.TextBoxARM(txtSenPrin, gintTeach)
        txtSenPrin(0) = _txtSenPrin_0

        TG = 0
        comSenPrn1(5).Visible = False
        closetype = 2
        prin.gintPrnTjunMax = 0
        'ファイル修復処理（ｍａｉｎでも行っている）
        For j = 1 To gintTeach
            ' Repair pass: a saved position above the teacher count, or one already used by an
            ' earlier teacher, is reset to 0. For a duplicate, the lower-indexed teacher keeps the
            ' number.
            prin.gintPrnOptTeach(j).iJUN = Teach(j).intPRTJun
            If prin.gintPrnOptTeach(j).iJUN > gintTeach Then
                prin.gintPrnOptTeach(j).iJUN = 0
                prin.gintPrnOptTeach(j).FLG = 0
            Else
                If j > 1 Then
                    For i = 1 To j - 1
                        If prin.gintPrnOptTeach(j).iJUN = prin.gintPrnOptTeach(i).iJUN Then
                            prin.gintPrnOptTeach(j).iJUN = 0
                            prin.gintPrnOptTeach(j).FLG = 0
                        End If
                    Next i
                End If
            End If
            ' The inverse map from position to teacher index is built in WKintPrnOptTeach, and
            ' used by the next loop to find gaps.
            prin.WKintPrnOptTeach(prin.gintPrnOptTeach(j).iJUN).iNum = j
        Next j

        ' WKintPrnOptTeach(0).iJUN serves as a "gap found" flag. Positions are walked upward; at
        ' the first position with no teacher, the flag is set and every later position's teacher
        ' is cleared. gintPrnTjunMax ends as the last unbroken position. Example: with saved
        ' positions 1, 2 and 4, position 3 is empty, so the teacher at 4 is cleared and the
        ' maximum is 2.
        prin.WKintPrnOptTeach(0).iJUN = 0
        For j = 1 To gintTeach
            If prin.gintPrnBANGO <> 54 Then
                If prin.WKintPrnOptTeach(j).iNum = 0 Then
                    prin.WKintPrnOptTeach(0).iJUN = 1
                End If
                If prin.WKintPrnOptTeach(0).iJUN = 1 Then
                    prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).iJUN = 0
                    prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).FLG = 0
                Else
                    prin.gintPrnTjunMax = j
                End If
            Else
                ' When gintPrnBANGO is 54, each position's teacher is first tested with
                ' fintCMPInHn; a result of 0 drops that position before the gap test.
                rtNo = fintCMPInHn(InTeach(prin.WKintPrnOptTeach(j).iNum), HnTeach(prin.WKintPrnOptTeach(j).iNum), InTeach2(prin.WKintPrnOptTeach(j).iNum), HnTeach2(prin.WKintPrnOptTeach(j).iNum))
                If rtNo = 0 Then
                    prin.WKintPrnOptTeach(j).iNum = 0
                    prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).iJUN = 0
                    prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).FLG = 0
                Else
                    If prin.WKintPrnOptTeach(j).iNum = 0 Then
                        prin.WKintPrnOptTeach(0).iJUN = 1
                    End If
                    If prin.WKintPrnOptTeach(0).iJUN = 1 Then
                        prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).iJUN = 0
                        prin.gintPrnOptTeach(prin.WKintPrnOptTeach(j).iNum).FLG = 0
                    Else
                        prin.gintPrnTjunMax = j
                    End If
                End If
            End If
        Next j
        ' Each combo is filled with its group names while disabled, given a heading at index 1,
        ' and set to that heading, so the handler stays inactive until the user picks a group.
        Combo2.Enabled = False
        sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Combo1.Enabled = False
        sComb1Set(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True

        Combo3.Enabled = False
        sComb3Set(Combo3, "")
        Combo3.Items.Insert(1, "校務ほかの指定")
        Combo3.SelectedIndex = 1
        Combo3.Enabled = True
        ' Only case 41 changes anything here: it moves Command1 and shows button 5. All other
        ' cases fall through with no effect.
        Select Case prin.gintPrnBANGO
            Case 4
                GoTo BANGO4
            Case 1
                GoTo BANGO123
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case 7
            Case 14
BANGO4:
            Case Else
BANGO123:
        End Select
        Me.Text = prin.gstrPrnCapName
        comSenPrn1(0).Text = prin.gstrComCapName
        On Error Resume Next
        ' The 0.0666… factor is 1/15, turning the 15-times-pixel layout units back into pixels.
        ' The first width is the parent's width less 20/GSngSysFntHRatio pixels, and WidthMax
        ' records it as the widest allowed.
        Me.Width = 0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
        WidthMax = 15 * Me.Width

        If gintTeach > 16 Then
            ' One column of 1600 units holds 20 teachers, plus a 1668-unit margin. Example with 45
            ' teachers: Int(45/20)+1 = 3 columns, 3×1600+1668 = 6468 units, about 431 pixels
            ' before the font-ratio division.
            Me.Width = 0.06666666666666667 * ((Int(gintTeach / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
        Else
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
            Me.Height = 246.6666666666667 / GSngSysFntHRatio
        End If

        If 15 * Me.Width < 8000 / GSngSysFntHRatio Then
            Me.Width = 533.3333333333334 / GSngSysFntHRatio
            WidthMax = 15 * Me.Width
        End If

        If 15 * Me.Width >= WidthMax Then
            ' If the wanted width reaches the parent's width, the form is cut to the whole columns
            ' that fit plus half a column and pinned to the top left.
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668 + 800) / GSngSysFntHRatio
            PageMax = Int(((Int(gintTeach / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0

        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        ' The final page size comes from the final width. Example with WidthMax 8300 and a ratio
        ' of 1: Int(6632/1700)+1 = 4 columns, so PagePer = 80. With 90 teachers, PageMax =
        ' Int(89/80)+1 = 2, and the next-page button is shown at the right edge.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageNow = 1
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 0.06666666666666667 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If


        '-------------------------------------------------------------
        ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        '-------------------------------------------------------------
        For j = 1 To gintTeach
            If gintTColorFlg = 0 Then
                chkSenPrn1(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(j).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(j).lngColor)
            End If

            ' The slot within the page is (j-1) Mod PagePer, with row = slot Mod 20 and column =
            ' Int(slot/20). Example with j = 25 and PagePer 80: row 4 gives a top of
            ' (5×250+500)/15 ≈ 117 pixels, and column 1 gives a left of (2×1700−1000)/15 = 160
            ' pixels. Only page 1 starts visible.
            chkSenPrn1(j).Top = 0.06666666666666667 * (((((j - 1) Mod PagePer) Mod 20) + 1) * 250 + 500) / GSngSysFntHRatio
            chkSenPrn1(j).Left = 0.06666666666666667 * ((Int(((j - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio
            chkSenPrn1(j).Text = Trim(Teach(j).strName)
            chkSenPrn1(j).Visible = (Int((j - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(j).TabIndex = j
            chkSenPrn1(j).Height = 16 / GSngSysFntHRatio
            chkSenPrn1(j).Width = 80 / GSngSysFntHRatio
            ' Long names are shrunk to fit the fixed box width: by 2 points at 6 or more
            ' characters, and by a further 1.5 points at 9 or more.
            If Len(Trim(Teach(j).strName)) >= 6 Then
                chkSenPrn1(j).Font = NFontSize(chkSenPrn1(j).Font, chkSenPrn1(j).Font.SizeInPoints - 2)
                If Len(Trim(Teach(j).strName)) >= 9 Then
                    chkSenPrn1(j).Font = NFontSize(chkSenPrn1(j).Font, chkSenPrn1(j).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(j).Top = 0.06666666666666667 * (((((j - 1) Mod PagePer) Mod 20) + 1) * 250 + 500) / GSngSysFntHRatio
            ' Each number box sits 400 units left of its check box, on the same row.
            txtSenPrin(j).Left = 0.06666666666666667 * ((Int(((j - 1) Mod PagePer) / 20) + 1) * 1700 - 1400) / GSngSysFntHRatio
            txtSenPrin(j).Visible = (Int((j - 1) / PagePer) + 1 = PageNow)
            txtSenPrin(j).TabIndex = j
            txtSenPrin(j).Height = 15 / GSngSysFntHRatio
            txtSenPrin(j).Width = 25 / GSngSysFntHRatio

            ' Only a position in 1..gintTeach marks the teacher as selected. Anything else is
            ' cleared, so FLG and the box text agree before the check state is set.
            If prin.gintPrnOptTeach(j).iJUN > 0 And prin.gintPrnOptTeach(j).iJUN <= gintTeach Then
                txtSenPrin(j).Text = Trim(Str(prin.gintPrnOptTeach(j).iJUN))
                prin.gintPrnOptTeach(j).FLG = 1
            Else
                prin.gintPrnOptTeach(j).iJUN = 0
                prin.gintPrnOptTeach(j).FLG = 0
                txtSenPrin(j).Text = ""
            End If
            ' FLG 0 and 1 match the Unchecked and Checked values of CheckState. Checking here
            ' fires the handler, which only redisplays the number because iJUN is already set.
            chkSenPrn1(j).CheckState = prin.gintPrnOptTeach(j).FLG
            '-- 入エラーがある&&バンゴー５４ならばチェックを外し使用不能にする
            If prin.gintPrnBANGO = 54 And fintCMPInHn(InTeach(j), HnTeach(j), InTeach2(j), HnTeach2(j)) = 0 Then
                chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                txtSenPrin(j).Enabled = False
                chkSenPrn1(j).Enabled = False
            Else
                TG = 1
            End If
        Next j


        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)

        ' With no usable teacher the user is warned, and the form still opens. Otherwise a
        ' first-time guide message is shown once, tracked by MESfmdcPrnFrm1.
        If TG = 0 Then
            If gintTeach > 0 Then
                MsgBox("印刷対象になる授業を変更された先生がいません。振り替えの作業を行ったあとで印刷を行ってください。", MsgBoxStyle.Exclamation, "印刷対象がありません")
            Else
                MsgBox("先生が登録されていません。", MsgBoxStyle.Exclamation, "印刷対象がありません")
            End If
        Else
            If MESfmdcPrnFrm1 = 0 Then
                gstrGuideMES(1) = "チェックを付けて先生を指定します。チェックした順番になります。" & vbCr & vbCr & "番号を変更して順番を変えることもできます。「全解除」や「全選択」などまとめての処理も可能です。" & vbCr & vbCr & "「全解除」したあと、コンボボックスで対象のみにチェックを付けることもできます"
                gintGuideFLG = 1
                frmAutoReport.Visible = True
                gintGuideNum = 0 : MESfmdcPrnFrm1 = 1
            End If
        End If
        '------自動設定-----
        If Array.TrueForAll(chkSenPrn1, Function(cb) cb.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            If chkSenPrn1.Length > 2 Then
                prin.gintPrnTjunMax = 0
                chkSenPrn1(1).CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
        '--------------
    End Sub

    ''' <summary>
    ''' Closing with closetype 2 just returns to the print-settings form. The target form depends on
    ''' the caption of button 0 and on prin.gintFileflg. Any other value commits the check states
    ''' and the order before moving on.
    ''' </summary>
    Private Sub fmdcPrnFrm1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim j As Integer
        Dim i As Integer
        If closetype = 2 Then
            If comSenPrn1(0).Text <> "HTMLへ" Then
                If prin.gintFileflg = 0 Then
                    fmdcPrnSettei.Show()
                Else
                    fmdcPrnSettei1.Show()
                End If
            Else
                fmdcPrnSettei2.Show()
            End If
        Else
            '---- 印字指定フラグを初期化
            For i = 1 To gintTeach
                If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    prin.gintPrnOptTeach(i).FLG = 1
                Else
                    prin.gintPrnOptTeach(i).FLG = 0
                End If
            Next i
            '-----　モジ番指定をコピー-----
            If prin.gintPrnBANGO = 4 Or prin.gintPrnBANGO = 7 Or prin.gintPrnBANGO = 14 Then ''２月２０日変更１    GroupKakouClass  Shuugou
                prin.gintPrnMojiNum = gintLetters
            End If
            '-----　順番指定の（人）番号をセット---
            For i = 1 To gintTeach
                Teach(i).intPRTJun = prin.gintPrnOptTeach(i).iJUN
            Next i
            ReDim prin.WKintPrnOptTeach(gintTeach + 1)
            ' Inverts the order: element j gets a copy of the teacher at position j, with iNum set
            ' to that teacher's index. Element 0's iNum holds the count. Positions above
            ' gintPrnTjunMax are marked empty.
            For j = 1 To gintTeach '-- 印刷順を逆にした配列を作る
                If j <= prin.gintPrnTjunMax Then
                    For i = 1 To gintTeach
                        If prin.gintPrnOptTeach(i).iJUN = j Then
                            prin.WKintPrnOptTeach(j) = prin.gintPrnOptTeach(i).Clones
                            prin.WKintPrnOptTeach(j).iNum = i
                            Exit For
                        End If
                    Next i
                Else
                    prin.WKintPrnOptTeach(j).FLG = 0 : prin.WKintPrnOptTeach(j).iNum = 0
                End If
            Next j
            prin.WKintPrnOptTeach(0).iNum = prin.gintPrnTjunMax
            '------------------------------
            Me.Visible = False
            '-------戻るなら閉じる前に処理する--
            If closetype = 1 Then
                Call CDLinsatu()
            Else
                If comSenPrn1(0).Text <> "HTMLへ" Then
                    If prin.gintFileflg = 0 Then
                        fmdcPrnSettei.Show()
                        Application.DoEvents()
                        Call fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei.PicPreview)
                    Else
                        fmdcPrnSettei1.Show()
                        Application.DoEvents()
                        Call fmdcPrnSettei1.fmdcPrnSettei1_Activated(fmdcPrnSettei1, New System.EventArgs())
                    End If
                Else
                    fmdcPrnSettei2.Show()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Entering an empty number box checks its teacher, which appends it and fills in the number.
    ''' The static inEnter flag stops this handler re-entering while those events run.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static inEnter As Boolean
        Dim Index As Integer = CInt(eventSender.Tag)
        If inEnter Then Exit Sub
        inEnter = True
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Enter and Esc are mapped to the print and cancel buttons while a number box has focus.
        Me.AcceptButton = comSenPrn1(0) '印刷
        Me.CancelButton = comSenPrn1(1) 'キャンセル

        Call Text_Sel(txtSenPrin(Index))

        inEnter = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter commits the typed number through txtSenPrin_Leave. Esc first restores the stored
    ''' position and then commits, which leaves the order unchanged. Both move focus to the print
    ''' button, and the key is swallowed by setting it to Chr(0) with Handled.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(prin.gintPrnOptTeach(Index).iJUN))
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies a typed position. The text is narrowed first, so full-width digits read correctly
    ''' with Val. An empty box unchecks the teacher. Otherwise the value is clamped and passed to
    ''' gintPrnOptTeachR. The static inLeave flag blocks re-entry from the events this triggers.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static inLeave As Boolean
        Dim Index As Integer = CInt(eventSender.Tag)
        If inLeave Then Exit Sub
        inLeave = True

        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Values above gintPrnTjunMax are cut to it; for example, 9 with a maximum of 5
            ' becomes 5. Values below 1 revert to the current position.
            If Val(Me.txtSenPrin(Index).Text) > prin.gintPrnTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintPrnTjunMax))
            ElseIf Val(Me.txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintPrnOptTeach(Index).iJUN))
            End If
            gintPrnOptTeachR(Index)
        End If
        Me.AcceptButton = comSenPrn1(0) '印刷
        Me.CancelButton = comSenPrn1(1) 'キャンセル
        inLeave = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''先生順番のファイルへの保存
    Private Function subSenseiJyunPut(ByVal sFilename As String) As Integer
        ' Writes the order as text: a header of "TJunDATA:" and the count of numbered teachers,
        ' then one line per position in ascending order with that position and the teacher's name.
        ' The position is negated for an unchecked teacher. The static EXECFLG blocks a second
        ' save while one is running. The function returns 0 on success or the error number.
        Static EXECFLG As Boolean
        Dim I, r, W As Integer
        Dim SaveDir As String
        If EXECFLG Then Exit Function
        EXECFLG = True
        subSenseiJyunPut = 0
        SaveDir = CurDir()
        On Error GoTo subJyunPut_Err
        I = FreeFile()
        FileOpen(I, sFilename, OpenMode.Output)
        W = 0
        For r = 1 To gintTeach
            If txtSenPrin(r).Text <> "" Then W = W + 1
        Next r
        WriteLine(I, "TJunDATA:", W)
        For W = 1 To gintTeach
            For r = 1 To gintTeach
                If txtSenPrin(r).Text <> "" Then
                    ' Only the first teacher whose box holds number W is written, so each position
                    ' appears at most once.
                    If W = System.Math.Abs(CShort(txtSenPrin(r).Text)) Then
                        If chkSenPrn1(r).CheckState = System.Windows.Forms.CheckState.Checked Then
                            WriteLine(I, W, chkSenPrn1(r).Text)
                        Else
                            WriteLine(I, -W, chkSenPrn1(r).Text)
                        End If
                        Exit For
                    End If
                End If
            Next r
        Next W
        FileClose(I)
        On Error GoTo 0
        EXECFLG = False
        Exit Function
' Each known I/O error gets its own message. Disk-not-ready and write failures offer Retry, where
' Resume runs the failing statement again. The file is closed if a handle was taken, and the
' re-entry flag is cleared, so a later save can run.
subJyunPut_Err:
        subSenseiJyunPut = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    subSenseiJyunPut = 0
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 71, 68
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    subSenseiJyunPut = 0
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                Application.DoEvents()
                Err.Clear()
        End Select
        If I > 0 Then FileClose(I)
        EXECFLG = False
    End Function

    ''先生順番のファイルへの読込
    Private Function subSenseiJyunGet(ByVal sFilename As String) As Integer
        ' Reads a file written by subSenseiJyunPut. A wrong header raises 1099 and goes to the
        ' error handler. All boxes are cleared, then each entry is matched to a teacher by trimmed
        ' name. The box is checked or unchecked by the sign of the position, and the absolute
        ' position is applied through txtSenPrin_Leave.
        Static EXECFLG As Boolean
        Dim I, r, W As Integer
        Dim SaveDir As String
        Dim Str As String
        Dim jun As Integer
        Dim strTeaName As String
        If EXECFLG Then Exit Function
        EXECFLG = True
        subSenseiJyunGet = 0
        SaveDir = CurDir()
        On Error GoTo subJyunGet_Err
        I = FreeFile()
        FileOpen(I, sFilename, OpenMode.Input)
        Input(I, Str)
        Input(I, W)
        If Str <> "TJunDATA:" Then
            Err.Raise(1099)
        End If
        Call comSenPrn1_Click(comSenPrn1(3), New System.EventArgs())
        ' The For limit W is evaluated once on entry. Reusing W as the inner loop variable
        ' therefore does not change the number of entries read.
        For r = 1 To W
            Input(I, jun)
            Input(I, strTeaName)
            For W = 1 To gintTeach
                ' Names that match no teacher are skipped, and when names repeat only the first
                ' matching teacher is used.
                If Trim(strTeaName) = Trim(chkSenPrn1(W).Text) Then
                    If jun > 0 Then
                        chkSenPrn1(W).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSenPrn1(W).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    txtSenPrin(W).Text = Math.Abs(CDbl((jun)))
                    txtSenPrin_Leave(txtSenPrin(W), New System.EventArgs())
                    System.Windows.Forms.Application.DoEvents()
                    Exit For
                End If
            Next W
        Next r
        FileClose(I)
        On Error GoTo 0
        EXECFLG = False
        Exit Function
' Same error handling as the save routine, with 1099 reporting a file that is not an order file.
subJyunGet_Err:
        subSenseiJyunGet = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrDataFileName
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrDataFileName
                MsgBox("デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrDataFileName
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case 1099
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ファイルが壊れているか、先生順テキストファイルではありません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 71, 68
                gstrDESTPATH = gstrDataFileName
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, "エラー") = MsgBoxResult.Retry Then
                    subSenseiJyunGet = 0
                    Err.Clear()
                    Resume
                End If
                Application.DoEvents()
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                Application.DoEvents()
                Err.Clear()
            Case Else
                MsgBox("読み込み中にエラーが起きました。エラー原因を取り除いてやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
                gstrDESTPATH = gstrDataFileName
                Application.DoEvents()
                Err.Clear()
        End Select
        If I > 0 Then FileClose(I)
        EXECFLG = False
    End Function

    ''' <summary>
    ''' The created check boxes and text boxes are disposed when the form closes, so a new instance
    ''' can rebuild them.
    ''' </summary>
    Private Sub fmdcPrnFrm1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox As CheckBox) _
                                            cbox.Dispose)
        Array.ForEach(txtSenPrin, Sub(tbox As TextBox) _
                                            tbox.Dispose)

    End Sub
End Class
