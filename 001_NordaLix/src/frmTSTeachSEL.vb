' Lets the user pick the teachers for one selective class and set the order they are listed in.
' Load builds one check box and one order text box per teacher, lays them out in columns and
' splits them into pages. Checking a teacher gives it the next order number, unchecking closes the
' gap, and typing a number moves the teacher while shifting the others. The shared gintSenTeach
' array holds each teacher's flag (FLG) and order (iJUN) while the form is open, and intTjunMax
' holds the highest order number handed out. On close, unless the user cancelled, the ordered
' teachers are written into WKintPrnOptTeach and the CRLT rows of Sentaku(gintSNameSS), and
' frmSJyugyo is redrawn.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class frmTSTeachSEL
    Inherits System.Windows.Forms.Form
    '先生タブでの選択授業登録
    Dim closetype As Integer = 2 '1 登録 2 登録中止 3 継続 4 変更切り

    ''' <summary>
    ''' Form width, multiplied by 15 to match the units used in the layout formulas.
    ''' </summary>
    Dim WidthMax As Integer
    ''' <summary>
    ''' Teachers per page, worked out as PageLow columns times LowPer rows.
    ''' </summary>
    Dim PagePer As Integer
    ''' <summary>
    ''' Number of pages. It is more than 1 only when the teachers do not fit in one page, and only
    ''' then is the page button shown.
    ''' </summary>
    Dim PageMax As Integer
    ''' <summary>
    ''' Number of columns that fit across the form.
    ''' </summary>
    Dim PageLow As Integer
    ''' <summary>
    ''' Current page, counted from 1, and wrapped back to 1 by the page button.
    ''' </summary>
    Dim PageNow As Integer
    ''' <summary>
    ''' Rows per column, worked out as 20 + 2 * (10 - gintFontRatioT): ratio 13 gives 14 rows, 10
    ''' gives 20 and 7 gives 26.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order number in use. A newly checked teacher without an order gets this value plus
    ''' 1, and typed orders are clamped to it.
    ''' </summary>
    Dim intTjunMax As Integer

    ''' <summary>
    ''' Order text boxes, one per teacher, indexed from 1 to 定義.gintTeach. Index 0 is the designer's
    ''' template, and the others copy its font and size from it.
    ''' </summary>
    Public txtSenPrin() As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Check boxes that share the same indexing as txtSenPrin. Each control's Tag holds its index,
    ''' which the event handlers read.
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Moves teacher iTD to the order typed in its box and shifts the checked teachers in between
    ''' by one. Example with orders 1 to 5: typing 2 for the teacher at 4 moves the teachers at 2
    ''' and 3 to 3 and 4. Typing 4 for the teacher at 2 moves those at 3 and 4 to 2 and 3.
    ''' </summary>
    Private Sub gintSenTeachR(ByVal iTD As Integer)
        Dim intI, iE, iT As Integer
        ' The moving teacher's own order sits outside both shift ranges, so only the others move
        ' before its new value is stored. If the typed order equals the stored one, neither branch
        ' runs.
        If (gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text)) Then
            iE = Val(txtSenPrin(iTD).Text)
            iT = gintSenTeach(iTD).iJUN
            For intI = 1 To 定義.gintTeach
                If gintSenTeach(intI).FLG = 1 Then
                    If gintSenTeach(intI).iJUN >= iE And gintSenTeach(intI).iJUN < iT Then
                        gintSenTeach(intI).iJUN = gintSenTeach(intI).iJUN + 1
                        txtSenPrin(intI).Text = VB.Trim(Str(gintSenTeach(intI).iJUN))
                    End If
                End If
            Next intI
            gintSenTeach(iTD).iJUN = iE
        ElseIf gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            iE = gintSenTeach(iTD).iJUN
            iT = Val(txtSenPrin(iTD).Text)
            For intI = 1 To 定義.gintTeach
                If gintSenTeach(intI).FLG = 1 Then
                    If gintSenTeach(intI).iJUN > iE And gintSenTeach(intI).iJUN <= iT Then
                        gintSenTeach(intI).iJUN = gintSenTeach(intI).iJUN - 1
                        txtSenPrin(intI).Text = VB.Trim(Str(gintSenTeach(intI).iJUN))
                    End If
                End If
            Next intI
            gintSenTeach(iTD).iJUN = iT
        End If
    End Sub
    ''' <summary>
    ''' Removes teacher iTD from the order. Every teacher whose order was at or above the removed
    ''' one drops by 1, and intTjunMax is reset to the highest remaining order. Example: removing
    ''' order 2 from 1, 2, 3, 4 leaves 1, 2, 3 and a maximum of 3.
    ''' </summary>
    Private Sub gintSenTeachD(ByVal iTD As Integer)
        Dim intI, iE, intJUN As Integer
        iE = gintSenTeach(iTD).iJUN
        gintSenTeach(iTD).iJUN = 0
        gintSenTeach(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        intJUN = 0
        ' This loop does not check FLG, so it renumbers any entry at or above the removed order.
        ' Teacher iTD now has order 0 and is skipped whenever iE is above 0.
        For intI = 1 To 定義.gintTeach
            If iE <= gintSenTeach(intI).iJUN Then
                gintSenTeach(intI).iJUN = gintSenTeach(intI).iJUN - 1
                txtSenPrin(intI).Text = VB.Trim(Str(gintSenTeach(intI).iJUN))
            End If
            If gintSenTeach(intI).iJUN > intJUN Then intJUN = gintSenTeach(intI).iJUN
        Next intI
        intTjunMax = intJUN
    End Sub

    ''' <summary>
    ''' Runs on every check-state change, including those made in code by the combo, search and
    ''' select-all actions. Checking keeps an existing order or appends the teacher after
    ''' intTjunMax. Unchecking removes the teacher's order through gintSenTeachD.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Index 0 is the template control and has no teacher.
        If Index = 0 Then Exit Sub
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenTeach(Index).FLG = 1
            If gintSenTeach(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = VB.Trim(Str(gintSenTeach(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenTeach(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = VB.Trim(Str(gintSenTeach(Index).iJUN))
            End If
        Else
            gintSenTeachD(Index)
        End If
    End Sub
    ''' <summary>
    ''' Checks every teacher whose strZoku2 text contains the chosen item, compared without regard
    ''' to case. Each check then fires chkSenPrn1_CheckStateChanged, which gives the teacher an
    ''' order.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim Index As Integer = 2
        ' Load disables the combo while filling it, so the selection changes made there return
        ' here without prompting.
        If Combo1.Enabled = False Then Exit Sub
        Dim intI As Integer
        ' Item 1 is the heading inserted by Load, so only items after it trigger a selection.
        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")

                ' MsgBox returns 1 for OK and 2 for Cancel.
                Case 1 'OK
                    Index = 0
                    For intI = 1 To 定義.gintTeach
                        If InStr(1, Teach(intI).strZoku2, VB.Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intI).CheckState = 1
                            Index = 1
                        End If
                    Next intI
                Case 2 'Cancel

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Same as Combo1, but it matches against strZoku1. It warns when OK was chosen and no teacher
    ''' matched, which is the only case where Index stays 0.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim Index As Integer = 2
        If Combo2.Enabled = False Then Exit Sub
        Dim intI As Integer
        If Combo2.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case 1 'OK
                    Index = 0
                    For intI = 1 To 定義.gintTeach
                        If InStr(1, Teach(intI).strZoku1, VB.Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intI).CheckState = 1
                            Index = 1
                        End If
                    Next intI
                Case 2 'Cancel

            End Select
        End If
        If Index = 0 Then MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
    End Sub
    ''' <summary>
    ''' Same as Combo1, but it matches against strZoku4.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        Dim Index As Integer = 2
        If Combo3.Enabled = False Then Exit Sub
        Dim intI As Integer
        If Combo3.SelectedIndex > 1 And Combo3.Enabled = True Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo3, Combo3.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "校務ほかの指定")
                Case 1 'OK
                    Index = 0
                    For intI = 1 To 定義.gintTeach
                        If InStr(1, Teach(intI).strZoku4, VB.Trim(FandS.CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(intI).CheckState = 1
                            Index = 1
                        End If
                    Next intI
                Case 2 'Cancel

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Opens the help page for this dialog.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05051xwx.htm")
    End Sub
    ''' <summary>
    ''' Asks for part of a teacher name and checks every teacher whose trimmed name contains it. The
    ''' static flag stops a second run from starting while the input box is still open.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static P As Boolean
        If P = True Then
            Exit Sub
        Else
            P = True
        End If
        Err.Clear()
        On Error Resume Next
        If 定義.gintTeach > 0 Then
            Dim inops As String
            Dim intTF, intI As Integer
            intTF = 0
            inops = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索")

            If inops <> "" Then
                For intI = 1 To 定義.gintTeach
                    ' InStr returns the match position, and any value other than zero counts as a
                    ' match.
                    If InStr(Trim(Teach(intI).strName), Trim(inops)) Then
                        intTF = 1
                        chkSenPrn1(intI).CheckState = 1
                    End If
                Next intI
                If intTF = 0 Then
                    MsgBox("[" & inops & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
                End If
            End If
        End If

        P = False
        Err.Clear()
    End Sub
    ''' <summary>
    ''' One handler for the six buttons, chosen by Tag: 0 confirm, 1 cancel, 2 select all, 3 clear
    ''' all, 4 next page. Button 5 has no action here.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim intTC, intJ As Integer
        Select Case Index
            ' Confirm needs between 1 and 40 checked teachers. Otherwise it shows a message and
            ' the form stays open.
            Case 0 '次へ
                intTC = 0
                For intJ = 1 To 定義.gintTeach
                    If chkSenPrn1(intJ).CheckState = 1 Then
                        intTC = intTC + 1
                    End If
                Next intJ
                If intTC = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。",
                           MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                ElseIf intTC > 40 Then
                    MsgBox("選択されている先生の数が多すぎます。一つの選択授業には４０人以下を目安にして選択してください。",
                            MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()

            ' MsgBox returns 6 for Yes and 7 for No.
            Case 1 'ｷｬﾝｾﾙ
                Select Case MsgBox("先生などの設定を行わずに選択授業の登録を終わりますか",
                               MsgBoxStyle.YesNo, "選択授業の新規登録")
                    Case 1, 6
                        closetype = 2
                        Me.Close()
                    ' Choosing No leaves the form open. closetype 3 then makes FormClosing refuse
                    ' the next close attempt once.
                    Case 7
                        closetype = 3
                End Select
            Case 2 '全選択
                For intJ = 1 To 定義.gintTeach
                    chkSenPrn1(intJ).CheckState = 1
                Next intJ
            Case 3 '全解除
                For intJ = 1 To 定義.gintTeach
                    chkSenPrn1(intJ).CheckState = 0
                Next intJ
            ' Hides the controls of the current page, moves on one page and wraps back to page 1
            ' after the last one. Example with PagePer 60 on page 2: teachers 61 to 120 are hidden
            ' and 121 to 180 are shown.
            Case 4 '頁切り替え
                For intJ = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intJ > 定義.gintTeach Then Exit For
                    chkSenPrn1(intJ).Visible = False
                    txtSenPrin(intJ).Visible = False
                Next intJ
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For intJ = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If intJ > 定義.gintTeach Then Exit For
                    chkSenPrn1(intJ).Visible = True
                    txtSenPrin(intJ).Visible = True
                Next intJ
            Case 5
        End Select
    End Sub
    ''' <summary>
    ''' Builds the control arrays, fills the combos, sizes the form, then places, fills and wires
    ''' each teacher's controls. After that it checks the teachers already stored for the entry
    ''' gintSansyo and counts the checked teachers into intTjunMax.
    ''' </summary>
    Private Sub frmTSTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim intI As Integer
        intTjunMax = 0
        If gintSNameSFlg = 8 Then
            Me.Text = "会議の先生設定"
        End If
        ' Creates gintTeach + 1 controls per array. Slot 0 is then replaced by the designer
        ' template.
        CntMake.TextBoxARM(txtSenPrin, 定義.gintTeach)
        CntMake.CheckBoxARM(chkSenPrn1, 定義.gintTeach)
        txtSenPrin(0) = _txtSenPrin_0
        chkSenPrn1(0) = _chkSenPrn1_0
        ' Preserve keeps the flags and orders already stored for each teacher. These drive the
        ' initial check state below.
        ReDim Preserve gintSenTeach(定義.gintTeach + 1)
        _comSenPrn1_5.Visible = False
        Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        Call sComb1Set(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        Combo3.Enabled = False
        Call sComb3Set(Combo3, "")
        Combo3.Items.Insert(1, "校務ほかの指定")
        Combo3.SelectedIndex = 1
        Combo3.Enabled = True
        ' Font ratio stored in the VB registry settings, with 10 as the default.
        ' Option4_CheckedChanged keeps only 13, 10 or 7 here.
        gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)

        Select Case gintFontRatioT
            Case 13
                _Option4_13.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 7
                _Option4_7.Checked = True
        End Select
        LowPer = 20 + 2 * (10 - gintFontRatioT)


        ' Only print number 41 shows the extra button and moves the help button. The other listed
        ' values change nothing.
        Select Case gintPrnBANGO
            Case 41
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4
            Case 7
            Case 1
        End Select

        On Error Resume Next
        ' The form is first sized to fit the main window. The width it would need for all columns
        ' is then compared against that limit.
        Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
        WidthMax = 15 * Me.Width
        If 定義.gintTeach > 16 Then
            Me.Width = ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 480 / GSngSysFntHRatio
        Else
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
            Me.Height = 373.3333333333333 / GSngSysFntHRatio
        End If
        ' If all columns do not fit, the width is cut to whole column steps and the form moves to
        ' the top left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        ' Columns per page. Example with ratio 10, GSngSysFntHRatio 1 and a width of 8300:
        ' Int((8300 - 1668) / 1700) = 3 columns, so PagePer = 3 * 20 = 60.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        ' This replaces the PageMax set above. Example: 130 teachers with PagePer 60 gives Int(129
        ' / 60) + 1 = 3 pages.
        PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (WidthMax - 200 - 15 * _comSenPrn1_4.Width) / 15
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        For intI = 1 To 定義.gintTeach
            If gintTColorFlg = 0 Then
                chkSenPrn1(intI).ForeColor = ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(intI).ForeColor = ColorTranslator.FromOle(Teach(intI).lngColor)
            End If
            ' Row inside the column is the position on the page Mod LowPer, and the column is the
            ' position divided by LowPer. Example with LowPer 20 and PagePer 60: teacher 45 sits
            ' at row 4 of column 2 on page 1.
            chkSenPrn1(intI).Top = ((((intI - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / 15 / GSngSysFntHRatio
            ' A comparison counts as -1 in arithmetic, so at ratio 7 the divisor becomes LowPer -
            ' 1, which is 25.
            chkSenPrn1(intI).Left = (Int(((intI - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / 15 / GSngSysFntHRatio
            chkSenPrn1(intI).Text = VB.Trim(Teach(intI).strName)
            chkSenPrn1(intI).Visible = (Int((intI - 1) / PagePer) + 1 = PageNow)

            chkSenPrn1(intI).TabIndex = intI
            chkSenPrn1(intI).Height = 13
            txtSenPrin(intI).Font = CFontSize(txtSenPrin(intI).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(intI).Height = (15 * txtSenPrin(0).Height * gintFontRatioT / 10) / 15
            txtSenPrin(intI).Width = (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20) / 15
            chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(intI).Height = (15 * chkSenPrn1(0).Height * gintFontRatioT / 10) / 15
            ' The comparisons add 50 to the width at ratios 7 and 13, and a further 280 at ratio
            ' 13.
            chkSenPrn1(intI).Width = (15 * chkSenPrn1(0).Width * (gintFontRatioT) / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280) / 15
            ' Names of 6 or more characters get a tooltip and a font 2 points smaller. Names of 9
            ' or more lose a further 1.5 points.
            If Len(VB.Trim(Teach(intI).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(intI), VB.Trim(Teach(intI).strName))
                chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(intI).Font.SizeInPoints - 2)
                If Len(VB.Trim(Teach(intI).strName)) >= 9 Then
                    chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(intI).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(intI).Top = ((((intI - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / 15 / GSngSysFntHRatio
            txtSenPrin(intI).Left = (Int(((intI - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 300) / 15 / GSngSysFntHRatio

            txtSenPrin(intI).Visible = (Int((intI - 1) / PagePer) + 1 = PageNow)
            txtSenPrin(intI).TabIndex = intI
            ' A stored order outside 1 to gintTeach is cleared to 0, so checking the teacher later
            ' gives it a new order.
            If gintSenTeach(intI).iJUN > 0 And gintSenTeach(intI).iJUN <= 定義.gintTeach Then
                txtSenPrin(intI).Text = VB.Trim(Str(gintSenTeach(intI).iJUN))
            Else
                gintSenTeach(intI).iJUN = 0
                txtSenPrin(intI).Text = ""
            End If
            ' Removing before adding keeps each handler attached once when this setup runs again
            ' on the same controls.
            RemoveHandler txtSenPrin(intI).Enter, AddressOf txtSenPrin_Enter
            RemoveHandler txtSenPrin(intI).KeyPress, AddressOf txtSenPrin_KeyPress
            RemoveHandler txtSenPrin(intI).Leave, AddressOf txtSenPrin_Leave
            AddHandler txtSenPrin(intI).Enter, AddressOf txtSenPrin_Enter
            AddHandler txtSenPrin(intI).KeyPress, AddressOf txtSenPrin_KeyPress
            AddHandler txtSenPrin(intI).Leave, AddressOf txtSenPrin_Leave

            RemoveHandler chkSenPrn1(intI).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
            AddHandler chkSenPrn1(intI).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
            ' The handler is already attached here, so a flagged teacher with order 0 gets
            ' intTjunMax + 1 at this point.
            chkSenPrn1(intI).CheckState = gintSenTeach(intI).FLG

        Next intI
        ' Checks every teacher listed in the CRLT rows of Sentaku(gintSansyo) that is not yet
        ' checked. Each check goes through the same handler and gets an order.
        If gintSansyo > 0 Then
            For intI = 1 To 定義.Sentaku(gintSansyo).intCRLTMAX
                If chkSenPrn1(定義.Sentaku(gintSansyo).CRLT(intI).intT).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    chkSenPrn1(定義.Sentaku(gintSansyo).CRLT(intI).intT).CheckState = System.Windows.Forms.CheckState.Checked
                End If
            Next intI

        End If
        ' intTjunMax is reset to the number of checked teachers, the value that typed orders are
        ' clamped to.
        intTjunMax = 0
        For intI = 1 To 定義.gintTeach
            If chkSenPrn1(intI).CheckState = 1 Then
                intTjunMax = intTjunMax + 1
            End If
        Next intI

        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)

    End Sub


    ''' <summary>
    ''' Redoes the sizing, paging and placement from Load. Option4_CheckedChanged calls it after the
    ''' font ratio changes. If the form is hidden, it stops after updating the page values and the
    ''' page button.
    ''' </summary>
    Private Sub frmTSTeachSEL_Paint(ByVal eventSender As Object)
        Dim intI As Integer

        On Error Resume Next
        Me.Width = (15 * mdi2019.Width - 300) / 15
        WidthMax = 15 * Me.Width

        If 定義.gintTeach > 16 Then
            Me.Width = ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 480 / GSngSysFntHRatio
        Else
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
            Me.Height = 373.3333333333333 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
            Me.Width = 553.3333333333334 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
        ' A new PagePer can leave fewer pages, so the current page is pulled back into range.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (WidthMax - 200 - 15 * _comSenPrn1_4.Width) / 15
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If
        If Me.Visible = False Then Exit Sub
        For intI = 1 To 定義.gintTeach
            If gintTColorFlg = 0 Then
                chkSenPrn1(intI).ForeColor = ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(intI).ForeColor = ColorTranslator.FromOle(Teach(intI).lngColor)
            End If
            chkSenPrn1(intI).Top = ((((intI - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / 15 / GSngSysFntHRatio
            chkSenPrn1(intI).Left = (Int(((intI - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / 15 / GSngSysFntHRatio
            chkSenPrn1(intI).Text = VB.Trim(Teach(intI).strName)
            chkSenPrn1(intI).Visible = (Int((intI - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(intI).TabIndex = intI
            ' This height is overwritten below from the template's height.
            chkSenPrn1(intI).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio

            txtSenPrin(intI).Font = CFontSize(txtSenPrin(intI).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(intI).Height = (15 * txtSenPrin(0).Height * gintFontRatioT / 10) / 15
            txtSenPrin(intI).Width = (15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20) / 15
            chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(intI).Height = (15 * chkSenPrn1(0).Height * gintFontRatioT / 10) / 15
            chkSenPrn1(intI).Width = (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280) / 15
            If Len(VB.Trim(Teach(intI).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(intI), VB.Trim(Teach(intI).strName))
                chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(intI).Font.SizeInPoints - 2)
                If Len(VB.Trim(Teach(intI).strName)) >= 9 Then
                    chkSenPrn1(intI).Font = NFontSize(chkSenPrn1(intI).Font, chkSenPrn1(intI).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(intI).Top = (((((intI - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 750) / 15) / GSngSysFntHRatio
            txtSenPrin(intI).Left = ((Int(((intI - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 300) / 15) / GSngSysFntHRatio
            txtSenPrin(intI).Visible = (Int((intI - 1) / PagePer) + 1 = PageNow)
            txtSenPrin(intI).TabIndex = intI
            RemoveHandler txtSenPrin(intI).Enter, AddressOf txtSenPrin_Enter
            RemoveHandler txtSenPrin(intI).Leave, AddressOf txtSenPrin_Leave
            RemoveHandler txtSenPrin(intI).KeyPress, AddressOf txtSenPrin_KeyPress
            If gintSenTeach(intI).iJUN > 0 And gintSenTeach(intI).iJUN <= 定義.gintTeach Then
                txtSenPrin(intI).Text = VB.Trim(Str(gintSenTeach(intI).iJUN))
            Else
                gintSenTeach(intI).iJUN = 0
                txtSenPrin(intI).Text = ""
            End If
            AddHandler txtSenPrin(intI).Enter, AddressOf txtSenPrin_Enter
            AddHandler txtSenPrin(intI).Leave, AddressOf txtSenPrin_Leave
            AddHandler txtSenPrin(intI).KeyPress, AddressOf txtSenPrin_KeyPress

            ' The handler is detached while the stored flag is applied, so restoring the check
            ' state here does not renumber any orders.
            RemoveHandler chkSenPrn1(intI).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
            chkSenPrn1(intI).CheckState = gintSenTeach(intI).FLG
            AddHandler chkSenPrn1(intI).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
        Next intI
    End Sub

    ''' <summary>
    ''' Copies the check boxes into FLG and counts them. It then either just redraws frmSJyugyo
    ''' (closetype 2) or writes the chosen teachers, in order, into the selective class entry
    ''' gintSNameSS.
    ''' </summary>
    Private Sub frmTSTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim listForm As Object
        Dim intI, intO, iWK As Integer


        ' Refuses this one close and sets closetype back to 2, so a later close goes through as a
        ' cancel.
        If closetype = 3 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        intTjunMax = 0
        For intI = 1 To 定義.gintTeach
            If chkSenPrn1(intI).CheckState = 1 Then
                gintSenTeach(intI).FLG = 1
                intTjunMax = intTjunMax + 1
            Else
                gintSenTeach(intI).FLG = 0
            End If
        Next intI
        If frmSJyugyo.Visible = False Then frmSJyugyo.Show()
        ' Lets frmSJyugyo finish showing before its grid and paint routines are called.
        My.Application.DoEvents()
        If closetype = 2 Then
            frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            mdi2019.Enabled = True
        Else
            ' Builds the ordered list: slot k gets a clone of the teacher whose order is k, with
            ' iNum set to that teacher's index. Slots past the count get FLG 0 and iNum 0. At most
            ' 50 slots are filled.
            ReDim WKintPrnOptTeach(定義.gintTeach + 1)
            If intTjunMax > 50 Then intTjunMax = 50
            For intI = 1 To 定義.gintTeach
                If intI <= intTjunMax Then
                    For intO = 1 To 定義.gintTeach
                        If gintSenTeach(intO).iJUN = intI Then
                            WKintPrnOptTeach(intI) = gintSenTeach(intO).Clones
                            WKintPrnOptTeach(intI).iNum = intO
                            Exit For
                        End If
                    Next intO
                Else
                    WKintPrnOptTeach(intI).FLG = 0
                    WKintPrnOptTeach(intI).iNum = 0
                End If
            Next intI
            If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
            ' Slot 0 carries the teacher count instead of a teacher.
            WKintPrnOptTeach(0).iNum = intTjunMax
            ' intCRLTMAX only grows here. Rows beyond the new count keep a row and take the
            ' teacher of the row before them.
            If Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
            For iWK = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
                If iWK <= intTjunMax Then
                    定義.Sentaku(gintSNameSS).CRLT(iWK).intT = WKintPrnOptTeach(iWK).iNum
                    定義.Sentaku(gintSNameSS).CRLT(iWK).jFlg = Sentaku(gintSNameSS).CRLT(0).jFlg
                Else
                    定義.Sentaku(gintSNameSS).CRLT(iWK).intT = 定義.Sentaku(gintSNameSS).CRLT(iWK - 1).intT
                End If
            Next iWK
            ' Fills blank class, room, period, jFlg and name fields in each row from the row
            ' before it. Running in row order, a value copies down through a whole run of blanks.
            For iWK = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
                If 定義.Sentaku(gintSNameSS).CRLT(iWK).intC = 0 Then 定義.Sentaku(gintSNameSS).CRLT(iWK).intC = 定義.Sentaku(gintSNameSS).CRLT(iWK - 1).intC
                If 定義.Sentaku(gintSNameSS).CRLT(iWK).intR = 0 Then 定義.Sentaku(gintSNameSS).CRLT(iWK).intR = 定義.Sentaku(gintSNameSS).CRLT(iWK - 1).intR
                If 定義.Sentaku(gintSNameSS).CRLT(iWK).intL = 0 Then 定義.Sentaku(gintSNameSS).CRLT(iWK).intL = 定義.Sentaku(gintSNameSS).CRLT(iWK - 1).intL
                If Trim(CStr(定義.Sentaku(gintSNameSS).CRLT(iWK).jFlg)) = "" Then 定義.Sentaku(gintSNameSS).CRLT(iWK).jFlg = 定義.Sentaku(gintSNameSS).CRLT(iWK - 1).jFlg
                If Trim(定義.Sentaku(gintSNameSS).JName(iWK)) = "" Then
                    定義.Sentaku(gintSNameSS).JName(iWK) = 定義.Sentaku(gintSNameSS).JName(iWK - 1)
                    定義.Sentaku(gintSNameSS).JName1(iWK) = 定義.Sentaku(gintSNameSS).JName1(iWK - 1)
                    定義.Sentaku(gintSNameSS).JName2(iWK) = 定義.Sentaku(gintSNameSS).JName2(iWK - 1)
                End If
            Next
            ' Two rows more than the teacher count, then the grid is refilled and redrawn.
            frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
            Call frmSJyugyo.grdSJyu_ALL()
            frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
        End If
        ' Brings the frmClassT child window to the front if it is open.
        For Each listForm In mdi2019.MdiChildren
            If listForm.Name = "frmClassT" Then listForm.BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Each option's Tag is its font ratio (13, 10 or 7). The choice is saved to the registry,
    ''' LowPer is recalculated, and the layout is rebuilt through frmTSTeachSEL_Paint.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_7.CheckedChanged, _Option4_10.CheckedChanged
        Dim Index As Integer = CInt(eventSender.Tag)
        If eventSender.Checked Then
            gintFontRatioT = Index
            SaveSetting("nordaLixT", "SIZE", "FontRatioT", gintFontRatioT)
            LowPer = 20 + 2 * (10 - gintFontRatioT)
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Call frmTSTeachSEL_Paint(Me)
        End If
    End Sub
    ''' <summary>
    ''' Entering an empty order box checks its teacher, which gives it the next order. The form's
    ''' default buttons are cleared so that Enter and Esc reach txtSenPrin_KeyPress instead of
    ''' confirming or cancelling the form.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static P As Boolean
        If P = True Then Exit Sub
        P = True
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = 1
        End If

        Me.AcceptButton = CType(Nothing, System.Windows.Forms.IButtonControl)
        Me.CancelButton = CType(Nothing, System.Windows.Forms.IButtonControl)
        ' Text_Sel receives the box that just got focus.
        Call Text_Sel(txtSenPrin(Index))
        P = False
    End Sub

    ''' <summary>
    ''' Enter commits the typed order. Esc first restores the stored order. Both run
    ''' txtSenPrin_Leave straight away, move focus to the confirm button and swallow the key.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = VB.Trim(Str(gintSenTeach(Index).iJUN))
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        End If
        ' KeyAscii 0 turns the key into Chr(0) and marks it handled, so nothing is typed into the
        ' box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits the order typed in a box. Full-width characters are first narrowed, so full-width
    ''' digits read as numbers. An empty box unchecks the teacher, which removes it from the order.
    ''' Any other value is clamped to between 1 and intTjunMax and then applied through
    ''' gintSenTeachR. Example: with intTjunMax 5, typing 9 becomes 5 and typing 0 becomes 1.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = CInt(eventSender.Tag)
        Static P As Boolean
        ' KeyPress calls this handler directly, and focus then leaves the box. The static flag
        ' stops the nested call from running while one is in progress.
        If P = True Then Exit Sub
        P = True
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = 0
        Else
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = VB.Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) <= 1 Then
                txtSenPrin(Index).Text = VB.Trim(Str(1))
            End If
            Call gintSenTeachR(Index)
        End If

        ' Restores the confirm and cancel buttons that txtSenPrin_Enter cleared.
        Me.AcceptButton = _comSenPrn1_0
        Me.CancelButton = _comSenPrn1_1
        P = False
    End Sub

    ''' <summary>
    ''' Disposes every control in both arrays, including the template at index 0.
    ''' </summary>
    Private Sub frmTSTeachSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Of System.Windows.Forms.CheckBox)(chkSenPrn1, Sub(cBX As CheckBox) cBX.Dispose())
        Array.ForEach(Of System.Windows.Forms.TextBox)(txtSenPrin, Sub(tBX As TextBox) tBX.Dispose())

    End Sub

End Class
