' Lets the user choose which classes a new lesson is registered for, and in what order, and on OK
' appends one lesson row per class to JUGYO. Each class has a check box and a rank box, and
' gintSenClass keeps each class's check flag FLG and rank iJUN, while intTjunMax keeps the highest
' rank handed out. A change to a check or a rank rebuilds WKintPrnOptClass (the checked classes
' listed by rank) through sworkSet and redraws the teacher label through subLblTeach. Load lays
' out and pages the boxes, pre-checks classes whose names match the chosen rooms, and only then
' attaches the shared handlers. The buttons set closetype, and FormClosing reads it to discard the
' choice, veto the close, or build the lesson rows.
Option Strict Off
Option Explicit On
Friend Class frmJClassSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three radio buttons; FormClosing reads index 1 as two consecutive periods, index 2 as three,
    ''' and anything else as single periods.
    ''' </summary>
    Public Option2() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' For chkSenPrn1 and txtSenPrin, index 0 is the designer's template control and indexes 1 to
    ''' gintClass follow class order; the shared handlers read the control's Tag as that index.
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    Public txtSenPrin() As System.Windows.Forms.TextBox

    ''' <summary>
    ''' 1 makes FormClosing build the lessons, 2 closes without registering anything, and 3 vetoes
    ''' one close and then falls back to 2. Starting at 2 means that any close other than through OK
    ''' discards the selection.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' Form width in twips (15 per pixel), used to work out how many columns of class boxes fit on
    ''' one page.
    ''' </summary>
    Dim WidthMax As Integer
    ''' <summary>
    ''' Largest gintKTANI among the chosen lessons, raised by subLblTeach and never reset, so it
    ''' only grows while the form is open; fMaxLtime becomes 1 once a lesson's value differs from
    ''' the running maximum.
    ''' </summary>
    Dim MaxLtime As Integer
    Dim fMaxLtime As Integer
    ''' <summary>
    ''' Paging state: PageLow columns of 20 boxes fit on a page, PagePer is the boxes per page,
    ''' PageMax the page count and PageNow the page shown, counting from 1.
    ''' </summary>
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest rank handed out so far; a newly checked class gets the next number after it.
    ''' </summary>
    Dim intTjunMax As Integer
    Dim kaigiCC, kaigiRR As Integer

    ''' <summary>
    ''' Builds the label as teacher(lesson:room) pairs joined by "、", pairing the i-th teacher with
    ''' the next lesson and the i-th room. For example, one teacher A with lessons X and Y and room
    ''' R gives " A(X:R、Y:R)", while teachers A and B with lesson X and no room give " A(X)、B(X)".
    ''' It also raises MaxLtime while walking the lessons.
    ''' </summary>
    Private Sub subLblTeach()
        Dim ii As Integer
        Dim roomstr As String
        Dim kk As Integer

        kk = 1
        LblTeach.Text = " "

        roomstr = ""
        For ii = 1 To WKintPrnOptTeach(0).iNum
            ' When there are fewer rooms than teachers, roomstr keeps the last room it was given,
            ' so the remaining teachers reuse it.
            If ii <= WKintPrnOptRoom(0).iNum Then
                roomstr = ":" & Trim(Room(WKintPrnOptRoom(ii).iNum).strName)
            End If
            If ii <> WKintPrnOptTeach(0).iNum Then
                LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(ii).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(kk).iNum).strName) & roomstr & ")"
                LblTeach.Text = LblTeach.Text & "、"
            Else
                ' The last teacher takes all lessons that are still left, so a single teacher with
                ' several lessons gets them all inside one pair of brackets.
                If kk < WKintPrnOptLesson(0).iNum Then
                    LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(ii).iNum).strName) & "("
                    ' This inner loop leaves kk one past the lesson count when it ends.
                    For kk = ii To WKintPrnOptLesson(0).iNum
                        If MaxLtime <> gintKTANI(WKintPrnOptLesson(kk).iNum) Then fMaxLtime = 1
                        If MaxLtime < gintKTANI(WKintPrnOptLesson(kk).iNum) Then MaxLtime = gintKTANI(WKintPrnOptLesson(kk).iNum)
                        LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(kk).iNum).strName)
                        If kk < WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & roomstr & "、"
                    Next kk
                    LblTeach.Text = LblTeach.Text & roomstr & ")"
                Else
                    LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(ii).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(kk).iNum).strName) & roomstr & ")"
                End If
            End If
            ' kk advances by at most one per teacher and stops at the last lesson, so extra
            ' teachers keep pairing with that lesson.
            If kk < WKintPrnOptLesson(0).iNum Then kk = kk + 1
            If MaxLtime <> gintKTANI(WKintPrnOptLesson(kk).iNum) Then fMaxLtime = 1
            If MaxLtime < gintKTANI(WKintPrnOptLesson(kk).iNum) Then MaxLtime = gintKTANI(WKintPrnOptLesson(kk).iNum)
        Next ii

    End Sub

    ''' <summary>
    ''' Uses the same ordering as FormClosing, but on a copy of intTjunMax, so the live counter is
    ''' not clamped while the user is still editing.
    ''' </summary>
    Private Sub sworkSet()
        '空の印刷オプション
        Dim kk, ii As Integer

        ' WKintPrnOptClass(k) becomes the class whose rank is k, for at most 32 classes, and slot
        ' 0 holds the count. The count is limited to 32 here, which matches the 32-class
        ' limit on OK.
        ReDim WKintPrnOptClass(gintClass + 1)
        Dim iMax As Integer = intTjunMax
        If iMax > 32 Then iMax = 32
        For kk = 1 To gintClass
            If kk <= iMax Then
                ' Finds the class ranked kk. If no checked class holds that rank, the slot keeps
                ' the default value that ReDim gave it.
                For ii = 1 To gintClass
                    '-----時限
                    If gintSenClass(ii).iJUN = kk Then
                        ' Clones gives the slot its own copy of the class entry, and iNum is then
                        ' set to the class index so later code can find the class's name and
                        ' controls.
                        WKintPrnOptClass(kk) = gintSenClass(ii).Clones
                        WKintPrnOptClass(kk).iNum = ii
                        Exit For
                    End If
                Next ii
            Else
                WKintPrnOptClass(kk).FLG = 0
                WKintPrnOptClass(kk).iNum = 0
            End If
        Next kk

        ' intTjunMaxMAX is a shared high-water mark of the number of ranked classes, and it never
        ' goes down here.
        If iMax > intTjunMaxMAX Then intTjunMaxMAX = iMax
        WKintPrnOptClass(0).iNum = iMax

    End Sub

    ''' <summary>
    ''' Moves class iTD to the rank typed in its box and shifts the other checked classes to keep
    ''' the ranks consecutive. Moving up from jj to a smaller rank pushes the ranks in [new, jj)
    ''' down one place: with A1 B2 C3, typing 1 for C gives A2 B3 C1. Moving down moves the ranks in
    ''' (old, new] up one place: typing 3 for A gives B1 C2 A3.
    ''' </summary>
    Private Sub gintSenClassR(ByVal iTD As Integer)
        Dim ii, jj, ii2 As Integer

        If gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            ii = CInt(Val(txtSenPrin(iTD).Text))
            jj = gintSenClass(iTD).iJUN
            For ii2 = 1 To gintClass
                ' Unchecked classes have rank 0, and they are skipped so that they never receive a
                ' rank.
                If gintSenClass(ii2).FLG = 1 Then
                    If gintSenClass(ii2).iJUN >= ii And gintSenClass(ii2).iJUN < jj Then
                        gintSenClass(ii2).iJUN = gintSenClass(ii2).iJUN + 1
                        txtSenPrin(ii2).Text = Trim(Str(gintSenClass(ii2).iJUN))
                    End If
                End If
            Next ii2
            gintSenClass(iTD).iJUN = ii
        ElseIf gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            ii = gintSenClass(iTD).iJUN
            jj = CInt(Val(txtSenPrin(iTD).Text))
            For ii2 = 1 To gintClass
                If gintSenClass(ii2).FLG = 1 Then
                    If gintSenClass(ii2).iJUN > ii And gintSenClass(ii2).iJUN <= jj Then
                        gintSenClass(ii2).iJUN = gintSenClass(ii2).iJUN - 1
                        txtSenPrin(ii2).Text = Trim(Str(gintSenClass(ii2).iJUN))
                    End If
                End If
            Next ii2
            gintSenClass(iTD).iJUN = jj
        End If

    End Sub

    ''' <summary>
    ''' Unchecks class iTD and closes the gap its rank leaves. With A1 B2 C3, removing B makes C 2.
    ''' It then recomputes intTjunMax as the largest rank left, so the next checked class follows
    ''' it.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim ii, jj As Integer

        jj = gintSenClass(iTD).iJUN
        gintSenClass(iTD).iJUN = 0
        gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""

        intTjunMax = 0
        For ii = 1 To gintClass
            ' A class that held no rank (jj = 0) shifts nothing, but the loop still rewrites every
            ' box and recomputes the maximum.
            If jj > 0 And jj <= gintSenClass(ii).iJUN Then
                gintSenClass(ii).iJUN = gintSenClass(ii).iJUN - 1
            End If
            If gintSenClass(ii).iJUN > intTjunMax Then intTjunMax = gintSenClass(ii).iJUN

            If gintSenClass(ii).iJUN > 0 Then
                txtSenPrin(ii).Text = Trim(Str(gintSenClass(ii).iJUN))
            Else
                txtSenPrin(ii).Text = ""
            End If
        Next ii

    End Sub
    ''' <summary>
    ''' Runs for each change of a class check, whether from a click, from code or from Load.
    ''' Checking keeps an existing rank or appends the class after intTjunMax, and unchecking drops
    ''' its rank.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' Tag 0 is the template box, which stands for no class.
        If Index = 0 Then Exit Sub
        If chkSenPrn1(Index).CheckState = 1 Then
            gintSenClass(Index).FLG = 1
            If gintSenClass(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenClass(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            End If
        Else
            '--中止
            Call gintSenClassD(Index)
        End If
        ' The rank order has to be rebuilt before the label is drawn, so these two calls stay in
        ' this order.
        sworkSet()
        Call subLblTeach()

        ' DoEvents lets pending repaints run, so the box texts update while a batch of checks is
        ' being made.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged

        Dim ii, jj As Integer

        ' Load disables the combo while it fills it, so the item inserts and the initial selection
        ' do not run this handler.
        If Combo2.Enabled = False Then Exit Sub
        jj = 2
        ' Indexes 0 and 1 are the items Load sets up, with 1 being the inserted "学年指定" prompt, so
        ' only later items name a grade. jj stays 2 unless OK is chosen, and the "not found"
        ' message appears only when OK finds no class whose strZoku1 matches the grade.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", vbOKCancel, "学年指定")
                Case MsgBoxResult.Ok
                    jj = 0
                    For ii = 1 To gintClass
                        If Trim(Class_Renamed(ii).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            ' Each check fires the change handler, so the classes of that grade
                            ' that are not yet ranked get ranks in class-index order.
                            chkSenPrn1(ii).CheckState = System.Windows.Forms.CheckState.Checked
                            jj = 1
                        End If
                    Next ii
                Case MsgBoxResult.Cancel

            End Select
        End If
        If jj = 0 Then
            MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click

        Select Case CInt(eventSender.Tag)
            Case 0
                'OK（全部の場合）
                Dim ii As Integer = 0
                For jj As Integer = 1 To gintClass
                    If chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Checked Then ii += 1
                Next

                ' OK must have at least one checked class and at most 32, which is the most that
                ' the rank list WKintPrnOptClass is filled to.
                If ii = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If

                If ii > 32 Then
                    MsgBox("選択されているクラスの数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                ' The registration itself happens in FormClosing, which runs because of
                ' Me.Close().
                closetype = 1

                Me.Close()

            Case 1

                Select Case MsgBox("授業の登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業の新規登録")
                    Case MsgBoxResult.Ok
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel
                        ' No leaves the form open but sets closetype to 3, so the next close
                        ' attempt from anywhere is cancelled once and closetype returns to 2.
                        closetype = 3
                    Case MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.No
                        closetype = 3
                End Select
            Case 2
                '全部
                For ii As Integer = 1 To gintClass
                    chkSenPrn1(ii).CheckState = System.Windows.Forms.CheckState.Checked
                Next ii
            Case 3
                '全部解
                For ii As Integer = 1 To gintClass
                    chkSenPrn1(ii).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next ii
            ' Next page: hides the boxes of the current page, advances PageNow and wraps past
            ' PageMax back to 1, then shows the new page. With PagePer 40 and 90 classes, page 1
            ' shows 1 to 40, page 3 shows 81 to 90, and the page after 3 is 1.
            Case 4
                Dim WStart As Integer = (PageNow - 1) * PagePer + 1
                Dim [WEnd] As Integer = (PageNow) * PagePer
                For jj As Integer = WStart To [WEnd]
                    If jj > gintClass Then Exit For
                    chkSenPrn1(jj).Visible = False
                    txtSenPrin(jj).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                WStart = (PageNow - 1) * PagePer + 1
                [WEnd] = (PageNow) * PagePer
                For jj As Integer = WStart To [WEnd]
                    If jj > gintClass Then Exit For
                    chkSenPrn1(jj).Visible = True
                    txtSenPrin(jj).Visible = True
                Next
                System.Windows.Forms.Application.DoEvents()
        End Select

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmJClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load


        ReDim Option2(2)
        Option2(0) = _Option2_0
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2

        ' The per-class controls come from CntMake sized by gintClass, and the designer templates
        ' are put back into slot 0 afterwards.
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5)
        comSenPrn1(0) = _comSenPrn1_0
        comSenPrn1(1) = _comSenPrn1_1
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn1(4) = _comSenPrn1_4
        comSenPrn1(5) = _comSenPrn1_5

        ReDim txtSenPrin(-1)
        Call CntMake.CheckBoxARM(chkSenPrn1, gintClass)
        Call CntMake.TextBoxARM(txtSenPrin, gintClass)
        chkSenPrn1(0) = _chkSenPrn1_0
        txtSenPrin(0) = _txtSenPrin_0


        Dim ii, jj, iNum As Integer

        intTjunMax = 0
        ' Both lists are sized with one spare slot past the last class, and slot 0 holds a count.
        ReDim gintSenClass(gintClass + 1)
        ReDim WKintPrnOptClass(gintClass + 1)

        gintSenClass(0).iNum = 0
        WKintPrnOptClass(0).iNum = 0
        comSenPrn1(5).Visible = False

        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        Select Case gintPrnBANGO
            Case 1

            Case 4
            Case 7

            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
        End Select


        ' From here on, any runtime error in Load is passed over, and execution carries on with
        ' the next statement.
        On Error Resume Next

        ' Sizes are computed in twips and divided by 15 (and by the system font ratio) to get
        ' pixels. WidthMax is the widest the form may be, based on the parent window.
        Me.Width = (1 / 15) * (15 * mdi2019.Width - (300 / GSngSysFntHRatio))

        WidthMax = 15 * Me.Width
        ' Above 16 classes, the width grows by one 1600-twip column per 20 classes, plus a fixed
        ' 1668-twip margin.
        If gintClass > 16 Then
            Me.Width = (1 / 15) * ((Int(gintClass / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio
            Me.Height = (7400 / 15) / GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / GSngSysFntHRatio
            Me.Height = (6200 / 15) / GSngSysFntHRatio
        End If

        ' If that would exceed the limit, the width is cut down to the whole columns that fit, and
        ' the form moves to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            '１ページに表示可能
            Me.Width = (1 / 15) * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / GSngSysFntHRatio
            PageMax = Int((((Int(gintClass / 20) + 1) * 1600) + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        If 15 * Me.Width < (7500 / GSngSysFntHRatio) Then
            Me.Width = 7500 / 15 / GSngSysFntHRatio
        End If

        WidthMax = 15 * Me.Width
        ' Columns are 1700 twips apart. For example, with 9000 twips, Int(7332/1700)+1 = 5 columns
        ' and PagePer = 100, so 120 classes give PageMax = Int(119/100)+1 = 2. The next-page
        ' button appears only when there is more than one page.
        PageLow = Int((WidthMax - 1668) / 1700) + 1
        PagePer = PageLow * 20
        PageMax = Int((gintClass - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = (1 / 15) * (WidthMax - 200 - (15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        '先生欄作成
        For ii = 1 To gintClass
            If gintCColorFlg = 0 Then
                chkSenPrn1(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(ii).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(ii).lngColor)
            End If
            ' Box ii goes in row ((ii-1) Mod PagePer) Mod 20 and column Int(((ii-1) Mod
            ' PagePer)/20) of its page. For example, ii = 25 with PagePer 40 lands in row 5 at
            ' 2750 twips and column 2 at 2400 twips. The rank box sits just to the left of its
            ' check box.
            chkSenPrn1(ii).Top = (1 / 15) * (((((ii - 1) Mod PagePer) Mod 20) + 1) * 250 + 1500) / GSngSysFntHRatio
            chkSenPrn1(ii).Left = (1 / 15) * ((Int(((ii - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio
            chkSenPrn1(ii).Text = Trim(Class_Renamed(ii).strName)
            chkSenPrn1(ii).Visible = (Int((ii - 1) / PagePer)) + 1 = PageNow
            chkSenPrn1(ii).TabIndex = ii
            chkSenPrn1(ii).Height = 13
            ' Names of six characters or more get a tooltip with the full name and a font 2 points
            ' smaller, and names of nine or more lose another 1.5 points.
            If (Len(Trim(Class_Renamed(ii).strName)) >= 6) Then
                ToolTip1.SetToolTip(chkSenPrn1(ii), Trim(Class_Renamed(ii).strName))
                chkSenPrn1(ii).Font = FandS.NFontSize(chkSenPrn1(ii).Font, chkSenPrn1(ii).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(ii).strName)) >= 9 Then
                    chkSenPrn1(ii).Font = FandS.NFontSize(chkSenPrn1(ii).Font, chkSenPrn1(ii).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(ii).Width = txtSenPrin(0).Width
            txtSenPrin(ii).Top = (1 / 15) * (((((ii - 1) Mod PagePer) Mod 20) + 1) * 250 + 1500) / GSngSysFntHRatio
            txtSenPrin(ii).Left = chkSenPrn1(ii).Left - txtSenPrin(ii).Width
            txtSenPrin(ii).Visible = (Int((ii - 1) / PagePer)) + 1 = PageNow
            txtSenPrin(ii).TabIndex = ii
            txtSenPrin(ii).Height = 13

            ' A rank outside 1 to gintClass is cleared, so that each check box, rank box and FLG
            ' start out in agreement.
            If (gintSenClass(ii).iJUN > 0 And gintSenClass(ii).iJUN <= gintClass) Then
                txtSenPrin(ii).Text = Trim(Str(gintSenClass(ii).iJUN))
                gintSenClass(ii).FLG = 1
            Else
                gintSenClass(ii).iJUN = 0
                gintSenClass(ii).FLG = 0
                txtSenPrin(ii).Text = ""
            End If
            ' The 0 or 1 flag is assigned directly as a CheckState. No handler is attached yet, so
            ' this causes no ranking side effects.
            chkSenPrn1(ii).CheckState = gintSenClass(ii).FLG

        Next ii

        jj = 1
        LblTeach.Text = " "

        Call subLblTeach()

        ' The two- and three-period options are enabled only when some chosen lesson has at least
        ' that many units.
        If MaxLtime >= 2 Then Option2(1).Enabled = True
        If MaxLtime >= 3 Then Option2(2).Enabled = True

        ' Pre-checks each class whose name equals a chosen room name, ranked in room-list order.
        ' The handler is called directly because it is only registered through Handlers further
        ' down.
        intTjunMax = 0
        If WKintPrnOptRoom(0).iNum > 0 Then
            '------部屋から持ってきます
            Dim iBASYO As String
            For ii = 1 To WKintPrnOptRoom(0).iNum
                '------部屋名
                iBASYO = Trim(Room(WKintPrnOptRoom(ii).iNum).strName)
                For jj = 1 To gintClass
                    If iBASYO = Trim(Class_Renamed(jj).strName) Then
                        chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Checked
                        Call chkSenPrn1_CheckStateChanged(chkSenPrn1(jj), New System.EventArgs())
                        Exit For
                    End If
                Next jj
            Next ii
        End If

        ' The per-class controls join the form only after they are laid out, and the handlers are
        ' attached last.
        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)

        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)

        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)

        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)


    End Sub

    Private Sub frmJClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ii, jj, kk, ll, ll2, mm, ss, RRK, tt, RR, j As Integer
        Dim iSelCnt As Integer = 0
        Dim iRenzoku As Integer

        ' FLG is re-read from the check boxes, so the flags match what is shown, whichever way the
        ' form is closed.
        For jj = 1 To gintClass
            If chkSenPrn1(jj).CheckState = 1 Then
                gintSenClass(jj).FLG = 1
                iSelCnt = iSelCnt + 1
            Else
                gintSenClass(jj).FLG = 0
            End If
        Next jj

        ' A discarded registration re-enables the main window and redraws the lesson grid without
        ' adding anything.
        If closetype = 2 Then
            mdi2019.Enabled = True
            frmJyugyo.grdJyu_ALL()
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            Exit Sub
        ElseIf closetype = 3 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If

        If iSelCnt = 0 Then
            MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        '空の印刷オプション
        ReDim WKintPrnOptClass(gintClass + 1)
        ' This clamps intTjunMax itself to 32 before the rank list is rebuilt, matching the
        ' 32-class limit on OK.
        If intTjunMax > 32 Then intTjunMax = 32
        For jj = 1 To gintClass
            If jj <= intTjunMax Then
                For kk = 1 To gintClass
                    '-----時限
                    If gintSenClass(kk).iJUN = jj Then
                        WKintPrnOptClass(jj) = gintSenClass(kk).Clones()
                        WKintPrnOptClass(jj).iNum = kk
                        Exit For
                    End If
                Next kk
            Else
                WKintPrnOptClass(jj).FLG = 0
                WKintPrnOptClass(jj).iNum = 0
            End If
        Next jj

        If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
        WKintPrnOptClass(0).iNum = intTjunMax

        ' iRenzoku is the number of periods that run back to back: 1, or 2 or 3 when the matching
        ' option is selected.
        iRenzoku = 1
        If Option2(1).Checked Then
            iRenzoku = 2
        ElseIf Option2(2).Checked Then
            iRenzoku = 3
        End If

        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1

        gintUpdateFlg = 1

        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""
        gintUpdateFlg = 1

        Dim workITTEN As Integer
        ' workITTEN is the number of teacher and lesson pairs, the larger of the two counts; the
        ' shorter list repeats its last entry. For example, 2 teachers and 1 lesson give (T1,L1)
        ' and (T2,L1).
        workITTEN = WKintPrnOptTeach(0).iNum
        If workITTEN < WKintPrnOptLesson(0).iNum Then workITTEN = WKintPrnOptLesson(0).iNum

        Dim nn As String
        Dim sss As Object
        Dim tmpint As Integer
        Dim KNII As Integer
        Dim cJyu() As Integer

        ' Several teachers sharing one lesson over several classes ask how many classes each
        ' teacher takes. cJyu(0) holds the number of groups and cJyu(1..) the size of each group
        ' in rank order. Any other case makes a single group of all classes, so every pair gets
        ' every class.
        If WKintPrnOptTeach(0).iNum > 1 And WKintPrnOptLesson(0).iNum = 1 And WKintPrnOptClass(0).iNum > 1 Then
            '合併クラスの場合
            nn = InputBox("先生のクラス分担数をカンマで区切って指定してください。（例 3,3,4)", "受け持ち数の指定")
            ' StrConv with vbNarrow turns full-width digits and commas into their narrow forms, so
            ' Split and Val can read them.
            nn = StrConv(Trim(nn), vbNarrow)
            If nn = "" Then
                '-----指定なければかけない
                ReDim cJyu(2)
                cJyu(1) = WKintPrnOptClass(0).iNum
                cJyu(0) = 1
            Else

                sss = Split(nn, ",", 40, CompareMethod.Text)
                tmpint = UBound(sss)
                ReDim cJyu(tmpint + 2)

                KNII = 0
                For ii = 0 To tmpint
                    ' An empty first or last item becomes 99, and an empty middle item repeats the
                    ' one before it, so "3,,4" reads as 3,3,4.
                    If sss(ii) = "" Then
                        If ii = tmpint Or ii = 0 Then
                            sss(ii) = "99"
                        Else
                            sss(ii) = sss(ii - 1)
                        End If
                    End If
                    cJyu(ii + 1) = Val(sss(ii))
                    KNII = KNII + cJyu(ii + 1)
                Next ii
                ' A shortfall becomes one more group. For example, "3,3" with 10 classes gives
                ' 3,3,4, and cJyu was sized with room for that extra entry.
                If KNII < WKintPrnOptClass(0).iNum Then
                    '----不足している場合
                    tmpint = tmpint + 1
                    cJyu(tmpint + 1) = WKintPrnOptClass(0).iNum - KNII
                End If
                cJyu(0) = tmpint + 1
            End If

        Else
            ReDim cJyu(2)
            cJyu(1) = WKintPrnOptClass(0).iNum
            cJyu(0) = 1
        End If

        Dim iClass As Integer

        iClass = 1
        KNII = 0
        For ii = 1 To workITTEN

            If ii > WKintPrnOptTeach(0).iNum Then
                jj = WKintPrnOptTeach(WKintPrnOptTeach(0).iNum).iNum
            Else
                jj = WKintPrnOptTeach(ii).iNum
            End If

            tt = jj
            If ii > WKintPrnOptLesson(0).iNum Then
                ll = WKintPrnOptLesson(WKintPrnOptLesson(0).iNum).iNum
            Else
                ll = WKintPrnOptLesson(ii).iNum
            End If
            ll2 = ll

            gintJTANI = gintKTANI(ll)
            '入力が合併クラスの場合
            KNII = KNII + 1
            If KNII > cJyu(0) Then
                KNII = 1
                iClass = 1
            End If

            For ss = iClass To iClass + cJyu(KNII) - 1

                RR = 0
                ' The room is the i-th chosen room, or the lesson's own intRoom when there are
                ' fewer rooms. If that is 0, the room whose name equals the class name is used, or
                ' else the class index itself.
                If ii > WKintPrnOptRoom(0).iNum Then
                    RR = Lesson(ll2).intRoom
                Else
                    RR = WKintPrnOptRoom(ii).iNum
                End If

                ' A group that runs past the number of ranked classes is cut short.
                If ss > WKintPrnOptClass(0).iNum Then Exit For

                kk = WKintPrnOptClass(ss).iNum
                If RR = 0 Then
                    RRK = 0
                    For mm = 1 To gintRoom
                        If Trim(Class_Renamed(kk).strName) = Trim(Room(mm).strName) Then
                            RRK = mm
                            Exit For
                        End If
                    Next mm
                    '---クラス名=部屋名として 部屋名がある場合はそれにかえる
                    If RRK = 0 Then
                        RR = kk
                    Else
                        RR = RRK
                    End If
                End If

                ' ItteModosi.sItteJ is given the new row's index before the counter is bumped.
                ' JUGYO always keeps one spare initialized slot after the last row.
                ItteModosi.sItteJ(gintJyugyo + 1)
                gintJyugyo = gintJyugyo + 1
                ReDim Preserve JUGYO(gintJyugyo + 1)
                JUGYO(gintJyugyo + 1).Initialize()
                JUGYO(gintJyugyo) = New tblJYUGYO(True)

                ' Each lesson gets its own copy of the gintKihon.iNM matrix, so later edits to one
                ' lesson leave the others alone.
                JUGYO(gintJyugyo).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
                JUGYO(gintJyugyo).strName = Trim(Lesson(ll2).strName)
                JUGYO(gintJyugyo).strName1 = Trim(Lesson(ll2).strName1)
                JUGYO(gintJyugyo).strName2 = Trim(Lesson(ll2).strName2)
                JUGYO(gintJyugyo).CRLT.intC = kk
                JUGYO(gintJyugyo).CRLT.intR = RR
                JUGYO(gintJyugyo).CRLT.intL = ll2
                JUGYO(gintJyugyo).CRLT.intT = tt      'チーム
                JUGYO(gintJyugyo).JYU.numMAX = gintJTANI
                For j = 1 To gintJTANI
                    Mid(JUGYO(gintJyugyo).CRLT.jFlg, j, 1) = "○"
                    JUGYO(gintJyugyo).JYU.intJnum(j) = j
                    JUGYO(gintJyugyo).JYU.intKnum(j) = j
                    JUGYO(gintJyugyo).JYU.intHOPT(j) = 10
                    ' Units are coded 10 for a single period. With iRenzoku n, each full block of
                    ' n units is coded 11 for the first, 12 for the middle and 13 for the last,
                    ' and every unit in a block takes the first unit's intJnum. For example, 5
                    ' units with n = 2 give 11,13,11,13,10 and intJnum values 1,1,3,3,5.
                    If Not (iRenzoku > 1) Then
                        '----一時限の場合各時限単位で入力
                        JUGYO(gintJyugyo).JYU.intHOPT(j) = 10
                    ElseIf j > Int(JUGYO(gintJyugyo).JYU.numMAX / iRenzoku) * iRenzoku Then
                        JUGYO(gintJyugyo).JYU.intHOPT(j) = 10
                    ElseIf iRenzoku > 1 Then
                        '----連続時限の場合各時限単位で入力
                        If (j Mod iRenzoku) = 1 Then
                            JUGYO(gintJyugyo).JYU.intHOPT(j) = 11
                        ElseIf (j Mod iRenzoku) = 0 Then
                            JUGYO(gintJyugyo).JYU.intHOPT(j) = 13
                            JUGYO(gintJyugyo).JYU.intJnum(j) = JUGYO(gintJyugyo).JYU.intJnum(j - 1)
                        Else
                            JUGYO(gintJyugyo).JYU.intHOPT(j) = 12
                            JUGYO(gintJyugyo).JYU.intJnum(j) = JUGYO(gintJyugyo).JYU.intJnum(j - 1)
                        End If
                    Else
                        JUGYO(gintJyugyo).JYU.intHOPT(ss) = 10
                    End If

                Next j
            Next ss
            iClass = iClass + cJyu(KNII)
        Next ii
        ' The grid gets one row per lesson, plus a header row and a blank row at the end. It is
        ' then repainted and scrolled to its last row so the new lessons can be seen.
        frmJyugyo.grdJyu.RowCount = gintJyugyo + 1 + 1

        gintJNameJJ = gintJyugyo
        Call sfrmPaintALL()
        'ここで一番下の行へ移動
        frmJyugyo.grdJyu.FirstDisplayedScrollingRowIndex = (frmJyugyo.grdJyu.RowCount - 1)
        mdi2019.Enabled = True

    End Sub

    Dim enterRunning, leaveRunning As Boolean

    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' enterRunning and leaveRunning block re-entry, because changing CheckState here runs the check handler, which
        ' writes the rank boxes again.
        If enterRunning = True Then Exit Sub
        enterRunning = True
        ' Entering an empty rank box checks its class, and the check handler gives the class the
        ' next rank.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = 1
        End If

        ' Clearing AcceptButton and CancelButton lets Enter and Esc reach the rank box's KeyPress
        ' instead of pressing OK or Cancel; Leave puts them back.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing

        Call Text_Sel(txtSenPrin(Index))
        enterRunning = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        ' Enter commits the typed rank. Esc puts back the stored rank and then commits that. Both
        ' move focus to OK, and the key is swallowed by setting it to Chr(0) and marking it
        ' handled.
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        If leaveRunning = True Then Exit Sub
        leaveRunning = True

        ' Full-width digits are narrowed first. An empty box unchecks the class, which drops its
        ' rank.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = 0

        Else
            ' Ranks are kept within 1 to intTjunMax: a number that is too large becomes the last
            ' rank (with ranks 1 to 3, typing 7 gives 3), and one below 1 reverts to the stored
            ' rank. gintSenClassR then shifts the other classes.
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            End If
            Call gintSenClassR(Index)
        End If

        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)

        sworkSet()
        Call subLblTeach()
        leaveRunning = False

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmJClassSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Slot 0 of each array is a designer control, and it is disposed along with the per-class
        ' controls.
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(txtSenPrin, Sub(tbox) tbox.Dispose())

    End Sub

End Class
