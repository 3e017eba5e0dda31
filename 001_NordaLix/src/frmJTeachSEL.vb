''' <summary>
''' Lets the user pick teachers by checkbox and give each picked teacher an order number, shown in
''' the text box beside its checkbox, then hands that ordered selection to the next
''' lesson-registration step. Checking a box appends the teacher at the next number, unchecking
''' removes it and closes the gap, and typing a number moves the teacher there and shifts the others
''' between. Load and frmJTeachSEL_Paint share the paging fields (LowPer, PagePer, PageMax, PageNow)
''' to lay the controls out in pages of columns, which the "next" button steps through. closetype,
''' set by the OK and Cancel buttons, tells FormClosing whether to commit the selection, discard it
''' or stay open.
''' </summary>
Friend Class frmJTeachSEL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only slots 7, 10 and 13 hold buttons, so a font ratio can be used directly as the index.
    ''' </summary>
    Public Option4() As RadioButton
	Public chkSenPrn1() As CheckBox
	Public comSenPrn1() As Button
    Public txtSenPrin() As TextBox
    ''' <summary>
    ''' 1 means commit on close, 2 means discard, and -1 makes the next FormClosing cancel itself
    ''' once and reset the value to 2.
    ''' </summary>
    Dim closetype As Integer = 2
	''' <summary>
	''' Usable form width in the layout's units (15 times the form width), recomputed whenever the
	''' form is resized.
	''' </summary>
	Dim WidthMax As Integer '2000/01/28
	''' <summary>
	''' Number of teachers per page, which is PageLow columns times LowPer rows.
	''' </summary>
	Dim PagePer As Integer
	Dim PageMax As Integer
	Dim PageLow As Integer '2000/02/23
	Dim PageNow As Integer '2000/02/23
	''' <summary>
	''' Rows per column, 20 + 2 * (10 - font ratio): a ratio of 7 gives 26 rows, 10 gives 20 and 13
	''' gives 14.
	''' </summary>
	Dim LowPer As Integer '2000/07/18
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order number handed out so far; a newly checked teacher gets this value plus one.
    ''' </summary>
    Dim intTjunMax As Integer
    ''' <summary>
    ''' Moves teacher iTD from its stored number to the one typed in its box and shifts every
    ''' flagged teacher in between by one, so the numbers stay a gap-free sequence. For example,
    ''' moving 5 to 2 raises the teachers numbered 2, 3 and 4 to 3, 4 and 5, while moving 2 to 5
    ''' lowers 3, 4 and 5 to 2, 3 and 4. The moved teacher is left out of the shift because its own
    ''' number falls outside the half-open range. Equal numbers change nothing.
    ''' </summary>
    Private Sub gintSenTeachR(ByVal iTD As Integer)
        Dim iTD1, iTD2, m As Integer
        If prin.gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            iTD1 = CInt(Val(txtSenPrin(iTD).Text))
            iTD2 = prin.gintSenTeach(iTD).iJUN
            For m = 1 To gintTeach
                If prin.gintSenTeach(m).FLG = 1 Then
                    If prin.gintSenTeach(m).iJUN >= iTD1 And prin.gintSenTeach(m).iJUN < iTD2 Then
                        prin.gintSenTeach(m).iJUN = prin.gintSenTeach(m).iJUN + 1
                        txtSenPrin(m).Text = Trim(Str(prin.gintSenTeach(m).iJUN))
                    End If
                End If
            Next
            prin.gintSenTeach(iTD).iJUN = iTD1
        ElseIf prin.gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            iTD1 = prin.gintSenTeach(iTD).iJUN
            iTD2 = CInt(Val(txtSenPrin(iTD).Text))
            For m = 1 To gintTeach
                If prin.gintSenTeach(m).FLG = 1 Then
                    If prin.gintSenTeach(m).iJUN > iTD1 And prin.gintSenTeach(m).iJUN <= iTD2 Then
                        prin.gintSenTeach(m).iJUN = prin.gintSenTeach(m).iJUN - 1
                        txtSenPrin(m).Text = Trim(Str(prin.gintSenTeach(m).iJUN))
                    End If
                End If
            Next
            prin.gintSenTeach(iTD).iJUN = iTD2
        End If
    End Sub
    ''' <summary>
    ''' Takes teacher iTD out of the order. Every entry whose number is at least the removed one
    ''' drops by one, and intTjunMax becomes the highest number left, so removing 2 from 1, 2, 3
    ''' leaves 1, 2 with a maximum of 2.
    ''' </summary>
    Private Sub gintSenTeachD(ByVal iTD As Integer)
        Dim i, iTD1, m As Integer
        iTD1 = prin.gintSenTeach(iTD).iJUN
        prin.gintSenTeach(iTD).iJUN = 0
        prin.gintSenTeach(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        m = 0
        For i = 1 To gintTeach
            If iTD1 <= prin.gintSenTeach(i).iJUN Then
                prin.gintSenTeach(i).iJUN = prin.gintSenTeach(i).iJUN - 1
                txtSenPrin(i).Text = Trim(Str(prin.gintSenTeach(i).iJUN))
            End If
            If m < prin.gintSenTeach(i).iJUN Then
                m = prin.gintSenTeach(i).iJUN
            End If
        Next i
        intTjunMax = m
    End Sub
    ''' <summary>
    ''' Index 0 is the designer template control, so it is ignored. Checking a teacher keeps its
    ''' earlier number if it has one and otherwise appends it at intTjunMax + 1, so teachers checked
    ''' one after another get 1, 2, 3 and so on. Unchecking removes the teacher through
    ''' gintSenTeachD.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        If Index = 0 Then Exit Sub

        If chkSenPrn1(Index).CheckState = 1 Then
            prin.gintSenTeach(Index).FLG = 1
            If prin.gintSenTeach(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintSenTeach(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                prin.gintSenTeach(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(prin.gintSenTeach(Index).iJUN))
            End If
        Else
            gintSenTeachD(Index)
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Checks every teacher whose strZoku2 contains the chosen item, compared case-insensitively.
    ''' Each check fires chkSenPrn1_CheckStateChanged, which numbers the teacher. Items 0 and 1 are
    ''' skipped because item 1 is the prompt label added in Load.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim intTD1, intRES As Integer

        ' Load disables the combo while it fills it and sets SelectedIndex, so no confirmation
        ' prompt appears during setup.
        If Combo1.Enabled = False Then Exit Sub
        intRES = 2
        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
                Case MsgBoxResult.Ok
                    intRES = 0
                    For intTD1 = 1 To gintTeach
                        If InStr(1, Teach(intTD1).strZoku2, Trim(CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intTD1).CheckState = 1
                            intRES = 1
                        End If
                    Next
                Case MsgBoxResult.Cancel
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Works like the Combo1 handler but matches against strZoku1.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim intTD1, intRES As Integer
        If Combo2.Enabled = False Then Exit Sub
        intRES = 2

        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok
                    intRES = 0
                    For intTD1 = 1 To gintTeach
                        If InStr(1, Teach(intTD1).strZoku1, Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intTD1).CheckState = 1
                            intRES = 1
                        End If
                    Next
                Case MsgBoxResult.Cancel
            End Select
        End If
        ' intRES is still 0 only when the user confirmed and no teacher matched, so this message
        ' appears only in that case.
        If intRES = 0 Then
            MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If
    End Sub

    ''' <summary>
    ''' Works like the Combo1 handler but matches against strZoku4.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        Dim intTD1, intRES As Integer

        If Combo3.Enabled = False Then Exit Sub
        intRES = 2
        If Combo3.SelectedIndex > 1 Then
            Select Case MsgBox(CMBGetItemString(Combo3, Combo3.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "校務ほかの指定")
                Case MsgBoxResult.Ok
                    intRES = 0
                    For intTD1 = 1 To gintTeach
                        If InStr(1, Teach(intTD1).strZoku4, Trim(CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intTD1).CheckState = 1
                            intRES = 1
                        End If
                    Next
                Case MsgBoxResult.Cancel
            End Select
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")
    End Sub

	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Dim strX1, strX2 As String
		Dim i, intHit As Integer
        ' The Static flag stops a second run from starting while DoEvents or the input box lets
        ' another click through.
        Static isRunning As Boolean '2012/02/09
        If isRunning = True Then Exit Sub
        isRunning = True

        ' Under Resume Next, an error inside the search does not stop the handler from reaching
        ' the reset of isRunning.
        On Error Resume Next
        If gintTeach > 0 Then
            intHit = 0
            strX1 = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索")
            If strX1 <> "" Then
                For i = 1 To gintTeach
                    strX2 = Trim(Teach(i).strName)
                    ' Substring match on the trimmed name. Each box this checks is numbered
                    ' through the CheckStateChanged handler.
                    If InStr(strX2, Trim(strX1)) <> 0 Then
                        ' 先生名称で見つかった場合
                        intHit = 1
                        chkSenPrn1(i).CheckState = 1
                    End If
                Next
                If intHit = 0 Then
                    MsgBox("[" & strX1 & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
                End If
            End If

        End If
        isRunning = False
        On Error GoTo 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The button's Tag selects the action: 0 OK, 1 Cancel, 2 check all, 3 uncheck all, 4 next
    ''' page. Index 5 has no branch here.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim intPPP, intPP As Integer
        Select Case Index
            Case 0 'OK
                intPPP = 0
                For intPP = 1 To gintTeach
                    If chkSenPrn1(intPP).CheckState = 1 Then
                        intPPP = intPPP + 1
                    End If
                Next
                If intPPP = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                ' More than 32 checked teachers are refused, which matches the cap of 32 that
                ' FormClosing applies to intTjunMax.
                If intPPP > 32 Then
                    MsgBox("選択されている先生の数が多すぎます。一度の授業登録は３０人以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                ' Closing with closetype 1 makes FormClosing commit the selection and open the
                ' lesson-selection form.
                closetype = 1
                Close()
            Case 1 'Cancel
                Select Case MsgBox("授業の登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業の新規登録")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        ' Answering No does not close the form now, but it makes the next close
                        ' attempt cancel once.
                        closetype = -1
                End Select
            Case 2 '全選択
                ' Setting each CheckState fires the CheckStateChanged handler, so checking all
                ' numbers the teachers in index order, and unchecking all removes each teacher's
                ' number.
                For intPP = 1 To gintTeach
                    chkSenPrn1(intPP).CheckState = 1
                Next
            Case 3 '全選択解除
                For intPP = 1 To gintTeach
                    chkSenPrn1(intPP).CheckState = 0
                Next
            Case 4 '次へ
                ' Hides the current page's range and shows the next one, wrapping to page 1 after
                ' PageMax. With PagePer 40 and 90 teachers, page 3 covers 81 to 120, and the loop
                ' stops at 91.
                For intPP = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intPP > gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(intPP).Visible = False
                    txtSenPrin(intPP).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For intPP = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intPP > gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(intPP).Visible = True
                    txtSenPrin(intPP).Visible = True
                Next
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub

	Private Sub frmJTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim intPP As Integer
        ' Creates the control arrays, with slot 0 of the checkbox and text-box arrays pointing at
        ' the designer templates. Later code copies size and font from those templates, scaled by
        ' the font ratio.
        Option4 = New RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
        chkSenPrn1 = New CheckBox() {}
        comSenPrn1 = New Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        txtSenPrin = New TextBox() {}
        intTjunMax = 0
        CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
		chkSenPrn1(0) = _chkSenPrn1_0
        CntMake.TextBoxARM(txtSenPrin, gintTeach)
		txtSenPrin(0) = _txtSenPrin_0
        ' Replaces gintSenTeach with a new array whose upper bound is gintTeach + 1, so teachers
        ' use indexes 1 to gintTeach.
        gintSenTeach = New tprnTBL(gintTeach + 1) {}
		comSenPrn1(5).Visible = False
	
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
        ' Reads the saved font ratio, with 10 as the default. Only 7, 10 and 13 have a radio
        ' button to check.
        gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)
        If gintFontRatioT = 13 Or gintFontRatioT = 10 Or gintFontRatioT = 7 Then Me.Option4(gintFontRatioT).Checked = True
		LowPer = 20 + 2 * (10 - gintFontRatioT)

        Select Case gintPrnBANGO
            Case 4
            Case 1
            Case 7
            ' Only print mode 41 moves the help button and shows the sixth button. Modes 4, 1 and
            ' 7 keep the defaults.
            Case 41
                Me.Command1.Left = 360
                comSenPrn1(5).Visible = True
        End Select

        On Error Resume Next
		'2009.11.28
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
		WidthMax = 15 * Me.Width - 0
		' With more than 16 teachers the width grows with the number of LowPer-row columns.
		' Otherwise a fixed size is used.
		If gintTeach > 16 Then '24
            Me.Width = CInt(0.06666666666666667 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(480.0# / GSngSysFntHRatio)
        Else
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
		End If

        ' If that width would exceed the parent-based maximum, it is clamped to whole columns and
        ' the form is moved to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            '2000/07/18
            Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668 - 0) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
			PageMax = 1
		End If

        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width - 0
	    
        '2000/02/23
        PageLow = Int((WidthMax - 1668 - 0) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        For intPP = 1 To gintTeach
            If gintTColorFlg = 0 Then
                chkSenPrn1(intPP).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(intPP).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(intPP).lngColor)
            End If

            ' The row is the position within the page Mod LowPer, and the column is the position
            ' divided by LowPer. With LowPer 20 and PagePer 40, teacher 23 lands in row 2 and
            ' column 1. At a ratio of 7, CInt(True) = -1 narrows the column step by using LowPer -
            ' 1 as the divisor.
            chkSenPrn1(intPP).Top = CInt(0.06666666666666667 * (CDbl((((intPP - 1) Mod PagePer) Mod LowPer) * (280)) / LowPer * 20 + 0.0# + 750) / GSngSysFntHRatio)
			chkSenPrn1(intPP).Left = CInt(0.06666666666666667 * (Int(((intPP - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CInt((gintFontRatioT = 7))) * 20 + 700) / GSngSysFntHRatio)

            chkSenPrn1(intPP).Text = Trim(Teach(intPP).strName)
            ' Only the controls on the current page are visible.
            chkSenPrn1(intPP).Visible = (Int((intPP - 1) / PagePer) + 1 = PageNow)

            chkSenPrn1(intPP).TabIndex = intPP
            chkSenPrn1(intPP).Height = 13
            '2003/12/23
            txtSenPrin(intPP).Font = CFontSize(txtSenPrin(intPP).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(intPP).Height = CInt(0.06666666666666667 * (15 * txtSenPrin(0).Height * gintFontRatioT / 10))
            txtSenPrin(intPP).Width = CInt(0.06666666666666667 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20))
            '2003/12/23
            chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(intPP).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10))
            ' Not and = yield -1 or 0 here, so the width grows by 50 at ratios 7 and 13 and by a
            ' further 280 at 13. A ratio of 10 adds nothing.
            chkSenPrn1(intPP).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (Not (gintFontRatioT = 10)) * 50 - ((gintFontRatioT = 13)) * 280))

            '2000/07/11
            If Len(Trim(Teach(intPP).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(intPP), Trim(Teach(intPP).strName))
                chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(intPP).Font.SizeInPoints - 2)
                If Len(Trim(Teach(intPP).strName)) >= 9 Then
                    chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(intPP).Font.SizeInPoints - 1.5#)
                End If
            End If

            txtSenPrin(intPP).Top = CInt(0.06666666666666667 * (CDbl((((intPP - 1) Mod PagePer) Mod LowPer) * (280)) / LowPer * 20 + 0.0# + 750) / GSngSysFntHRatio)
            ' The number box sits just left of its checkbox.
            txtSenPrin(intPP).Left = chkSenPrn1(intPP).Left - txtSenPrin(intPP).Width
            txtSenPrin(intPP).Visible = (Int((intPP - 1) / PagePer) + 1 = PageNow)

            txtSenPrin(intPP).TabIndex = intPP

            txtSenPrin(intPP).Height = CInt(15 * gintFontRatioT / 10 / GSngSysFntHRatio)
            ' Only stored numbers from 1 to gintTeach are shown. Any other value is reset to 0 and
            ' the box is left blank.
            If gintSenTeach(intPP).iJUN > 0 And gintSenTeach(intPP).iJUN <= gintTeach Then
                txtSenPrin(intPP).Text = Trim(Str(gintSenTeach(intPP).iJUN))
            Else
                gintSenTeach(intPP).iJUN = 0
                txtSenPrin(intPP).Text = ""
            End If
            ' The CheckStateChanged handler is registered only after this loop, so restoring the
            ' check state here does not renumber anything.
            chkSenPrn1(intPP).CheckState = gintSenTeach(intPP).FLG
		Next intPP
        Controls.AddRange(chkSenPrn1)
        Controls.AddRange(txtSenPrin)
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
	End Sub

	''' <summary>
	''' Repeats Load's size and paging arithmetic after the font ratio changes, keeps PageNow if it
	''' is still within range, and skips repositioning the controls while the form is hidden. It is
	''' called directly from Option4_CheckedChanged, not from a paint event.
	''' </summary>
	Private Sub frmJTeachSEL_Paint(ByVal eventSender As Object)
		Dim intPP As Integer
        Me.SuspendLayout()
        On Error Resume Next

        '2009.11.28
        Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - 300))
		WidthMax = 15 * Me.Width - 0
		If gintTeach > 16 Then '24
            Me.Width = CInt(0.06666666666666667 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(480.0# / GSngSysFntHRatio)
        Else
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
            Me.Height = CInt(5600 / 15 / GSngSysFntHRatio)
		End If

        If 15 * Me.Width >= WidthMax Then
            '2000/07/18
            Me.Width = CInt(0.06666666666666667 * (Int((WidthMax - 1668 - 0) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
			PageMax = 1
		End If

        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = CInt(8300 / 15 / GSngSysFntHRatio)
		End If
		WidthMax = 15 * Me.Width - 0
	    
        '2000/02/23
        PageLow = Int((WidthMax - 1668 - 0) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        If PageNow > PageMax Or PageNow <= 0 Then
            PageNow = 1
        End If
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        ' When hidden, only the form size and paging are updated. The controls keep their old
        ' layout.
        If Not (Me.Visible) Then
            Me.ResumeLayout(True)
            Exit Sub
        End If

        For intPP = 1 To gintTeach
            If gintTColorFlg = 0 Then
                chkSenPrn1(intPP).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(intPP).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(intPP).lngColor)
            End If
            chkSenPrn1(intPP).Top = CInt(0.06666666666666667 * (CDbl((((intPP - 1) Mod PagePer) Mod LowPer) * (280)) / LowPer * 20 + 0.0# + 750) / GSngSysFntHRatio)
			chkSenPrn1(intPP).Left = CInt(0.06666666666666667 * (Int(((intPP - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CInt((gintFontRatioT = 7))) * 20 + 700) / GSngSysFntHRatio)

            chkSenPrn1(intPP).Text = Trim(Teach(intPP).strName)
            chkSenPrn1(intPP).Visible = (Int((intPP - 1) / PagePer) + 1 = PageNow)

            chkSenPrn1(intPP).TabIndex = intPP

            '2003/12/23
            txtSenPrin(intPP).Font = CFontSize(txtSenPrin(intPP).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(intPP).Width = CInt(0.06666666666666667 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20))
            '2003/12/23
            chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(intPP).Height = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10))
            chkSenPrn1(intPP).Width = CInt(0.06666666666666667 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (Not (gintFontRatioT = 10)) * 50 - ((gintFontRatioT = 13)) * 280))

            '2000/07/11
            If Len(Trim(Teach(intPP).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(intPP), Trim(Teach(intPP).strName))
                chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(intPP).Font.SizeInPoints - 2)
                If Len(Trim(Teach(intPP).strName)) >= 9 Then
                    chkSenPrn1(intPP).Font = NFontSize(chkSenPrn1(intPP).Font, chkSenPrn1(intPP).Font.SizeInPoints - 1.5#)
                End If
            End If

            txtSenPrin(intPP).Top = CInt(0.06666666666666667 * (CDbl((((intPP - 1) Mod PagePer) Mod LowPer) * (280)) / LowPer * 20 + 0.0# + 750) / GSngSysFntHRatio)
            txtSenPrin(intPP).Left = chkSenPrn1(intPP).Left - txtSenPrin(intPP).Width
            txtSenPrin(intPP).Visible = (Int((intPP - 1) / PagePer) + 1 = PageNow)

            txtSenPrin(intPP).TabIndex = intPP

            txtSenPrin(intPP).Height = CInt(15 * gintFontRatioT / 10 / GSngSysFntHRatio)
            If gintSenTeach(intPP).iJUN > 0 And gintSenTeach(intPP).iJUN <= gintTeach Then
                txtSenPrin(intPP).Text = Trim(Str(gintSenTeach(intPP).iJUN))
            Else
                gintSenTeach(intPP).iJUN = 0
                txtSenPrin(intPP).Text = ""
            End If
            chkSenPrn1(intPP).CheckState = gintSenTeach(intPP).FLG
        Next intPP

        Me.ResumeLayout(True)
    End Sub
	
    ''' <summary>
    ''' Copies the check states into gintSenTeach.FLG before acting on closetype, so both the
    ''' discard path and the commit path see the final selection.
    ''' </summary>
    Private Sub frmJTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intTD, intTD1, intTD3 As Integer
        ' A refused cancel keeps the form open and restores the default of discard.
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        intTD3 = 0
        For intTD1 = 1 To gintTeach
            If chkSenPrn1(intTD1).CheckState = 1 Then
                gintSenTeach(intTD1).FLG = 1
                intTD3 = intTD3 + 1
            Else
                gintSenTeach(intTD1).FLG = 0
            End If
        Next
        ' Discard path: the parent form is repainted and the MDI window is enabled again.
        If closetype = 2 Then
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            mdi2019.Enabled = True
        Else
            If intTD3 = 0 Then
                MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                Exit Sub
            End If
            ' Builds WKintPrnOptTeach indexed by order number. Slot k holds a clone of the teacher
            ' numbered k, with iNum set to that teacher's index, and slot 0's iNum holds the
            ' count. If teacher 5 is numbered 1 and teacher 2 is numbered 2, slot 1 gets iNum 5,
            ' slot 2 gets iNum 2 and slot 0 gets iNum 2.
            ReDim WKintPrnOptTeach(gintTeach + 1)
            ' The count is capped at 32, and slots beyond it are cleared.
            If intTjunMax > 32 Then intTjunMax = 32
            For intTD1 = 1 To gintTeach
                If intTD1 <= intTjunMax Then
                    For intTD = 1 To gintTeach
                        If gintSenTeach(intTD).iJUN = intTD1 Then
                            WKintPrnOptTeach(intTD1) = gintSenTeach(intTD).Clones()
                            WKintPrnOptTeach(intTD1).iNum = intTD
                            Exit For
                        End If
                    Next
                Else
                    WKintPrnOptTeach(intTD1).FLG = 0
                    WKintPrnOptTeach(intTD1).iNum = 0
                End If
            Next intTD1
            intTjunMaxMAX = intTjunMax
            WKintPrnOptTeach(0).iNum = intTjunMax
            ' The form is hidden before frmJyugyo is refreshed and frmJLessonSEL is shown modally
            ' over mdi2019.
            Me.Visible = False
            frmJyugyo.grdJyu_ALL()
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            frmJLessonSEL.ShowDialog(mdi2019) 'OK
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The button's Tag is the font ratio itself. The new ratio is saved, LowPer is recomputed and
    ''' the form is laid out again through frmJTeachSEL_Paint.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)

            gintFontRatioT = Index
            SaveSetting("nordaLixT", "SIZE", "FontRatioT", CStr(gintFontRatioT))
            LowPer = 20 + 2 * (10 - gintFontRatioT)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmJTeachSEL_Paint(Me)
        End If
    End Sub

    ''' <summary>
    ''' Entering an empty box checks its teacher, which appends it with the next number. Clearing
    ''' AcceptButton and CancelButton lets Enter and Esc reach txtSenPrin_KeyPress instead of
    ''' pressing OK or Cancel.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static isRunning As Boolean
        If isRunning = True Then Exit Sub
        isRunning = True
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = 1
        End If
        AcceptButton = Nothing
        CancelButton = Nothing
        Text_Sel(txtSenPrin(Index))
        isRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Enter commits the typed number through txtSenPrin_Leave, and focus then moves to OK.
        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        ' A zeroed key is marked Handled so that it is not inserted into the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The Static flag stops the nested call from KeyPress and the real Leave event from both
    ''' running. Afterwards Enter and Esc are mapped back to OK and Cancel.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static isRunning As Boolean
        If isRunning = True Then Exit Sub
        isRunning = True
        ' Converts wide characters to narrow ones so that Val can read digits typed in full width.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 0)
        If txtSenPrin(Index).Text = "" Then
            ' Clearing the box unchecks the teacher, and the CheckStateChanged handler then
            ' removes its number.
            chkSenPrn1(Index).CheckState = 0

        Else
            ' Numbers above the current highest are clamped to it, and numbers below 1 keep the
            ' current one, before reordering.
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
            End If
            gintSenTeachR(Index)
        End If
        AcceptButton = comSenPrn1(0)
        CancelButton = comSenPrn1(1)
        isRunning = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes every control in both arrays, including the templates in slot 0.
    ''' </summary>
    Private Sub frmJTeachSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(txtSenPrin, Sub(tbox) tbox.Dispose())
    End Sub
End Class
