' Lets the user pick classes for a lesson entry and give each picked class an order number, then,
' when the form closes by the finish button, appends rows to the frmSetteiWZ2.grdJyu grid that
' combine the chosen teachers, lessons and classes. Load must run first: it builds the per-class
' check box and text box arrays, lays them out in columns of 20 over one or more pages, and
' enables only classes whose strZoku1 matches JKantan.strKNEN. Checking, unchecking and typing in
' a box all update the shared gintSenClass entries (FLG and iJUN) and the counter intTjunMax,
' keeping the picked classes numbered 1..intTjunMax. The buttons only set closetype and call
' Close, so FormClosing does the real work: it cancels, refreshes or builds the grid rows
' depending on that value.
Partial Friend Class frmKClassSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FormClosing also reads -1, set when the user declines the cancel prompt. Starting at 2 makes
    ''' a close by the window's own close box take the cancel path.
    ''' </summary>
    Dim closetype As Integer = 2   '1-完了  2-キャンセル
    ''' <summary>
    ''' Holds 15 times the form width, the unit that all the layout constants in Load are written
    ''' in.
    ''' </summary>
    Dim WidthMax As Integer '最大横幅タイル数
    ''' <summary>
    ''' Largest gintKTANI value among the chosen lessons. When they differ, it is written into the
    ''' unit column for every row.
    ''' </summary>
    Dim MaxLtime As Integer
    ''' <summary>
    ''' Set to 1 by subLblTeach when any chosen lesson's gintKTANI differs from MaxLtime;
    ''' FormClosing then uses MaxLtime instead of each lesson's own value.
    ''' </summary>
    Dim fMaxLtime As Integer
    Dim PageNow As Integer '現在の表示ページ
    Dim PageLow As Integer '最小の横幅
    Dim PageMax As Integer '表示ページ数
    ''' <summary>
    ''' Computed in Load as columns per page (PageLow) times 20 rows per column.
    ''' </summary>
    Dim PagePer As Integer '1ページの表示クラス数
    Dim teaRes As Integer '教科・先生の表示ページ切り替えの時のplace
    ''' <summary>
    ''' Highest order number handed out so far. A newly checked class gets intTjunMax + 1, and
    ''' gintSenClassD recomputes it after a removal.
    ''' </summary>
    Dim intTjunMax As Integer  'クラスの最大数
    Dim kaigiCC As Integer '時間割調整
    Dim kaigiRR As Integer '時間割調整
    ''' <summary>
    ''' Attached in Load through Handlers only after every box has been reset, so those initial
    ''' resets do not reach here. Index 0 is the designer template and is ignored.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        If Index = 0 Then Exit Sub
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenClass(Index).FLG = 1
            ' A class that already holds a number keeps it. Otherwise it goes to the end: with
            ' classes numbered 1 to 3, the next one checked gets 4.
            If gintSenClass(Index).iJUN > 0 Then   '順の以前の件数が存在
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            Else    'NEWの状態
                intTjunMax = intTjunMax + 1
                gintSenClass(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            End If
        Else    'チェックオフになった
            ' Unchecking removes the class from the order and closes the gap in the numbering.
            gintSenClassD(Index)
        End If
    End Sub
    ''' <summary>
    ''' Builds the teacher label by pairing teacher j with lesson i and advancing i after each
    ''' teacher. The last teacher gets every remaining lesson. For teachers A, B and lessons X, Y, Z
    ''' the label becomes " A(X)、B(Y、Z)". With more teachers than lessons, i stays on the last
    ''' lesson, so 3 teachers and 1 lesson give " A(X)、B(X)、C(X)". MaxLtime and fMaxLtime are
    ''' updated as lessons are visited.
    ''' </summary>
    Private Sub subLblTeach()
        Dim intNen As Integer
        Dim i As Integer = 1
        Dim j As Integer
        LblTeach.Text = " "
        intNen = WKintPrnOptTeach(0).iNum
        For j = 1 To intNen
            If j <> WKintPrnOptTeach(0).iNum Then
                LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(j).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(i).iNum).strName) & ")"
                LblTeach.Text = LblTeach.Text & "、"
            Else
                If i < WKintPrnOptLesson(0).iNum Then
                    LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(j).iNum).strName) & "("
                    ' Starts at j, not at the current i. The two are equal whenever the lessons
                    ' have kept pace with the teachers.
                    For i = j To WKintPrnOptLesson(0).iNum
                        ' MaxLtime was seeded in Load from the first lesson, so any lesson with a
                        ' different unit count sets the flag.
                        If MaxLtime <> gintKTANI(WKintPrnOptLesson(i).iNum) Then
                            fMaxLtime = 1
                            If MaxLtime < gintKTANI(WKintPrnOptLesson(i).iNum) Then MaxLtime = gintKTANI(WKintPrnOptLesson(i).iNum)
                        End If
                        LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(i).iNum).strName)
                        If i < WKintPrnOptLesson(0).iNum Then
                            LblTeach.Text = LblTeach.Text & "、"
                        End If
                    Next i
                    LblTeach.Text = LblTeach.Text & ")"
                Else
                    LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(j).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(i).iNum).strName) & ")"
                End If
            End If
            If i < WKintPrnOptLesson(0).iNum Then i = i + 1
            If MaxLtime <> gintKTANI(WKintPrnOptLesson(i).iNum) Then
                fMaxLtime = 1
                If MaxLtime < gintKTANI(WKintPrnOptLesson(i).iNum) Then MaxLtime = gintKTANI(WKintPrnOptLesson(i).iNum)
            End If
        Next j
    End Sub
    ''' <summary>
    ''' Moves class iTD from its stored order iJUN to the number typed in its box and shifts the
    ''' picked classes in between. Moving up: with A=1, B=2, C=3, typing 1 for C makes B=3 and A=2.
    ''' Moving down: typing 3 for A makes B=1 and C=2. Only classes with FLG 1 are shifted, and each
    ''' shifted box is rewritten. Equal numbers change nothing.
    ''' </summary>
    Private Sub gintSenClassR(ByVal iTD As Integer)
        Dim i, iTarget As Integer
        Dim iOld As Integer
        If gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then 'UP
            iTarget = Val(txtSenPrin(iTD).Text)
            iOld = gintSenClass(iTD).iJUN
            For i = 1 To gintClass
                If gintSenClass(i).FLG = 1 Then
                    If gintSenClass(i).iJUN >= iTarget And gintSenClass(i).iJUN < iOld Then '＋１
                        gintSenClass(i).iJUN = gintSenClass(i).iJUN + 1
                        txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            gintSenClass(iTD).iJUN = iTarget
        ElseIf gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 'DOWN
            ' In this branch iTarget holds the old position and iOld holds the new one; classes in
            ' the range (old, new] move down by one.
            iTarget = gintSenClass(iTD).iJUN
            iOld = Val(txtSenPrin(iTD).Text)
            For i = 1 To gintClass
                If gintSenClass(i).FLG = 1 Then
                    If gintSenClass(i).iJUN > iTarget And gintSenClass(i).iJUN <= iOld Then '－１
                        gintSenClass(i).iJUN = gintSenClass(i).iJUN - 1
                        txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            gintSenClass(iTD).iJUN = iOld
        End If
    End Sub

    ''' <summary>
    ''' Takes class iTD out of the order. It clears its number and flag, lowers every number at or
    ''' above the removed one, and sets intTjunMax to the highest number left. Removing B from A=1,
    ''' B=2, C=3 gives C=2 and intTjunMax=2.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim i, iTarget As Integer, [iN] As Integer
        iTarget = gintSenClass(iTD).iJUN
        gintSenClass(iTD).iJUN = 0
        gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        [iN] = 0
        For i = 1 To gintClass
            If iTarget <= gintSenClass(i).iJUN Then
                gintSenClass(i).iJUN = gintSenClass(i).iJUN - 1
                txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
            End If
            If gintSenClass(i).iJUN > [iN] Then [iN] = gintSenClass(i).iJUN
        Next i
        ' Recomputed from the remaining numbers rather than simply decremented.
        intTjunMax = [iN]
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("")
    End Sub
    ''' <summary>
    ''' The button is chosen by Tag: 0 finish, 1 cancel, 2 select all, 3 clear all, 4 next page. Tag
    ''' 5 matches no case, so that button does nothing here.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim i, j As Integer
        Dim Index As Integer = eventSender.Tag

        Select Case Index
            Case 0    '完了
                j = 0
                For i = 1 To gintClass
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        j = j + 1
                    End If
                Next i
                ' The finish button refuses zero checked classes or more than 32. Otherwise it
                ' sets closetype to 1, and Close hands over to FormClosing.
                If j = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")

                ElseIf j > 32 Then
                    MsgBox("選択されているクラスの数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                Else
                    closetype = 1
                    Me.Close()
                End If
            Case 1  'cancel
                ' Answering No does not close the form. closetype stays -1 until the next close
                ' attempt, which FormClosing cancels once before resetting it to 2.
                Select Case MsgBox("登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業・選択授業の新規登録")
                    Case MsgBoxResult.Yes, MsgBoxResult.Ok
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        closetype = -1
                End Select
            ' Disabled boxes belong to other grades and are skipped. Each box that is checked
            ' fires CheckStateChanged and gets the next order number.
            Case 2    '全選択
                For j = 1 To gintClass
                    If chkSenPrn1(j).Enabled = True Then
                        chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next j
            ' Every uncheck fires CheckStateChanged, which removes that class's number through
            ' gintSenClassD.
            Case 3    '全解除
                For j = 1 To gintClass
                    chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next j
            Case 4

                ' Hides the current page's controls, advances the page, wraps to page 1 after
                ' PageMax, and shows the new page. With PagePer 40, page 2 covers classes 41 to
                ' 80.
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintClass Then Exit For
                    chkSenPrn1(j).Visible = False
                    txtSenPrin(j).Visible = False
                Next j
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For j = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If j > gintClass Then Exit For
                    chkSenPrn1(j).Visible = True
                    txtSenPrin(j).Visible = True
                Next j
        End Select
    End Sub

    ''' <summary>
    ''' Builds the control arrays and sizes the form from the parent window and the class count. It
    ''' then derives the paging, places each class control, enables the current grade's classes,
    ''' wires the handlers, and prepares the teacher label and the unit options.
    ''' </summary>
    Private Sub frmKClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, n As Integer

        Me.comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        Me.Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2, _Option1_3, _Option1_4, _Option1_5, _Option1_6}
        Me.Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2}
        ReDim Me.chkSenPrn1(0)
        ReDim Me.txtSenPrin(0)
        Call CntMake.CheckBoxARM(chkSenPrn1, gintClass)
        Call CntMake.TextBoxARM(txtSenPrin, gintClass)

        intTjunMax = 0 '順位の最大値
        '最大のクラス数Redim 
        MaxLtime = 0
        fMaxLtime = 0
        ' One entry per class; index 0 is never used by the loops, which all start at 1.
        ReDim gintSenClass(gintClass) '2015/7/23

        comSenPrn1(5).Visible = False
        ' Only gintPrnBANGO 41 shows the extra button and moves Command1; 1, 4 and 7 leave the
        ' defaults.
        Select Case gintPrnBANGO
            Case 1, 4
            Case 7
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
        End Select

        ' From here to the end of Load, any runtime error is skipped and the next statement runs.
        On Error Resume Next

        Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
        WidthMax = 15 * Me.Width
        ' More than 16 classes widens the form by one 1600-unit column per 20 classes plus a
        ' 1668-unit margin. For 45 classes, (Int(45/20)+1)*1600+1668 = 6468 units before scaling.
        If gintClass > 16 Then
            Me.Width = ((Int(gintClass / 20) + 1) * 1600 + 1668) / 15 / GSngSysFntHRatio  '最大幅で開く
            Me.Height = 7900 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 7140 / 15 / GSngSysFntHRatio
            Me.Height = 6900 / 15 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / 15 / GSngSysFntHRatio  '最大幅で開く
            PageMax = Int(((Int(gintClass / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8000 / GSngSysFntHRatio Then
            Me.Width = 8000 / 15 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width  '最大幅のタイル数

        ' Columns per page come from the final width. With WidthMax 8000 and ratio 1,
        ' Int(6332/1700)+1 = 4 columns, so PagePer is 80. For PageMax, 81 classes give 2 pages and
        ' 80 give 1.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700) + 1  '　最小表示ページ数
        PagePer = PageLow * 20
        PageMax = Int((gintClass - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            ' The next-page button is shown only when there is more than one page, and it sits 200
            ' units from the form's right edge.
            comSenPrn1(4).Left = (WidthMax - 200 - 15 * comSenPrn1(4).Width) / 15
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        ' The designer controls fill slot 0 and serve as size templates for every box created
        ' below.
        chkSenPrn1(0) = _chkSenPrn1_0
        txtSenPrin(0) = _txtSenPrin_0
        n = 0
        For i = 1 To gintClass
            ' When gintCColorFlg is nonzero, each class uses its own stored color; otherwise all
            ' use the same fixed system color.
            If gintCColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(i).lngColor)
            End If


            ' Position within a page: row = ((i-1) Mod PagePer) Mod 20 and column = Int(((i-1) Mod
            ' PagePer)/20). With PagePer 40 and i=45, this gives row 4 and column 0, so Top is
            ' 3250 and Left is 700 units before scaling. The text box shares the row, 400 units to
            ' the left.
            chkSenPrn1(i).Top = ((((i - 1) Mod PagePer) Mod 20 + 1) * 250 + 2000) / 15 / GSngSysFntHRatio
            chkSenPrn1(i).Left = ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
            chkSenPrn1(i).Text = Trim(Class_Renamed(i).strName)
            chkSenPrn1(i).Visible = ((Int(((i - 1)) / PagePer) + 1) = PageNow)
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = 250 / 15 / GSngSysFntHRatio
            chkSenPrn1(i).Width = chkSenPrn1(0).Width
            ' Names of 6 or more characters get a tooltip and a font 2 points smaller. Names of 9
            ' or more lose another 1.5 points.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                'ツールチップ２行目
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Class_Renamed(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If


            txtSenPrin(i).Top = ((((i - 1) Mod PagePer) Mod 20 + 1) * 250 + 2000) / 15 / GSngSysFntHRatio
            txtSenPrin(i).Left = ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1400) / 15 / GSngSysFntHRatio

            txtSenPrin(i).Visible = ((Int(((i - 1)) / PagePer) + 1) = PageNow)
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 250 / 15 / GSngSysFntHRatio
            txtSenPrin(i).Width = txtSenPrin(0).Width

            ' Every load starts with nothing selected and no order numbers.
            gintSenClass(i).iJUN = 0
            gintSenClass(i).FLG = 0
            txtSenPrin(i).Text = ""
            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            ' Only classes whose strZoku1 matches JKantan.strKNEN can be picked. iNum numbers
            ' these enabled classes 1..n in list order, and that number is what ends up in the
            ' class lists written to the grid.
            If Trim(Class_Renamed(i).strZoku1) = Trim(JKantan.strKNEN) Then
                chkSenPrn1(i).Enabled = True
                txtSenPrin(i).Enabled = True
                n = n + 1
                gintSenClass(i).iNum = n
            Else
                chkSenPrn1(i).Enabled = False
                txtSenPrin(i).Enabled = False
                gintSenClass(i).iNum = 0
            End If


        Next i
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Me.Controls.AddRange(txtSenPrin)
        Me.Controls.AddRange(chkSenPrn1)

        MaxLtime = gintKTANI(WKintPrnOptLesson(1).iNum) '2015/07/21

        Call subLblTeach()
        ' The Option2 choices that add ② or ③ to the unit column become selectable only when
        ' MaxLtime reaches 2 or 3.
        If MaxLtime >= 2 Then Option2(1).Enabled = True
        If MaxLtime >= 3 Then Option2(2).Enabled = True

        ' The first class the user checks therefore gets order 1.
        intTjunMax = 0 '順位の最大値
    End Sub
    ''' <summary>
    ''' closetype -1 refuses the close. Otherwise the check states are copied into FLG. Cancel then
    ''' just re-enables the parent. Finish orders the picked classes by iJUN and names the elective.
    ''' It then builds one class list per row and appends max(teachers, lessons) rows to grdJyu.
    ''' Both paths end by refreshing frmSetteiWZ2.
    ''' </summary>
    Private Sub frmKClassSEL_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, Slen, j, k, n As Integer
        Dim jj As Integer
        Dim iKC, KLNG, iKC2, iKC3 As Integer
        Dim GCLSCNT As Integer = 0
        Dim strClass As String, work1 As String
        Dim work2 As Object
        Dim work3() As Integer
        Dim WKCLASS() As String
        Dim r, c As Integer

        If closetype = -1 Then  'キャンセルの確認で取り消し
            e.Cancel = True
            closetype = 2
        Else
            For i = 1 To gintClass
                If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintSenClass(i).FLG = 1
                    GCLSCNT = GCLSCNT + 1
                Else
                    gintSenClass(i).FLG = 0 '2005/04/13
                End If
            Next i
            If closetype = 2 Then 'キャンセル
                mdi2019.Enabled = True
            Else    '指定した場合
                ' Closing by finish with nothing checked shows the message and keeps the form
                ' open.
                If GCLSCNT = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    e.Cancel = True
                    Exit Sub
                End If
                ' Slot j receives a copy of the class whose order is j. Slots above intTjunMax are
                ' zeroed. Order numbers are capped at 50, so classes numbered higher are left out.
                ReDim WKintPrnOptClass(gintClass + 1)
                If intTjunMax > 50 Then intTjunMax = 50
                For j = 1 To gintClass
                    If j > intTjunMax Then
                        WKintPrnOptClass(j).FLG = 0
                        WKintPrnOptClass(j).iNum = 0
                    Else
                        For i = 1 To gintClass
                            If gintSenClass(i).iJUN = j Then
                                WKintPrnOptClass(j) = gintSenClass(i).Clones()
                                Exit For
                            End If
                        Next i
                    End If
                Next j
                If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
                WKintPrnOptClass(0).iNum = intTjunMax
                KLNG = WKintPrnOptTeach(0).iNum * WKintPrnOptClass(0).iNum

                ' Option1(4) is the single-class choice. Any other choice warns when unit counts
                ' differ, allocates a new elective number k, and grows strKSEN. If no name was
                ' given it uses a default: Str adds a leading space, so number 3 gives "選択 3".
                ' Option1(4) uses no name and k=0, and it clears fMaxLtime so each lesson keeps
                ' its own units.
                If Option1(4).Checked = False Then
                    If fMaxLtime = 1 Then MsgBox("科目別の単位数は" & Str(MaxLtime) & " に統一されます。" & vbCr & vbCr & "単位を科目別に設定する場合は、授業の簡単設定を終わった後で、選択・合同・展開・ＴＴ授業で内容を変更してください。", MsgBoxStyle.OkOnly, "科目によって、指定された単位数が異なっています")
                    intKsenMAX = intKsenMAX + 1
                    k = intKsenMAX
                    ReDim Preserve strKSEN(intKsenMAX + 1)
                    If gstrKJNAME = "" Then gstrKJNAME = "選択" & Str(intKsenMAX)
                    strKSEN(intKsenMAX) = Trim(gstrKJNAME)
                Else
                    gstrKJNAME = ""
                    k = 0
                    fMaxLtime = 0
                End If

                ' One grid row per teacher or lesson, whichever count is larger; WKCLASS holds the
                ' class list for each row.
                Slen = WKintPrnOptTeach(0).iNum
                If Slen < WKintPrnOptLesson(0).iNum Then Slen = WKintPrnOptLesson(0).iNum
                ReDim WKCLASS(Slen + 1)

                ' With the single-class choice, several teachers, one lesson and several classes,
                ' the user is asked how many classes each teacher takes. An empty answer gives
                ' every row the full list.
                If Option1(4).Checked = True And WKintPrnOptTeach(0).iNum > 1 And WKintPrnOptLesson(0).iNum = 1 And WKintPrnOptClass(0).iNum > 1 Then
                    strClass = ""
                    For i = 1 To WKintPrnOptClass(0).iNum
                        iKC = WKintPrnOptClass(i).iNum
                        If strClass = "" Then
                            strClass = Str(iKC)
                        Else
                            strClass = strClass & "," & Str(iKC)
                        End If
                    Next i
                    work1 = InputBox("先生のクラス分担数をカンマで区切って指定してください。（例 3,3,4)", "受け持ち数の指定")
                    ' Full-width digits and commas are converted to half-width before splitting.
                    work1 = StrConv(Trim(work1), VbStrConv.Narrow)
                    If work1 = "" Then
                        For i = 1 To Slen
                            WKCLASS(i) = strClass
                        Next i
                    Else
                        ' Parsing the counts: a blank first or last entry becomes 99, and a blank
                        ' middle entry copies the one before it. If the counts add up to less than
                        ' the class total, one more entry takes the remainder. For 7 classes,
                        ' "2,3" becomes 2,3,2.
                        work2 = Split(work1, ",", 40, CompareMethod.Text)
                        jj = UBound(work2, 1)
                        ReDim work3(jj + 1)
                        n = 0
                        For i = 0 To jj
                            If work2(i) = "" Then
                                If i = jj Or i = 0 Then
                                    work2(i) = "99"
                                Else
                                    work2(i) = work2(i - 1)
                                End If
                            End If
                            work3(i) = Val(work2(i))
                            n = n + work3(i)
                        Next i
                        If n < WKintPrnOptClass(0).iNum Then
                            jj = jj + 1
                            work3(jj) = WKintPrnOptClass(0).iNum - n
                        End If
                        j = 0
                        n = 0
                        ' Deals classes to rows in order, starting a new row once a row holds its
                        ' count. Commas go only between classes of the same row. The loop stops
                        ' when the counts or the rows run out.
                        For i = 1 To WKintPrnOptClass(0).iNum
                            iKC = WKintPrnOptClass(i).iNum
                            WKCLASS(j + 1) = WKCLASS(j + 1) & Str(iKC)
                            n = n + 1
                            If (i < WKintPrnOptClass(0).iNum) And (n < work3(j)) Then
                                WKCLASS(j + 1) = WKCLASS(j + 1) & ","
                            End If
                            If n >= work3(j) Then
                                n = 0
                                j = j + 1
                                If j > jj Or j >= Slen Then Exit For
                            End If
                        Next
                    End If
                Else    '1クラス単位の授業のとき　2006/1/19 UP 　　Fit  0  InEx  0 について
                    ' One list shared by all rows, with the separator set by the option.
                    ' Option1(0) uses "-" throughout. Options 3, 4 and 6 use ",". Options 1 and 5
                    ' join pairs with "-" and separate pairs with ",", so classes 1 to 4 give " 1-
                    ' 2, 3- 4". Option1(2) does the same in threes.
                    strClass = ""
                    For i = 1 To WKintPrnOptClass(0).iNum
                        iKC = WKintPrnOptClass(i).iNum
                        If strClass = "" Then
                            strClass = Str(iKC)
                        Else
                            If Option1(0).Checked = True Then
                                strClass = strClass & "-" & Str(iKC)
                            ElseIf Option1(3).Checked = True Or Option1(6).Checked = True Then
                                strClass = strClass & "," & Str(iKC)
                            ElseIf Option1(1).Checked = True Or Option1(5).Checked = True Then
                                If i Mod 2 = 1 Then
                                    strClass = strClass & "," & Str(iKC)
                                Else
                                    strClass = strClass & "-" & Str(iKC)
                                End If
                            ElseIf Option1(2).Checked = True Then
                                If i Mod 3 = 1 Then
                                    strClass = strClass & "," & Str(iKC)
                                Else
                                    strClass = strClass & "-" & Str(iKC)
                                End If
                            ElseIf Option1(4).Checked = True Then '単独   2020/11/03
                                strClass = strClass & "," & Str(iKC)
                            End If
                        End If
                    Next i
                    For i = 1 To Slen
                        WKCLASS(i) = strClass
                    Next i
                End If
                For i = 1 To Slen
                    frmSetteiWZ2.grdJyu.RowCount = frmSetteiWZ2.grdJyu.RowCount + 1
                    ' r points at the row just before the grid's last row, which is the one this
                    ' pass fills.
                    r = frmSetteiWZ2.grdJyu.RowCount - 2
                    ' Rows beyond the teacher count reuse the last teacher; lessons are handled
                    ' the same way below.
                    If i > WKintPrnOptTeach(0).iNum Then
                        j = WKintPrnOptTeach(WKintPrnOptTeach(0).iNum).iNum
                    Else
                        j = WKintPrnOptTeach(i).iNum
                    End If
                    iKC2 = j
                    frmSetteiWZ2.grdJyu.Item(3, r).Value = Str(iKC2)
                    frmSetteiWZ2.grdJyu.Item(2, r).Value = Trim(Teach(iKC2).strName)
                    frmSetteiWZ2.grdJyu.Item(2, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    If i > WKintPrnOptLesson(0).iNum Then
                        j = WKintPrnOptLesson(WKintPrnOptLesson(0).iNum).iNum
                    Else
                        j = WKintPrnOptLesson(i).iNum
                    End If
                    iKC3 = j


                    frmSetteiWZ2.grdJyu.Item(1, r).Value = Str(iKC3)
                    frmSetteiWZ2.grdJyu.Item(0, r).Value = Trim(Lesson(iKC3).strName)
                    frmSetteiWZ2.grdJyu.Item(0, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

                    ' Units come from the lesson's own gintKTANI, or from MaxLtime when the counts
                    ' differ. Option1(6) multiplies by the lesson count, so two 3-unit lessons
                    ' give " 6".
                    If fMaxLtime = 0 Then
                        If Option1(6).Checked = True Then
                            frmSetteiWZ2.grdJyu.Item(4, r).Value = Str(gintKTANI(iKC3) * WKintPrnOptLesson(0).iNum)
                        Else
                            frmSetteiWZ2.grdJyu.Item(4, r).Value = Str(gintKTANI(iKC3))
                        End If
                    Else    '2005/07/12
                        If Option1(6).Checked = True Then
                            frmSetteiWZ2.grdJyu.Item(4, r).Value = Str(MaxLtime * WKintPrnOptLesson(0).iNum)
                        Else
                            frmSetteiWZ2.grdJyu.Item(4, r).Value = Str(MaxLtime)
                        End If
                    End If
                    ' Val skips the leading space that Str adds. ② is appended only to values of 2
                    ' or more, and ③ only to values of 3 or more.
                    If Option2(1).Checked = True And Val(frmSetteiWZ2.grdJyu.Item(4, r).Value) >= 2 Then
                        frmSetteiWZ2.grdJyu.Item(4, r).Value = frmSetteiWZ2.grdJyu.Item(4, r).Value & "②"
                    ElseIf Option2(2).Checked = True And Val(frmSetteiWZ2.grdJyu.Item(4, r).Value) >= 3 Then
                        frmSetteiWZ2.grdJyu.Item(4, r).Value = frmSetteiWZ2.grdJyu.Item(4, r).Value & "③"
                    End If
                    frmSetteiWZ2.grdJyu.Item(4, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

                    frmSetteiWZ2.grdJyu.Item(5, r).Value = gstrKJNAME
                    frmSetteiWZ2.TextName.Text = gstrKJNAME
                    frmSetteiWZ2.grdJyu.Item(6, r).Value = Str(k)
                    frmSetteiWZ2.grdJyu.Item(7, r).Value = Trim(WKCLASS(i))
                    frmSetteiWZ2.grdJyu.Item(7, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    frmSetteiWZ2.grdJyu.Item(8, r).Value = Trim(Lesson(iKC3).strName)
                    frmSetteiWZ2.grdJyu.Item(8, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

                    ' Adjusted only when the view is already scrolled past row 3 and rows remain
                    ' below the first shown row.
                    If frmSetteiWZ2.grdJyu.FirstDisplayedScrollingRowIndex > 3 And frmSetteiWZ2.grdJyu.RowCount > (frmSetteiWZ2.grdJyu.FirstDisplayedScrollingRowIndex + 1) Then
                        '新規行を追加するとスクロールしてしまう
                        frmSetteiWZ2.grdJyu.FirstDisplayedScrollingRowIndex = frmSetteiWZ2.grdJyu.FirstDisplayedScrollingRowIndex + 1
                    End If
                Next i
            End If
            ' This refresh runs after cancel as well as after finish.
            Call frmSetteiWZ2.sUpdateKantanN()
            Call frmSetteiWZ2.frmSetteiWZ2_Paint(frmSetteiWZ2)
            mdi2019.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the button becoming checked; a button with no Tag is ignored. Option 4 clears
    ''' the name. Every other option asks for a name, offering the current one as the default, and
    ''' the frame title shows any name given.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_6.CheckedChanged, _Option1_5.CheckedChanged, _Option1_4.CheckedChanged, _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged, _Option1_3.CheckedChanged
        Dim Index As Integer

        If eventSender.Checked Then
            If eventSender.tag Is Nothing Then
                Exit Sub
            End If
            Index = eventSender.Tag
            If Index = 4 Then
                '選択科目時標準単位数選択新規入れた場合 1998/12/20
                gstrKJNAME = ""
            Else
                gstrKJNAME = InputBox("選択・合同・展開・ＴＴ授業名を入力してください", "入力", gstrKJNAME)
                gstrKJNAME = Trim(gstrKJNAME)
            End If
            Frame2.Text = ""
            If gstrKJNAME <> "" Then
                Frame2.Text = "選択・合同・展開・ＴＴ授業名：" & gstrKJNAME
            End If

            ' For Option1(6), the Option2 choice is set from the lesson count: 1 or fewer picks 0,
            ' 2 picks 1 and 3 picks 2. Larger counts leave it unchanged.
            If _Option1_6.Checked Then
                If WKintPrnOptLesson(0).iNum <= 1 Then
                    _Option2_0.Checked = True
                ElseIf WKintPrnOptLesson(0).iNum = 2 Then
                    _Option2_1.Checked = True
                ElseIf WKintPrnOptLesson(0).iNum = 3 Then
                    _Option2_2.Checked = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The static flag blocks nested entry. Entering an empty box checks its class, which assigns
    ''' it the next number. Clearing AcceptButton and CancelButton lets Enter and Esc reach KeyPress
    ''' instead of pressing finish or cancel; Leave restores them.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer
        Index = eventSender.Tag
        Static InEnter As Boolean
        If InEnter Then Exit Sub
        InEnter = True
        If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        AcceptButton = Nothing
        CancelButton = Nothing
        Call Text_Sel(txtSenPrin(Index))

        InEnter = False
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Enter applies the typed number through Leave and moves focus to the finish button. Esc first
    ''' restores the stored number, so Leave leaves the order unchanged. Zeroing KeyAscii marks the
    ''' key handled, so the box never receives it.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        Select Case KeyAscii
            Case 13
                KeyAscii = 0
                Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
                Call comSenPrn1(0).Focus()
            Case 27
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
                KeyAscii = 0
                Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
                Call comSenPrn1(0).Focus()
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' The box is converted to half-width first. An empty box unchecks the class. Otherwise values
    ''' below 1 revert to the stored number and values above intTjunMax are clamped: with intTjunMax
    ''' 4, typing 9 becomes 4. A second call after KeyPress finds the number equal to iJUN, so
    ''' gintSenClassR changes nothing.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static InLeave As Boolean
        If InLeave Then Exit Sub
        InLeave = True
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else

            If Val(txtSenPrin(Index).Text) < 1 Then txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            If Val(txtSenPrin(Index).Text) > intTjunMax Then txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            Call gintSenClassR(Index)
        End If
        AcceptButton = _comSenPrn1_0
        CancelButton = _comSenPrn1_1
        InLeave = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes every control in both arrays, including the designer controls in slot 0.
    ''' </summary>
    Private Sub frmKClassSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Me.txtSenPrin, Sub(tBox As TextBox) tBox.Dispose())
        Array.ForEach(Me.chkSenPrn1, Sub(cBox As CheckBox) cBox.Dispose())
    End Sub

    ''' <summary>
    ''' Repeats the checked-change handling for whichever Option1 button is checked when the form
    ''' appears, so its name prompt and Option2 preset take effect once the form is visible.
    ''' </summary>
    Private Sub frmKClassSEL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        For Each Ordio As RadioButton In Me.Option1
            If Ordio IsNot Nothing AndAlso Ordio.Checked Then
                Option1_CheckedChanged(Ordio, New EventArgs)
            End If
        Next

    End Sub
End Class
