''' <summary>
''' Lets the user choose classes whose lessons are then removed from JUGYO, together with the
''' teacher and lesson selections already held in WKintPrnOptTeach and WKintPrnOptLesson. Load
''' builds one checkbox and one number box per class, lays them out in pages of 20-row columns, and
''' subLblTeach enables only classes that appear in a matching lesson. Checking a class gives it the
''' next order number in gintSenClass, unchecking removes the number and closes the gap, and editing
''' a number box moves that class and shifts the classes in between by one. closetype decides what
''' FormClosing does: the OK button sets 1, which lets FormClosing copy the selection into
''' WKintPrnOptClass and drop the lessons whose class, lesson and teacher are all flagged, while the
''' other paths only refresh frmJyugyo or cancel the close.
''' </summary>
Friend Class frmJClassDSEL
	Inherits System.Windows.Forms.Form

    Public chkSenPrn1() As CheckBox
    Public comSenPrn1() As Button
    Public txtSenPrin() As TextBox

    ''' <summary>
    ''' How FormClosing treats a close: 1 deletes the selected lessons, 2 (the default, also used
    ''' for a direct window close) only refreshes the lesson window, and 3 cancels the close once
    ''' and falls back to 2.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim WidthMax As Integer
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    ''' <summary>
    ''' Classes per page, which is 20 rows times PageLow columns; class i sits on page
    ''' Int((i-1)/PagePer)+1.
    ''' </summary>
    Dim PagePer As Integer
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order number handed out so far. A newly checked class gets intTjunMax+1, and typed
    ''' numbers are clamped to it.
    ''' </summary>
    Dim intTjunMax As Integer
    Dim kaigiCC As Integer
    Dim kaigiRR As Integer
    ''' <summary>
    ''' Fills LblTeach with the chosen teacher names and then the chosen lesson names, each followed
    ''' by "、". It also enables the checkbox and number box of each class found in a JUGYO entry
    ''' whose teacher index equals a selected teacher position and whose lesson is selected.
    ''' </summary>
    Private Sub subLblTeach()
        Dim i As Integer
        Dim NG As Integer
        Dim UBD As Integer
        LblTeach.Text = " "
        UBD = gintTeach
        For i = 1 To UBD
            If WKintPrnOptTeach(i).iNum > 0 Then
                LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(i).iNum).strName) & "、"
                For NG = 1 To gintJyugyo
                    If JUGYO(NG).CRLT.intT = i Then
                        If JUGYO(NG).CRLT.intL > 0 And JUGYO(NG).CRLT.intL <= gintLesson Then
                            If WKintPrnOptLesson(JUGYO(NG).CRLT.intL).iNum > 0 Then
                                ' The lesson and class indexes are range-checked before they index
                                ' WKintPrnOptLesson and the control arrays, so entries holding 0
                                ' or an out-of-range value are skipped.
                                If JUGYO(NG).CRLT.intC > 0 And JUGYO(NG).CRLT.intC <= gintClass Then
                                    chkSenPrn1(JUGYO(NG).CRLT.intC).Enabled = True
                                    txtSenPrin(JUGYO(NG).CRLT.intC).Enabled = True
                                End If
                            End If
                        End If
                    End If
                Next NG
            End If
        Next i
        UBD = gintLesson
        For i = 1 To UBD
            If WKintPrnOptLesson(i).iNum > 0 Then
                ' The entry at the position stored in WKintPrnOptLesson(0).iNum gets no trailing
                ' "、".
                If i <> WKintPrnOptLesson(0).iNum Then
                    LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(i).iNum).strName) & "、"
                Else
                    LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(i).iNum).strName)
                End If
            End If
        Next i
        Exit Sub
    End Sub
    ''' <summary>
    ''' Moves class iTD from its stored number to the number typed in its box and shifts the
    ''' selected classes in between by one. Example: with numbers A=1, B=2, C=3, D=4 and D's box set
    ''' to 2, iT=2 and iS=4, so B and C become 3 and 4 and D becomes 2. Moving a class later works
    ''' the same with the shift reversed, and an unchanged number does nothing.
    ''' </summary>
    Private Sub gintSenClassR(ByVal iTD As Integer)
        Dim i As Integer
        Dim iT As Integer
        Dim [iS] As Integer
        If gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            iT = Val(txtSenPrin(iTD).Text)
            [iS] = gintSenClass(iTD).iJUN
            For i = 1 To gintClass
                If gintSenClass(i).FLG = 1 Then
                    ' The moving class itself holds iS, which lies outside this half-open range,
                    ' so it is not shifted.
                    If gintSenClass(i).iJUN >= iT And gintSenClass(i).iJUN < [iS] Then
                        gintSenClass(i).iJUN = gintSenClass(i).iJUN + 1
                        txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            gintSenClass(iTD).iJUN = iT
        ElseIf gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            iT = gintSenClass(iTD).iJUN
            [iS] = Val(txtSenPrin(iTD).Text)
            For i = 1 To gintClass
                If gintSenClass(i).FLG = 1 Then
                    If gintSenClass(i).iJUN > iT And gintSenClass(i).iJUN <= [iS] Then
                        gintSenClass(i).iJUN = gintSenClass(i).iJUN - 1
                        txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
                    End If
                End If
            Next i
            gintSenClass(iTD).iJUN = [iS]
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears class iTD's number and flag and lowers by one each class numbered at or above the
    ''' removed number. It then recomputes intTjunMax as the largest remaining number. Example: with
    ''' numbers 1, 2, 3 and the 2 removed, the 3 becomes 2 and intTjunMax becomes 2.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim i As Integer
        Dim iT As Integer
        Dim iMax As Integer
        iT = gintSenClass(iTD).iJUN
        gintSenClass(iTD).iJUN = 0
        gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        iMax = 0
        For i = 1 To gintClass
            If iT <= gintSenClass(i).iJUN Then
                gintSenClass(i).iJUN = gintSenClass(i).iJUN - 1
                txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
            End If
            If gintSenClass(i).iJUN > iMax Then
                iMax = gintSenClass(i).iJUN
            End If
        Next i
        intTjunMax = iMax
        Exit Sub
    End Sub
    ''' <summary>
    ''' Attached to every checkbox at load. Tag carries the class number, and slot 0 is not a class,
    ''' so it is ignored. Checking keeps an existing number or appends intTjunMax+1, and unchecking
    ''' goes through gintSenClassD.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = 0
        Dim slaseLS As Integer
        Index = eventSender.Tag
        If Index = 0 Then
            Exit Sub
        End If
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenClass(Index).FLG = 1
            If gintSenClass(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenClass(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            End If
        Else
            Call gintSenClassD(Index)
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Items after index 1 are grade names. Choosing one asks for confirmation and then checks each
    ''' class whose strZoku1 equals it, which fires the checkbox handler and numbers those classes.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim i As Integer
        ' The value stays 2 unless OK is pressed, becomes 0 on OK and 1 once a class matches, so
        ' the not-found message appears only after OK with no match.
        Dim matchResult As Integer = 2
        ' Load disables Combo2 while filling it, so setting SelectedIndex there does not open the
        ' prompt.
        If Not Combo2.Enabled Then Exit Sub
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    matchResult = 0
                    For i = 1 To gintClass
                        If Trim(Class_Renamed(i).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                            matchResult = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If
        If matchResult = 0 Then
            MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9g.htm")
    End Sub

    ''' <summary>
    ''' The button index comes from Tag: 0 is OK, 1 finishes without deleting, 2 checks all enabled
    ''' classes, 3 unchecks all, and 4 shows the next page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer
        Dim checkedCount As Integer
        Dim iJ As Integer
        Index = eventSender.Tag
        Select Case Index
            Case 0
                checkedCount = 0
                For iJ = 1 To gintClass
                    If chkSenPrn1(iJ).CheckState = System.Windows.Forms.CheckState.Checked Then
                        checkedCount = checkedCount + 1
                    End If
                Next iJ
                ' OK is refused when no class is checked; FormClosing repeats this check.
                If checkedCount = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()
            Case 1
                Select Case MsgBox("授業の削除を終わりますか", MsgBoxStyle.YesNo, "授業の削除")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        ' The form stays open, and the next close attempt is cancelled once and
                        ' resets closetype to 2.
                        closetype = 3
                End Select
            Case 2
                For iJ = 1 To gintClass
                    ' Only enabled classes are checked, so this button does not number classes
                    ' left disabled by subLblTeach; unchecking below covers every class.
                    If chkSenPrn1(iJ).Enabled Then chkSenPrn1(iJ).CheckState = System.Windows.Forms.CheckState.Checked
                Next iJ
            Case 3
                For iJ = 1 To gintClass
                    chkSenPrn1(iJ).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next iJ

            Case 4
                ' Hides the current page, advances the page with wraparound to 1 after PageMax,
                ' then shows the new page. Example: with PagePer 100 and 130 classes, page 2 holds
                ' 101 to 130 and the loop stops at gintClass.
                For iJ = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If iJ > gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(iJ).Visible = False
                    txtSenPrin(iJ).Visible = False
                Next iJ

                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If

                For iJ = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If iJ > gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(iJ).Visible = True
                    txtSenPrin(iJ).Visible = True
                Next iJ
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds the control arrays so that index i matches class i, sizes the form, works out paging,
    ''' lays out and initialises each class control from gintSenClass, then wires the shared
    ''' handlers and fills LblTeach.
    ''' </summary>
    Private Sub frmJClassDSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim L As Integer
        Dim i As Integer
        ReDim chkSenPrn1(-1)
        comSenPrn1 = New Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        ReDim txtSenPrin(-1)
        CntMake.CheckBoxARM(chkSenPrn1, gintClass)
        CntMake.TextBoxARM(txtSenPrin, gintClass)

        ' Slot 0 holds the designer controls, so class numbers index the arrays directly and
        ' txtSenPrin(0) serves as the width template.
        chkSenPrn1.SetValue(_chkSenPrn1_0, 0)
        txtSenPrin.SetValue(_txtSenPrin_0, 0)
        intTjunMax = 0

        ReDim gintSenClass(gintClass + 1)

        comSenPrn1(5).Visible = False
        Combo2.Enabled = False
        sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Select Case gintPrnBANGO
            Case 1 '授業表
            Case 4

            Case 7
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case Else
        End Select
        ' From here on, any runtime error is skipped and execution resumes at the next statement.
        On Error Resume Next

        ' Sizes here mix twips and pixels. Multiplying by 15 or by 0.0666… (1/15) converts between
        ' them, and GSngSysFntHRatio scales for the system font.
        Me.Width = 6667
        If 15 * Me.Width > 15 * mdi2019.Width Then
            Me.Width = 0.06666666666666667 * (15 * mdi2019.Width - 300! / GSngSysFntHRatio)
        End If
        WidthMax = 15 * Me.Width
        If gintClass > 16 Then
            Me.Width = 0.06666666666666667 * ((Int(gintClass / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio
            Me.Height = 493.3333333333333 / GSngSysFntHRatio
        Else
            Me.Width = 577.8666666666667 / GSngSysFntHRatio
            Me.Height = 386.6666666666667 / GSngSysFntHRatio
        End If

        If 15 * Me.Width >= WidthMax Then
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int(gintClass / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If


        If 15 * Me.Width < 8668! / GSngSysFntHRatio Then
            Me.Width = 577.8666666666667 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        ' Columns are 1700 twips wide after a 1668-twip margin, with 20 classes per column.
        ' Example: WidthMax 8668 gives PageLow Int(7000/1700)+1 = 5 and PagePer 100, and 130
        ' classes then give PageMax Int(129/100)+1 = 2.
        PageLow = Int((WidthMax - 1668) / 1700) + 1
        PagePer = PageLow * 20
        PageMax = Int((gintClass - 1) / PagePer) + 1
        PageNow = 1
        ' The next-page button appears only when more than one page is needed.
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 0.06666666666666667 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        For i = 1 To gintClass
            If gintCColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(i).lngColor)
            End If
            ' The row is the position within the page modulo 20, and the column is that position
            ' divided by 20. Example: i=23 with PagePer 100 gives row 3, top (3*280+1000)/15, and
            ' column 2, left (2*1700-1000)/15 = 160, before font scaling.
            chkSenPrn1(i).Top = 0.06666666666666667 * (((i - 1) Mod PagePer Mod 20 + 1) * 280 + 1000) / GSngSysFntHRatio
            chkSenPrn1(i).Left = 0.06666666666666667 * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio
            chkSenPrn1(i).Text = Trim(Class_Renamed(i).strName)
            chkSenPrn1(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            ' Every class starts disabled; subLblTeach later enables those that have a matching
            ' lesson.
            chkSenPrn1(i).Enabled = False
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = 13

            ' Names of 6 or more characters get a tooltip and a font 2 points smaller, and names
            ' of 9 or more shrink by a further 1.5.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Class_Renamed(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5!)
                End If
            End If

            txtSenPrin(i).Width = txtSenPrin(0).Width
            txtSenPrin(i).Top = 0.06666666666666667 * (((i - 1) Mod PagePer Mod 20 + 1) * 280 + 1000) / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).Enabled = False
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 13

            ' A stored number in 1..gintClass keeps the class selected, and anything else clears
            ' it. FLG 0 or 1 maps directly onto Unchecked or Checked.
            If gintSenClass(i).iJUN > 0 And gintSenClass(i).iJUN <= gintClass Then
                txtSenPrin(i).Text = Trim(Str(gintSenClass(i).iJUN))
                gintSenClass(i).FLG = 1
            Else
                gintSenClass(i).iJUN = 0
                gintSenClass(i).FLG = 0
                txtSenPrin(i).Text = ""
            End If
            chkSenPrn1(i).CheckState = gintSenClass(i).FLG
        Next i

        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)

        ' Handlers are attached only after the initial check states are set, so loading does not
        ' assign or release numbers.
        Call ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)

        Call ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Call ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Call ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        i = 1

        LblTeach.Text = " "
        subLblTeach()

        ' Reset after setup, so numbering for newly checked classes starts again at 1.
        intTjunMax = 0

    End Sub

    ''' <summary>
    ''' Copies the checkbox states into gintSenClass FLG, then acts on closetype. Deletion is
    ''' reached only with closetype 1, at least one checked class and an OK answer. The other paths
    ''' re-enable mdi2019 and refresh frmJyugyo, or cancel the close.
    ''' </summary>
    Private Sub frmJClassDSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim KEY As Integer
        Dim m As Integer
        Dim iJ As Integer
        Dim iD As Integer

        KEY = 0
        m = 0
        For iJ = 1 To gintClass
            If chkSenPrn1(iJ).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintSenClass(iJ).FLG = 1
                m = m + 1
            Else
                gintSenClass(iJ).FLG = 0
            End If
        Next iJ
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
        If m = 0 Then
            MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If

        If MsgBoxResult.Cancel = MsgBox("指定された条件の授業を削除します", MsgBoxStyle.OkCancel, "授業の削除") Then
            mdi2019.Enabled = True
            frmJyugyo.grdJyu_ALL()
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            Exit Sub
        End If

        ' WKintPrnOptClass mirrors gintSenClass for numbered classes, with iNum set to the class
        ' index. Slot 0 carries intTjunMax, and intTjunMaxMAX keeps the largest value seen.
        ReDim WKintPrnOptClass(gintClass + 1)
        For iJ = 1 To gintClass
            If gintSenClass(iJ).iJUN > 0 Then
                WKintPrnOptClass(iJ) = gintSenClass(iJ).Clones()
                WKintPrnOptClass(iJ).iNum = iJ
            Else
                WKintPrnOptClass(iJ).FLG = 0
                WKintPrnOptClass(iJ).iNum = 0
            End If
        Next iJ
        If intTjunMax > intTjunMaxMAX Then
            intTjunMaxMAX = intTjunMax
        End If
        WKintPrnOptClass(0).iNum = intTjunMax

        ' The counters and gintUpdateFlg are updated, and sItteJ(0) runs, before JUGYO is changed.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0)
        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""
        iD = 0
        For iJ = 1 To gintJyugyo
            ' A lesson is removed only when its class, lesson and teacher are all flagged. Removal
            ' shifts each later entry down one slot and lowers gintJyugyo. iJ is stepped back so
            ' the entry moved into slot iJ is tested next, and removing the final entry ends the
            ' loop.
            If WKintPrnOptClass(JUGYO(iJ).CRLT.intC).FLG = 1 And WKintPrnOptLesson(JUGYO(iJ).CRLT.intL).FLG = 1 And WKintPrnOptTeach(JUGYO(iJ).CRLT.intT).FLG = 1 Then
                KEY = 1
                If iJ < gintJyugyo Then
                    For iD = iJ + 1 To gintJyugyo
                        JUGYO(iD - 1) = tJYUGYOClones(JUGYO(iD))
                    Next iD
                End If
                If iJ < gintJyugyo Then
                    gintJyugyo = gintJyugyo - 1
                    iJ = iJ - 1
                Else
                    gintJyugyo = gintJyugyo - 1
                    Exit For
                End If
            End If
        Next iJ
        ' The grid is resized to the new lesson count and the windows are refreshed before mdi2019
        ' is re-enabled.
        frmJyugyo.grdJyu.RowCount = (gintJyugyo + 1)
        frmJyugyo.grdJyu.RowCount = frmJyugyo.grdJyu.RowCount + 1
        frmJyugyo.grdJyu_ALL()
        Call sJSSETALL(False)
        Call sfrmPaintALL()
        mdi2019.Enabled = True

        If KEY = 0 Then
            MsgBox("指定された条件を満たす授業が見つかりませんでした", MsgBoxStyle.OkOnly, "授業削除")
        End If
    End Sub

    ''' <summary>
    ''' bActive blocks re-entry while the checkbox change runs, and entering an empty box checks its
    ''' class so it receives the next number. AcceptButton and CancelButton are cleared so Enter and
    ''' Esc reach txtSenPrin_KeyPress; txtSenPrin_Leave restores them.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static bActive As Boolean
        Dim Index As Integer = 0
        Dim slaseLS As Integer
        Index = eventSender.Tag
        If bActive Then
            Exit Sub
        End If
        bActive = True
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Text_Sel(txtSenPrin(Index))
        bActive = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Enter commits the box through txtSenPrin_Leave and moves focus to OK, and Esc first restores
    ''' the stored number. KeyAscii 0 marks the key handled so no character is typed. The real Leave
    ''' that follows finds the text equal to the stored number, so gintSenClassR then does nothing.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 13 Then '  enter キー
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
    ''' <summary>
    ''' bFromActive blocks re-entry from focus changes caused by the checkbox update.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static bFromActive As Boolean
        Dim Index As Integer = 0
        Dim slaseLS As Integer
        Index = eventSender.Tag
        If bFromActive Then
            Exit Sub
        End If
        bFromActive = True
        ' Full-width characters are converted to half-width so Val can read digits typed in full
        ' width.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, Microsoft.VisualBasic.VbStrConv.Narrow, 0)
        ' An emptied box deselects its class, which releases the class number through
        ' gintSenClassD.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Out-of-range input is clamped before reordering: above intTjunMax it becomes
            ' intTjunMax, and below 1 it reverts to the stored number. Example: with intTjunMax 3,
            ' typing 7 gives 3.
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenClass(Index).iJUN))
            End If

            Call gintSenClassR(Index)
        End If

        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)
        bFromActive = False
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Private Sub frmJClassDSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Both arrays are disposed in full, slot 0 included, so nothing may use these controls
        ' after the form closes.
        Array.ForEach(Me.chkSenPrn1, Sub(cbox) cbox.Dispose())

        Array.ForEach(Me.txtSenPrin, Sub(tbox) tbox.Dispose())

    End Sub
End Class
