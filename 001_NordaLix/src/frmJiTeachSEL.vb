' A dialog for choosing the one teacher who supervises a self-study slot identified by JisyuDD and
' JisyuHH. It shows one radio button per teacher, arranged in columns and pages. Load sizes the
' form from the main window width and a stored font ratio, lays out the buttons, and colours or
' disables each teacher using fClasscheck and fChkTeacher. frmJiTeachSEL_Paint repeats that layout
' when the font ratio changes. On closing, closetype decides the outcome: the form either commits
' the first checked teacher through subMakeJisyu, closes without committing, or stays open.
Option Strict Off
Option Explicit On
Partial Friend Class frmJiTeachSEL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Indexed by font ratio, so Option4(7), Option4(10) and Option4(13) are the three size buttons
    ''' and every other slot is Nothing; a ratio value can therefore pick its button directly.
    ''' </summary>
    Public Option4() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Slot 0 is the template button whose font and size are scaled for the others; slots 1 to
    ''' gintTeach map one-to-one onto Teach(i).
    ''' </summary>
    Public chkSenPrn1() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Slots match the button suffixes and the Tag values read in comSenPrn1_Click: 0 is OK, 1 is
    ''' cancel and 4 is the next-page button.
    ''' </summary>
    Public comSenPrn1() As System.Windows.Forms.Button
    ''' <summary>
    ''' 1 makes FormClosing commit, 2 lets the form close without committing and 3 cancels the
    ''' close; the default of 2 makes a close from the window box discard the choice.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim searchRunning As Boolean
    Dim WidthMax As Integer
    ''' <summary>
    ''' Buttons per page, equal to PageLow columns times LowPer rows.
    ''' </summary>
    Dim PagePer As Integer
    Dim PageMax As Integer
    Dim PageLow As Integer
    Dim PageNow As Integer
    ''' <summary>
    ''' Rows per column: 20 + (10 - ratio) * 2, which gives 26 at ratio 7, 20 at ratio 10 and 14 at
    ''' ratio 13.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Integer
    Dim intTjunMax As Integer

    ''' <summary>
    ''' Returns 1 when teacher TT is linked to class JisyuCC, either in a regular lesson JUGYO or in
    ''' a selection group Sentaku; otherwise it returns 0.
    ''' </summary>
    Private Function fClasscheck(ByRef TT As Integer) As Integer
        fClasscheck = 0
        Dim i As Integer, j As Integer, k As Integer, n As Integer
        '現在指定受け持ち
        If Not (JisyuTT = 0 Or gintJyugyo = 0) Then
            For j = 1 To gintJyugyo
                If JUGYO(j).CRLT.intT = TT Then
                    If JUGYO(j).CRLT.intC = JisyuCC Then
                        fClasscheck = 1
                        Exit Function
                    End If
                End If
            Next j
        End If
        '選択指定受け持ち
        If TT = 0 Or gintSJyugyo = 0 Then Exit Function
        For i = 1 To gintSJyugyo
            For j = 1 To Sentaku(i).intCRLTMAX
                If Sentaku(i).CRLT(j).intT = TT Then
                    ' Groups with more than 6 entries need the teacher's own entry to be for
                    ' JisyuCC. In smaller groups, JisyuCC appearing in any entry is enough. For
                    ' example, in a 4-entry group where the teacher is in entry 2 and JisyuCC is
                    ' in entry 4, the result is 1.
                    If Sentaku(i).intCRLTMAX > 6 Then
                        If Sentaku(i).CRLT(j).intC = JisyuCC Then
                            fClasscheck = 1
                            Exit Function
                        End If
                    Else
                        For n = 1 To Sentaku(i).intCRLTMAX
                            If Sentaku(i).CRLT(n).intC = JisyuCC Then
                                fClasscheck = 1
                                Exit Function
                            End If
                        Next n
                    End If
                End If
            Next j
        Next i
    End Function
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")
    End Sub
    ''' <summary>
    ''' Asks for a substring and checks the first enabled teacher whose trimmed name contains it; a
    ''' disabled match is passed over. Checking a button does not change PageNow, so a match on
    ''' another page is selected while it stays hidden.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click

        ' DoEvents lets another click re-enter this handler; searchRunning blocks that.
        If searchRunning = True Then Exit Sub
        searchRunning = True
        Err.Clear()
        ' Every exit path, including errors skipped by Resume Next, runs through Err_Exit so that
        ' searchRunning is cleared.
        On Error Resume Next
        If gintTeach <= 0 Then GoTo Err_Exit
        Dim rc As Integer, i As Integer, x As Integer
        Static strTK_Name As String
        rc = 0
        strTK_Name = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる最初に見つけた先生を選択します", "先生名称の検索")
        If strTK_Name = "" Then GoTo Err_Exit

        For x = 1 To gintTeach
            If InStr(Trim(Teach(x).strName), Trim(strTK_Name)) > 0 AndAlso chkSenPrn1(x).Enabled Then
                rc = 1
                chkSenPrn1(x).Checked = True
                Exit For
            End If
        Next x
        If rc = 0 Then
            MsgBox("[" & strTK_Name & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
            GoTo Err_Exit
        End If
Err_Exit:

        searchRunning = False
        Err.Clear()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_4.Click, _comSenPrn1_1.Click

        Dim i As Integer
        Select Case CInt(eventSender.Tag)
            Case 0
                ' closetype 1 makes FormClosing store the selection.
                closetype = 1
                Me.Close()

            Case 1
                Select Case MsgBox("自習監督の設定を取りやめます", MsgBoxStyle.YesNo, "キャンセル")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    ' Answering No keeps the dialog open; closetype stays 2, so a later close from
                    ' the window box still discards the selection.
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        closetype = 2
                End Select

            ' Hides the current page's buttons, advances the page and shows the next page,
            ' wrapping from the last page back to 1. With PagePer 60 and 90 teachers, page 1 hides
            ' 1 to 60 and then shows 61 to 90, because the loop stops at gintTeach.
            Case 4
                Dim s As Integer
                s = (PageNow - 1) * PagePer + 1
                Dim sFin As Integer
                sFin = PageNow * PagePer
                For i = s To sFin
                    If i > gintTeach Then Exit For
                    chkSenPrn1(i).Visible = False
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                Dim j As Integer
                s = (PageNow - 1) * PagePer + 1
                Dim e As Integer
                e = PageNow * PagePer
                For j = s To e
                    If j > gintTeach Then Exit For
                    chkSenPrn1(j).Visible = True
                Next j
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub frmJiTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Preserve keeps existing selection flags; the extra slot makes gintSenTeach(gintTeach)
        ' valid for the read in frmJiTeachSEL_Paint.
        ReDim Preserve gintSenTeach(gintTeach + 1)
        On Error Resume Next
        Option4 = New System.Windows.Forms.RadioButton() {Nothing,Nothing,Nothing,Nothing,Nothing,Nothing,Nothing,_Option4_7, Nothing,Nothing, _
            _Option4_10,Nothing,Nothing, _
            _Option4_13}
        chkSenPrn1 = New System.Windows.Forms.RadioButton() {}
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0,_comSenPrn1_1,Nothing,Nothing, _
            _comSenPrn1_4}

        ' Slot 0 is set only after this call, so the call must leave the array with at least
        ' gintTeach + 1 slots.
        Call RadioButtonARM(chkSenPrn1, gintTeach)
        chkSenPrn1(0) = _chkSenPrn1_0
        ' Defaults to 10 when no ratio has been saved through Option4_CheckedChanged.
        gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", CStr(10))
        ' Checking a button here raises Option4_CheckedChanged, which calls frmJiTeachSEL_Paint;
        ' the form is not visible yet, so Paint returns before its per-button loop. A stored value
        ' other than 7, 10 or 13 checks no button but is still used for scaling.
        If gintFontRatioT = 13 Or gintFontRatioT = 10 Or gintFontRatioT = 7 Then Option4(gintFontRatioT).Checked = True
        LowPer = 20 + (10 - gintFontRatioT) * 2
        ' WidthMax is the upper bound, taken from the main window width minus a margin, in units
        ' of 15 per pixel.
        Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        WidthMax = 15 * Me.Width
        If gintTeach > 16 Then
            ' Width comes from the column count times 1700/LowPer*20 plus a 1668 margin. For 50
            ' teachers with LowPer 20, that is 3 * 1700 + 1668 = 6768 units, about 451 pixels
            ' before GSngSysFntHRatio is applied.
            Me.Width = CInt(1 / 15 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(440.0 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(830 / 1.5 / GSngSysFntHRatio)
            Me.Height = CInt(560 / 1.5 / GSngSysFntHRatio)
        End If

        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' Never narrower than the small-list width.
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = CInt(830 / 1.5 / GSngSysFntHRatio)

        'ページ当たりの最大数
        WidthMax = 15 * Me.Width

        ' Whole columns of 1700 units that fit after the 1668 margin, scaled by 10/ratio. For
        ' WidthMax 8300 at ratio 10 with GSngSysFntHRatio 1, Int(6632/1700) = 3 columns, so
        ' PagePer is 60.
        PageLow = Int(((WidthMax - 1668) * GSngSysFntHRatio) / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        ' For 90 teachers with PagePer 60, Int(89/60) + 1 = 2 pages.
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        PageNow = 1
        Dim i As Integer
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        For i = 1 To gintTeach
            ' The row is the position within the page modulo LowPer, spaced 250/LowPer*20 units
            ' below a 750 top margin. For i = 25 with PagePer 60 and LowPer 20, row 4 gives 4 *
            ' 250 + 750 = 1750 units.
            chkSenPrn1(i).Top = CInt(1 / 15 * (((((i - 1) Mod PagePer) Mod LowPer) * 250 / LowPer) * 20 + 750) / GSngSysFntHRatio)
            ' The column is the position within the page divided by LowPer. At ratio 7 the Boolean
            ' True counts as -1, so the divisor becomes LowPer - 1 and the columns sit slightly
            ' wider apart.
            chkSenPrn1(i).Left = CInt(1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + ((gintFontRatioT = 7) * 1)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(i).Text = Trim(Teach(i).strName)
            ' Only buttons on PageNow start visible.
            chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(i).TabIndex = i

            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(i).Height = CInt(1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10))
            ' True is -1 here, so subtracting these terms adds 50 units when the ratio is not 10
            ' and another 200 at ratio 13.
            chkSenPrn1(i).Width = CInt(1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - ((gintFontRatioT <> 10) * 50) - ((gintFontRatioT = 13) * 200)))
            ' A teacher is disabled when InTeach already counts something at this day and period,
            ' or when the option value there exceeds 1. Otherwise the button shows one of four
            ' states: class link within the option limit, class link over the limit, no link and
            ' allowed (default colour), or no link and over the limit.
            If InTeach(i).DDHH(JisyuDD, JisyuHH).intNum(0) > 0 Or Teach(i).iOPT.iNM(JisyuDD, JisyuHH) > 1 Then
                chkSenPrn1(i).Enabled = False
                ToolTip1.SetToolTip(chkSenPrn1(i), "不可")
            Else
                If fClasscheck(i) = 1 Then
                    If fChkTeacher(i, JisyuDD, JisyuHH) = 0 Then
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80C000)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "可・対象クラスの受け持ちあり")
                    Else
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H10C0FF)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "対象クラスの受け持ちあり・オプションの指定時数を超過")
                    End If
                Else
                    If fChkTeacher(i, JisyuDD, JisyuHH) = 0 Then
                        ToolTip1.SetToolTip(chkSenPrn1(i), "可")
                    Else
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "オプションの指定時数を超過")
                    End If
                End If
            End If

        Next
        ' Slot 0 is also in the array passed to AddRange.
        Me.Controls.AddRange(chkSenPrn1)
    End Sub

    ''' <summary>
    ''' Repeats Load's sizing using the current LowPer, called from Option4_CheckedChanged. It also
    ''' keeps PageNow if the page is still in range, restores each selection from gintSenTeach, and
    ''' shrinks the font for long names.
    ''' </summary>
    Private Sub frmJiTeachSEL_Paint(ByVal eventSender As Object)
        ReDim Preserve gintSenTeach(gintTeach + 1)
        On Error Resume Next
        Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        WidthMax = 15 * Me.Width
        If gintTeach > 16 Then
            Me.Width = CInt(1 / 15 * ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(440.0 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(830 / 1.5 / GSngSysFntHRatio)
            Me.Height = CInt(560 / 1.5 / GSngSysFntHRatio)
        End If

        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = CInt(830 / 1.5 / GSngSysFntHRatio)

        'ページ当たりの最大数
        WidthMax = 15 * Me.Width

        PageLow = Int(((WidthMax - 1668) * GSngSysFntHRatio) / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        If PageNow > PageMax Or PageNow <= 0 Then
            PageNow = 1
        End If
        Dim i As Integer
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        ' While the form is hidden, only the page values and the page button are updated.
        If Me.Visible = False Then Exit Sub
        For i = 1 To gintTeach
            chkSenPrn1(i).Top = CInt(1 / 15 * (((((i - 1) Mod PagePer) Mod LowPer) * 250 / LowPer) * 20 + 750) / GSngSysFntHRatio)
            chkSenPrn1(i).Left = CInt(1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + ((gintFontRatioT = 7) * 1)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(i).Text = Trim(Teach(i).strName)
            chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = CInt(15 * gintFontRatioT / 10 / GSngSysFntHRatio)
            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(i).Height = CInt(1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioT / 10))
            chkSenPrn1(i).Width = CInt(1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioT / 10 - ((gintFontRatioT <> 10) * 50) - ((gintFontRatioT = 13) * 200)))
            ' Names of 6 or more characters lose 2 points and names of 9 or more lose another 1.5.
            ' With a 9-point template at ratio 10, a 10-character name ends at 5.5 points.
            If Len(Trim(Teach(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Teach(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)

                If Len(Trim(Teach(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' Restores selections recorded in gintSenTeach, so a change of ratio keeps the chosen
            ' teacher checked.
            chkSenPrn1(i).Checked = gintSenTeach(i).FLG
            If InTeach(i).DDHH(JisyuDD, JisyuHH).intNum(0) > 0 Or Teach(i).iOPT.iNM(JisyuDD, JisyuHH) > 1 Then
                chkSenPrn1(i).Enabled = False
                ToolTip1.SetToolTip(chkSenPrn1(i), "不可")
            Else
                If fClasscheck(i) = 1 Then
                    If fChkTeacher(i, JisyuDD, JisyuHH) = 0 Then
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80C000)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "可・対象クラスの受け持ちあり")
                    Else
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H10C0FF)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "対象クラスの受け持ちあり・オプションの指定時数を超過")
                    End If
                Else
                    If fChkTeacher(i, JisyuDD, JisyuHH) = 0 Then
                        ToolTip1.SetToolTip(chkSenPrn1(i), "可")
                    Else
                        chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                        ToolTip1.SetToolTip(chkSenPrn1(i), "オプションの指定時数を超過")
                    End If
                End If
            End If
        Next

    End Sub
    Private Sub frmJiTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Runs before the closetype test, so JisyuTTH holds the first checked teacher, or 0, even
        ' when the close discards the choice.
        JisyuTTH = 0
        For i As Integer = 1 To gintTeach
            If chkSenPrn1(i).Checked = False Then GoTo NextTeachSEL
            JisyuTTH = i
            Exit For
NextTeachSEL:
        Next i
        Dim intMSTOPF As Integer
        Dim inTTch As Integer
        Dim inCb As Integer
        Dim intOnaji As Integer
        Dim intOPTMAX As Integer
        Dim intOPT1RLMAX As Integer
        Dim intOPT1JKN As Integer


        If closetype = 2 Then Exit Sub
        If closetype = 3 Then eventArgs.Cancel = True  :  Exit Sub

        ' With nothing checked, the close is refused and the dialog stays open.
        If JisyuTTH = 0 Then
            MsgBox("何も選択されていません。自習監督する先生をクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            eventArgs.Cancel = True  '入力が間違っている場合
            Exit Sub
        End If


        ' Each of these global settings is saved and zeroed so that subMakeJisyu runs without
        ' them; every one is put back after the call.
        intMSTOPF = gintMASK.iNM(0, 0)
        gintMASK.iNM(0, 0) = 0
        inTTch = gintTeachMASK
        gintTeachMASK = 0
        inCb = gintABC
        gintABC = 0
        intOnaji = gintONAJI
        gintONAJI = 0
        intOPTMAX = gintOPTMAX
        gintOPTMAX = 0
        intOPT1RLMAX = gintOPTREN
        gintOPTREN = 0
        intOPT1JKN = gintOPT1JKN
        gintOPT1JKN = 0


        Call subMakeJisyu()


        gintMASK.iNM(0, 0) = intMSTOPF
        gintTeachMASK = inTTch
        gintABC = inCb
        gintONAJI = intOnaji
        gintOPTMAX = intOPTMAX
        gintOPTREN = intOPT1RLMAX
        gintOPT1JKN = intOPT1JKN

    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked; only the
    ''' checked one acts. Its Tag holds 7, 10 or 13.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        If eventSender.Checked Then
            Dim i As Integer
            i = eventSender.Tag
            gintFontRatioT = i
            ' Saving the ratio makes the next Load start with it.
            SaveSetting("nordaLixT", "SIZE", "FontRatioT", CStr(gintFontRatioT))
            LowPer = 20 + (10 - gintFontRatioT) * 2
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            frmJiTeachSEL_Paint(Me)
        End If
    End Sub
    Private Sub frmJiTeachSEL_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every entry, slot 0 included.
        Array.ForEach(chkSenPrn1, Sub(rbtn) rbtn.Dispose())
    End Sub
End Class
