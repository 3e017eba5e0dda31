' Lets the user pick the subjects for a new class registration, give each one hours and a running
' order, and then move on to the next selection dialog. Load builds one checkbox and one order box
' per subject, lays them out in columns and pages from the saved font ratio, and wires shared
' handlers that find the subject through the control's Tag. Option4_CheckedChanged re-runs the
' same layout through frmJLessonSEL_Paint. Ticking, searching, typing an order or unticking all
' edit gintSenLesson, and each change shifts the other checked subjects' orders so the numbers
' stay consecutive from 1. Each edit is followed by sworkSet and lblPaint, and closetype, set by
' the buttons, tells FormClosing whether to go back, stay open, or save and open the next dialog.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmJLessonSEL
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------
    '   科目の選択 Form
    '------------------------------------------------------
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Set to 15 times the form width after layout; checkbox columns are fitted into it after a
    ''' 1668-unit margin.
    ''' </summary>
    Dim WidthMax As Integer  '   'フォームの幅と画面幅の最大値(パスル)
    Dim PagePer As Integer 'pagesパスルの時 1頁当たりのポイント数
    Dim PageMax As Integer 'pagesパスルの時 最大のページ数
    ''' <summary>
    ''' Used as the number of checkbox columns on one page, so PagePer = PageLow × LowPer.
    ''' </summary>
    Dim PageLow As Integer 'pagesパスルの時 フォントカラのその行数
    Dim PageNow As Integer 'pagesの時の現在の頁数
    ''' <summary>
    ''' Rows per column, 20 + 2 × (10 − gintFontRatioL): 26 at ratio 7, 20 at 10, 14 at 13.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order held by a checked subject; a newly checked subject takes intTjunMax + 1 and
    ''' typed orders are clamped to it.
    ''' </summary>
    Dim intTjunMax As Integer
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++
    'コントロールの定義
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++

    Public Option4() As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Indexed by subject number 1..gintLesson; slot 0 is the designer control whose size and font
    ''' act as the template, and chkSenPrn1_CheckStateChanged ignores index 0.
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    ''' <summary>
    ''' Each box shows the order (iJUN) of the subject with the same index, and is empty while that
    ''' subject is unchecked.
    ''' </summary>
    Public txtSenPrin() As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Moves subject iTD from its stored order to the number typed in its box and shifts the
    ''' checked subjects in between by one. Example: old 5, typed 2 makes orders 2, 3, 4 into 3, 4,
    ''' 5 and iTD 2; old 2, typed 5 makes 3, 4, 5 into 2, 3, 4 and iTD 5. An equal value changes
    ''' nothing; callers clamp the typed value to 1..intTjunMax first.
    ''' </summary>
    Private Sub gintSenlessonR(ByVal iTD As Integer)
        Dim k, i, j As Integer

        If gintSenLesson(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            i = CInt(Val(txtSenPrin(iTD).Text)) : j = gintSenLesson(iTD).iJUN
            For k = 1 To gintLesson
                If gintSenLesson(k).FLG = 1 Then
                    ' The range stops below j, iTD's own old order, so iTD is not shifted with the
                    ' others.
                    If gintSenLesson(k).iJUN >= i And gintSenLesson(k).iJUN < j Then
                        gintSenLesson(k).iJUN = gintSenLesson(k).iJUN + 1
                        txtSenPrin(k).Text = Trim(Str(gintSenLesson(k).iJUN))
                    End If
                End If
            Next
            gintSenLesson(iTD).iJUN = i

        ElseIf gintSenLesson(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            i = gintSenLesson(iTD).iJUN : j = CInt(Val(txtSenPrin(iTD).Text))
            For k = 1 To gintLesson
                If gintSenLesson(k).FLG = 1 Then
                    ' The range starts above i, iTD's own old order, so iTD is left out.
                    If gintSenLesson(k).iJUN > i And gintSenLesson(k).iJUN <= j Then
                        gintSenLesson(k).iJUN = gintSenLesson(k).iJUN - 1
                        txtSenPrin(k).Text = Trim(Str(gintSenLesson(k).iJUN))
                    End If
                End If
            Next
            gintSenLesson(iTD).iJUN = j
        End If
    End Sub
    ''' <summary>
    ''' Removes subject iTD from the order: clears its FLG and iJUN, lowers every order at or above
    ''' the removed one, refreshes all boxes and sets intTjunMax to the largest order left. Example:
    ''' orders 1, 2, 3, removing 2 turns the 3 into 2 and intTjunMax into 2.
    ''' </summary>
    Private Sub gintSenlessonD(ByVal iTD As Integer)
        Dim itd1, iTD2 As Integer
        itd1 = gintSenLesson(iTD).iJUN
        gintSenLesson(iTD).iJUN = 0 : gintSenLesson(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        iTD2 = 0
        For k As Integer = 1 To gintLesson
            If itd1 <= gintSenLesson(k).iJUN Then gintSenLesson(k).iJUN = gintSenLesson(k).iJUN - 1
            If gintSenLesson(k).iJUN > iTD2 Then iTD2 = gintSenLesson(k).iJUN
            If gintSenLesson(k).iJUN > 0 Then
                txtSenPrin(k).Text = Trim(Str(gintSenLesson(k).iJUN))
            Else
                txtSenPrin(k).Text = ""
            End If
        Next
        intTjunMax = iTD2
    End Sub

    ''' <summary>
    ''' Rebuilds WKintPrnOptLesson sorted by order: slot i holds a clone of the subject whose iJUN
    ''' is i, with iNum set to that subject's index, and slot 0's iNum holds the count. Example:
    ''' subject 4 at order 1 and subject 2 at order 2 give slot 1 = subject 4, slot 2 = subject 2,
    ''' count 2.
    ''' </summary>
    Private Sub sworkSet()
        Dim i, ik As Integer, iMax As Integer

        ReDim WKintPrnOptLesson(gintLesson + 1)
        iMax = intTjunMax
        ' Only the first 32 orders are copied, the same limit the Next button enforces.
        If iMax > 32 Then iMax = 32
        For i = 1 To gintLesson
            If i <= iMax Then
                For ik = 1 To gintLesson
                    If gintSenLesson(ik).iJUN = i Then WKintPrnOptLesson(i) = gintSenLesson(ik).Clones() : WKintPrnOptLesson(i).iNum = ik : Exit For
                Next ik
            Else
                WKintPrnOptLesson(i).FLG = 0 : WKintPrnOptLesson(i).iNum = 0
            End If
        Next i
        ' intTjunMaxMAX only grows here, keeping the largest count seen.
        If iMax > intTjunMaxMAX Then intTjunMaxMAX = iMax '1.3.41
        WKintPrnOptLesson(0).iNum = iMax
    End Sub
    ''' <summary>
    ''' Writes the chosen teachers into LblTeach separated by "、", pairing the i-th teacher with the
    ''' i-th subject of sworkSet's list in parentheses. Teachers past the subject count get no
    ''' parentheses and subjects past the teacher count are not shown; teachers A, B with one
    ''' subject X give "A(X)、B".
    ''' </summary>
    Private Sub lblPaint()
        Dim i As Integer, KamokuC As String = ""

        LblTeach.Text = " "
        For i = 1 To WKintPrnOptTeach(0).iNum
            If i <= WKintPrnOptLesson(0).iNum Then KamokuC = Trim(Lesson(WKintPrnOptLesson(i).iNum).strName) Else KamokuC = ""
            LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(i).iNum).strName)
            If KamokuC <> "" Then LblTeach.Text = LblTeach.Text & "(" & KamokuC & ")"
            If i <> WKintPrnOptTeach(0).iNum Then LblTeach.Text = LblTeach.Text & "、"
        Next i
    End Sub
    ''' <summary>
    ''' Also runs for changes made by code (check all, search, entering an empty box). Checking asks
    ''' for hours and then gives the subject its kept order or the next free one; unchecking removes
    ''' it from the order; both paths end by rebuilding the work list and the label.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' isRunning stops the handler from running again when it changes CheckState itself.
        Static isRunning As Boolean
        Dim index As Integer = eventSender.Tag
        If index = 0 Then Exit Sub
        If isRunning Then
            Exit Sub
        End If
        isRunning = True
        Dim i As Integer
        Dim tmp As String
        If chkSenPrn1(index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenLesson(index).FLG = 1
            ' A subject with no hours yet offers 3 as the prompt default.
            If gintKTANI(index) = 0 Then gintKTANI(index) = 3
            i = -1
            On Error Resume Next
            ' i starts at −1 so the prompt shows at least once, and it repeats until the value is
            ' within 0..30: 45 asks again, 4 ends the loop.
            Do While 0 > i Or i > 30
                tmp = InputBox("単位数（時間数）を入力してください", "科目別の時数指定", Str(gintKTANI(index)))
                If tmp <> "" Then
                    ' Narrow turns full-width digits into ASCII ones, and the "0" prefix makes
                    ' text such as "abc" give 0, which is accepted as hours 0.
                    i = Val("0" & StrConv(Trim$(tmp), VbStrConv.Narrow))
                Else
                    ' An empty reply, which InputBox also returns on Cancel, ends the loop and
                    ' undoes the tick below.
                    i = 0
                End If
            Loop
            If tmp <> "" Then
                gintKTANI(index) = i
            Else
                gintSenLesson(index).FLG = 0
                ' With isRunning still True this unticking does not re-enter the handler; no order
                ' has been assigned yet at this point.
                chkSenPrn1(index).CheckState = System.Windows.Forms.CheckState.Unchecked
                ' isRunning must be reset before leaving, or every later tick would be ignored.
                isRunning = False
                Exit Sub
            End If

            ' A kept order is reused; otherwise the subject is appended after the current highest
            ' order.
            If gintSenLesson(index).iJUN > 0 Then
                txtSenPrin(index).Text = Trim(Str(gintSenLesson(index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenLesson(index).iJUN = intTjunMax
                txtSenPrin(index).Text = Trim(Str(gintSenLesson(index).iJUN))
            End If
            ' The name is cut to 6 characters to leave room for the hours, shown as name(4) for 4
            ' hours.
            chkSenPrn1(index).Text = Trim(VB.Left(Lesson(index).strName, 6)) & "(" & Trim(Str(gintKTANI(index))) & ")"
        Else
            ' gintKTANI keeps the hours, so the next tick offers them as the default.
            chkSenPrn1(index).Text = Trim(VB.Left(Lesson(index).strName, 6))

            gintSenlessonD(index)

        End If
        sworkSet()
        lblPaint()
        isRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")

    End Sub
    ''' <summary>
    ''' Checks every subject whose trimmed name contains the trimmed search text; each newly checked
    ''' box goes through the hours prompt. Matching never unchecks, and a text of only spaces trims
    ''' to empty, which InStr finds in every name.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim res As String = "", i As Integer, j As Integer
        ' isRunning blocks a second search while the InputBox or the hours prompts it triggers are open.
        Static isRunning As Boolean
        If isRunning Then
            Exit Sub
        End If
        isRunning = True
        Err.Clear()
        On Error Resume Next
        If gintLesson > 0 Then
            j = 0
            res = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます",
                           "科目名称の検索", "")
            If res <> "" Then
                For i = 1 To gintLesson
                    ' InStr gives a 1-based position or 0, so any nonzero position counts as a
                    ' match.
                    If InStr(Trim(Lesson(i).strName), Trim(res)) Then
                        j = 1 : chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next
                If j = 0 Then MsgBox("[" & res & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "科目名称の検索")
            End If
        End If
        isRunning = False
        Err.Clear()
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer = eventSender.Tag
        Dim i, j As Integer

        Select Case Index
            Case 0 '次へボタン
                i = 0
                For j = 1 To gintLesson
                    If chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked Then i = i + 1
                Next

                ' The count comes from the boxes, not from FLG, which FormClosing brings up to
                ' date.
                If i = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                If i > 32 Then
                    MsgBox("選択されている科目の数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                ' closetype 1 makes FormClosing save the list and open the next dialog.
                closetype = 1

                Me.Close()

            Case 1 'キャンセルボタン
                Select Case MsgBox("授業の登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業の新規登録")
                    ' Yes closes with closetype 2; No keeps the form open with closetype 3, so the
                    ' next FormClosing cancels once.
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        closetype = 3
                        Exit Sub

                End Select
            Case 2 '全選択ボタン
                ' Each box switched to Checked raises the handler, so one hours prompt appears per
                ' subject not yet checked, and their orders follow subject index.
                For j = 1 To gintLesson
                    chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked
                Next
            Case 3 '全解除ボタン
                ' Each uncheck runs gintSenlessonD through the handler, emptying the order.
                For j = 1 To gintLesson
                    chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next

            Case 4 'Page切り替えボタン

                ' Hides the current page (PageNow−1)×PagePer+1 to PageNow×PagePer, stopping at the
                ' last subject, then shows the next one, wrapping to 1 after PageMax. Example: 50
                ' subjects with PagePer 40 give page 1 = 1–40, page 2 = 41–50.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = False : txtSenPrin(i).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = True : txtSenPrin(i).Visible = True

                Next
        End Select
    End Sub
    Private Sub frmJLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer

        '┌──────────────────┐
        '│コントロールを１つの配列に設定     │
        '└──────────────────┘
        ReDim Option4(13) : Option4(7) = _Option4_7 : Option4(10) = _Option4_10 : Option4(13) = _Option4_13

        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5) : comSenPrn1(0) = _comSenPrn1_0 : comSenPrn1(1) = _comSenPrn1_1 : comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3 : comSenPrn1(4) = _comSenPrn1_4 : comSenPrn1(5) = _comSenPrn1_5
        ReDim txtSenPrin(-1)
        ' The loops below use indexes 1..gintLesson, so these arrays must then hold at least
        ' gintLesson + 1 elements; slot 0 is set to the designer template control.
        CntMake.CheckBoxARM(chkSenPrn1, gintLesson)
        chkSenPrn1(0) = _chkSenPrn1_0
        CntMake.TextBoxARM(txtSenPrin, gintLesson)
        txtSenPrin(0) = _txtSenPrin_0
        '初期設定
        intTjunMax = 0
        ' gintSenLesson is remade so each opening starts with nothing chosen, while Preserve keeps
        ' the hours stored in gintKTANI.
        Check1.CheckState = System.Windows.Forms.CheckState.Unchecked : ReDim gintSenLesson(gintLesson + 1) : ReDim Preserve gintKTANI(gintLesson + 1)
        comSenPrn1(5).Visible = False

        Select Case gintPrnBANGO
            Case 1, 4, 7
            Case 41
                Command1.Left = 360 : comSenPrn1(5).Visible = True
            Case Else
        End Select
        On Error Resume Next
        ' The saved ratio defaults to 10; only 7, 10 and 13 have a matching option button, and On
        ' Error Resume Next also covers the layout arithmetic below.
        gintFontRatioL = GetSetting("nordaLixT", "SIZE", "FontRatioL", 10)
        If gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7 Then Option4(gintFontRatioL).Checked = True
        LowPer = 20 + 2 * (10 - gintFontRatioL)
        Me.Width = 6667
        ' Widths are handled as 15 times the form's Width; the form is first kept
        ' 300/GSngSysFntHRatio units narrower than mdi2019.
        If 15 * Me.Width > 15 * mdi2019.Width Then
            Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
        End If
        WidthMax = 15 * Me.Width
        If gintLesson > 16 Then
            ' One column takes 1700 / LowPer × 20 units plus a 1668 margin. With LowPer 20 and
            ' GSngSysFntHRatio 1, 50 subjects need Int(50/20)+1 = 3 columns, 3 × 1700 + 1668 =
            ' 6768 units, Width 451.
            Me.Width = 1 / 15 * ((Int(CDbl(gintLesson) / CDbl(LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / GSngSysFntHRatio : Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        ' If that is too wide, the form shrinks to the whole number of 1600-unit columns that fit
        ' and moves to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int(CDbl(gintLesson) / CDbl(LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0 : Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then Me.Width = 8300 / 15 / GSngSysFntHRatio
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        ' Ceiling of gintLesson / PagePer: 50 subjects with PagePer 40 give Int(49/40)+1 = 2
        ' pages; this replaces the earlier estimate.
        PageMax = Int(CDbl(gintLesson - 1) / CDbl(PagePer)) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True : comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False : comSenPrn1(4).Enabled = False
        End If
        For i = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            ' Row is the position within the page Mod LowPer, column is that position divided by
            ' LowPer. Example: subject 45 with PagePer 40 and LowPer 20 sits at row 4, column 0 of
            ' page 2.
            chkSenPrn1(i).Top = 1 / 15 * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
            ' A VB True is −1, so at ratio 7 the divisor becomes LowPer − 1: 1700/25×20 = 1360
            ' units per column instead of about 1307.
            chkSenPrn1(i).Left = 1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
            chkSenPrn1(i).Text = Trim(Lesson(i).strName)
            chkSenPrn1(i).Visible = Int(CDbl(i - 1) / CDbl(PagePer)) + 1 = PageNow
            chkSenPrn1(i).TabIndex = i


            chkSenPrn1(i).Height = 15 * gintFontRatioL / 10
            txtSenPrin(i).Font = CFontSize(txtSenPrin(i).Font, (txtSenPrin(0).Font.SizeInPoints * gintFontRatioL) / 10)
            txtSenPrin(i).Height = 1 / 15 * (15 * txtSenPrin(0).Height * gintFontRatioL / 10)
            txtSenPrin(i).Width = 1 / 15 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioL) / 20)


            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, (chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL) / 10)

            chkSenPrn1(i).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10)
            ' With True as −1 the subtractions add 50 units for ratios other than 10 and 280 more
            ' at 13, so at 13 the width is 1.3 times the template plus 330 units.
            chkSenPrn1(i).Width = 1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)

            ' Names of 6 or more characters get a tooltip with the full name and a font 2 points
            ' smaller, and 9 or more another 1.5 points less.
            If Len(Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Lesson(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = 1 / 15 * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int(CDbl(i - 1) / CDbl(PagePer)) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio


            ' Orders outside 1..gintLesson are reset to 0 and shown empty.
            If (gintSenLesson(i).iJUN > 0) And (gintSenLesson(i).iJUN <= gintLesson) Then
                txtSenPrin(i).Text = Trim(Str(gintSenLesson(i).iJUN))
            Else
                gintSenLesson(i).iJUN = 0 : txtSenPrin(i).Text = ""
            End If
            ' FLG 0 or 1 maps onto Unchecked or Checked; the handler is attached only further
            ' down, so no hours prompt appears here.
            chkSenPrn1(i).CheckState = gintSenLesson(i).FLG


        Next
        LblTeach.Text = " "
        ' At load the label holds teachers only; subject names are added by lblPaint after the
        ' first change.
        For i = 1 To WKintPrnOptTeach(0).iNum
            LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(i).iNum).strName)
            If i <> WKintPrnOptTeach(0).iNum Then LblTeach.Text = LblTeach.Text & "、"
        Next i


        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)


        Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)

        Call Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Call Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Call Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

    End Sub
    ''' <summary>
    ''' Repeats Load's layout for the current font ratio, starting from the full parent width, and
    ''' keeps PageNow while it is still a valid page. It has no Handles clause and is called from
    ''' Option4_CheckedChanged.
    ''' </summary>
    Private Sub frmJLessonSEL_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        Me.SuspendLayout()
        On Error Resume Next
        Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)

        WidthMax = 15 * Me.Width

        If gintLesson > 16 Then
            Me.Width = 1 / 15 * ((Int(CDbl(gintLesson) / CDbl(LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / GSngSysFntHRatio : Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int(CDbl(gintLesson) / CDbl(LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0 : Me.Left = 0
        Else
            PageMax = 1
        End If

        If 15 * Me.Width < (8300 / GSngSysFntHRatio) Then Me.Width = 8300 / 15 / GSngSysFntHRatio
        WidthMax = 15 * Me.Width

        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        PageMax = Int(CDbl(gintLesson - 1) / CDbl(PagePer)) + 1
        ' A page past the new PageMax, for example after a font change, falls back to page 1.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True : comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False : comSenPrn1(4).Enabled = False
        End If
        ' While the form is hidden only sizes and page count are updated; controls are placed once
        ' it is visible.
        If Me.Visible = False Then Me.ResumeLayout(True) : Exit Sub
        For i = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            chkSenPrn1(i).Top = 1 / 15 * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
            chkSenPrn1(i).Left = 1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
            chkSenPrn1(i).Text = Trim(Lesson(i).strName)
            chkSenPrn1(i).Visible = Int(CDbl(i - 1) / CDbl(PagePer)) + 1 = PageNow
            chkSenPrn1(i).TabIndex = i

            txtSenPrin(i).Font = CFontSize(txtSenPrin(i).Font, (txtSenPrin(0).Font.SizeInPoints * gintFontRatioL) / 10)
            txtSenPrin(i).Width = 1 / 15 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioL) / 20)

            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, (chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL) / 10)

            chkSenPrn1(i).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10)
            chkSenPrn1(i).Width = 1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)
            If Len(Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Lesson(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = 1 / 15 * (((i - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int(CDbl(i - 1) / CDbl(PagePer)) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio


            If (gintSenLesson(i).iJUN > 0) And (gintSenLesson(i).iJUN <= gintLesson) Then
                txtSenPrin(i).Text = Trim(Str(gintSenLesson(i).iJUN))
            Else
                gintSenLesson(i).iJUN = 0 : txtSenPrin(i).Text = ""
            End If
            ' The handler is attached by now: assigning the state a box already has raises
            ' nothing, while a FLG that differs from the box raises it.
            chkSenPrn1(i).CheckState = gintSenLesson(i).FLG

        Next
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' First copies every box's state into FLG and counts ticks in j, then acts on closetype: 2
    ''' refreshes frmJyugyo and re-enables mdi2019, 3 cancels the close and resets to 2, and 1
    ''' cancels if nothing is ticked, otherwise saves the work list, refreshes frmJyugyo and opens
    ''' the next dialog modally over mdi2019.
    ''' </summary>
    Private Sub frmJLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer
        Dim j As Integer = 0
        For i = 1 To gintLesson
            If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintSenLesson(i).FLG = 1
                j = j + 1
            Else
                gintSenLesson(i).FLG = 0
            End If
        Next
        If closetype = 2 Then
            frmJyugyo.grdJyu_ALL()
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            mdi2019.Enabled = True
        ElseIf closetype = 3 Then
            eventArgs.Cancel = True : closetype = 2
        Else
            If j = 0 Then
                MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                ' Reset so a later window close takes the cancel path.
                closetype = 2
            Else
                sworkSet()
                frmJyugyo.grdJyu_ALL()
                frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
                Me.Visible = False
                If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' Check1 selects room choice next; otherwise the room choice is cleared and
                    ' class choice opens.
                    Me.Visible = False : frmJRoomSEL.ShowDialog(mdi2019)
                Else
                    ReDim gintSenRoom(gintRoom + 1) : ReDim WKintPrnOptRoom(gintRoom + 1) : WKintPrnOptRoom(0).iNum = 0


                    frmJClassSEL.ShowDialog(mdi2019)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts only for the button that became checked, since a switch raises the event on both. Its
    ''' Tag carries the ratio 7, 10 or 13, which is saved to the registry and sets LowPer before the
    ''' layout is re-run.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag


            gintFontRatioL = Index
            SaveSetting("nordaLixT", "SIZE", "FontRatioL", gintFontRatioL)
            LowPer = 20 + 2 * (10 - gintFontRatioL) : PageMax = Int(((Int(CDbl(gintLesson) / CDbl(LowPer)) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmJLessonSEL_Paint(Me)
        End If
    End Sub
    ''' <summary>
    ''' Entering an empty box checks the subject, which prompts for hours and gives it the next
    ''' order. AcceptButton and CancelButton are cleared so Return and Escape reach
    ''' txtSenPrin_KeyPress instead of pressing Next or Cancel.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag

        Static Entering As Boolean
        If Entering Then
            Exit Sub
        End If
        Entering = True
        If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Text_Sel(txtSenPrin(Index))


        Entering = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Return applies the typed order through txtSenPrin_Leave; Escape first puts back the stored
    ''' order. Both move focus to Next and swallow the key by setting KeyChar to Chr(0) and Handled.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return

                ' The real Leave that follows the focus change finds the box equal to the stored
                ' order, so gintSenlessonR changes nothing.
                KeyAscii = 0 : txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs()) : comSenPrn1(0).Focus()
            Case System.Windows.Forms.Keys.Escape
                txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
                KeyAscii = 0 : txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs()) : comSenPrn1(0).Focus()
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Applies a typed order: converts full-width digits, treats an empty box as unchecking, clamps
    ''' the value, reorders through gintSenlessonR and rebuilds the work list and label. With
    ''' intTjunMax 5, "9" becomes 5, and "0" or "abc" restores the stored order.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static Leaveing As Boolean
        If Leaveing Then
            Exit Sub
        End If
        Leaveing = True

        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        ' Unchecking runs the handler that removes the order; the jump skips the reorder.
        If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked : GoTo pendHandler
        If Val(txtSenPrin(Index).Text) > intTjunMax Then txtSenPrin(Index).Text = Trim(Str(intTjunMax))
        If Val(txtSenPrin(Index).Text) < 1 Then txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
        gintSenlessonR(Index)

pendHandler:

        ' Restores the buttons cleared in txtSenPrin_Enter.
        Me.AcceptButton = comSenPrn1(0) : Me.CancelButton = comSenPrn1(1)
        sworkSet()
        lblPaint()
        Leaveing = False
        System.Windows.Forms.Application.DoEvents()

    End Sub


    Private Sub frmJLessonSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes every element of both arrays, slot 0 included.
        Array.ForEach(Of CheckBox)(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(Of TextBox)(txtSenPrin, Sub(tbox) tbox.Dispose())
    End Sub
End Class
