' Shows one check box per teacher, each with a numeric order box beside it, so the user can pick
' teachers and set the order in which they are handled. The positions are laid out over pages
' whose size depends on a saved font ratio. Checking a box gives that teacher the next order
' number. Clearing a box or typing a new number renumbers the other checked teachers so the
' numbers stay 1..intTjunMax with no gaps. The OK path copies the ordered selection into
' WKintPrnOptTeach and opens frmJLessonDSEL; the finish path repaints frmJyugyo and re-enables
' mdi2019.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmJTeachDSEL
	Inherits System.Windows.Forms.Form
    ' ---------------------------------------------
    ' 機能        : 授業削除対象先生指定  (ver.3)
    '
    ' 返り値      :
    '
    ' 機能説明    :
    '
    ' 備考        :
    '
    ' 更新日付    : 
    ' 作成日付    : '97/01/24
    ' 更新履歴    : 20060317　フォームの幅、拡張用に変更
    '               (1)frmprn_Form_Resize
    '               (2)
    ' ---------------------------------------------

    Dim closetype As Integer = 2 '2-前画面へ戻る
    ''' <summary>
    ''' Form width multiplied by 15, the scale at which all layout arithmetic here is done before
    ''' dividing back by 15.
    ''' </summary>
    Dim WidthMax As Integer
    ''' <summary>
    ''' Teachers per page, which is PageLow columns times LowPer rows.
    ''' </summary>
    Dim PagePer As Integer 'ページあたり行数(各列行数) (ver.2)
    Dim PageMax As Integer 'ページ最大数
    ''' <summary>
    ''' Number of check-box columns that fit across WidthMax.
    ''' </summary>
    Dim PageLow As Integer '改行あたりの列数
    Dim PageNow As Integer '現在の表示ページ
    ''' <summary>
    ''' Rows per column, from the font ratio: 26 at ratio 7, 20 at 10, 14 at 13.
    ''' </summary>
    Dim LowPer As Integer '画面あたりの表示行数

    Dim teaRes As Integer 'パスワード認証時の戻り

    ''' <summary>
    ''' Only elements 7, 10 and 13 are filled, so the index equals the font ratio it selects.
    ''' </summary>
    Public Option4() As System.Windows.Forms.RadioButton

    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    Public txtSenPrin() As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Highest order number currently assigned; the next teacher checked without an order gets this
    ''' plus one.
    ''' </summary>
    Dim intTjunMax As Integer

    ''' <summary>
    ''' Moves teacher iTD from its stored order to the number typed in its box and shifts only the
    ''' checked teachers in between by one. Example: orders 1..5, teacher at 4 typed as 2: those at
    ''' 2 and 3 become 3 and 4, and iTD becomes 2. Typing 4 for the teacher at 2 instead moves 3 and
    ''' 4 down to 2 and 3. The mover itself is never caught by either range, because the bounds
    ''' exclude its old number.
    ''' </summary>
    Private Sub gintSenTeachR(ByVal iTD As Integer) 'add

        Dim i, j, k As Integer

        If gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            i = Val(txtSenPrin(iTD).Text)
            j = gintSenTeach(iTD).iJUN

            For k = 1 To gintTeach
                If gintSenTeach(k).FLG = 1 Then
                    If gintSenTeach(k).iJUN >= i And gintSenTeach(k).iJUN < j Then
                        gintSenTeach(k).iJUN = gintSenTeach(k).iJUN + 1
                        txtSenPrin(k).Text = Trim(Str(gintSenTeach(k).iJUN))
                    End If
                End If
            Next k
            gintSenTeach(iTD).iJUN = i

        ElseIf gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            i = gintSenTeach(iTD).iJUN
            j = Val(txtSenPrin(iTD).Text)

            For k = 1 To gintTeach
                If gintSenTeach(k).FLG = 1 Then
                    If gintSenTeach(k).iJUN > i And gintSenTeach(k).iJUN <= j Then
                        gintSenTeach(k).iJUN = gintSenTeach(k).iJUN - 1
                        txtSenPrin(k).Text = Trim(Str(gintSenTeach(k).iJUN))
                    End If
                End If
            Next k
            gintSenTeach(iTD).iJUN = j
        End If

    End Sub


    ''' <summary>
    ''' Removes teacher iTD from the ordering, closes the gap and recomputes intTjunMax. Example:
    ''' orders 1, 2, 3 with the 2 removed: the 3 becomes 2, and the maximum becomes 2. Unlike
    ''' gintSenTeachR, this loop shifts every teacher at or above the removed number without looking
    ''' at FLG.
    ''' </summary>
    Private Sub gintSenTeachD(ByVal iTD As Integer)

        Dim i, j, k As Integer

        i = gintSenTeach(iTD).iJUN
        ' Cleared before the loop, so this teacher's 0 is not caught by the i <= iJUN test
        ' whenever i is at least 1.
        gintSenTeach(iTD).iJUN = 0
        gintSenTeach(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""

        j = 0
        For k = 1 To gintTeach
            If i <= gintSenTeach(k).iJUN Then
                gintSenTeach(k).iJUN = gintSenTeach(k).iJUN - 1
                txtSenPrin(k).Text = Trim(Str(gintSenTeach(k).iJUN))
            End If
            If gintSenTeach(k).iJUN > j Then
                j = gintSenTeach(k).iJUN
            End If
        Next k

        intTjunMax = j
    End Sub



    ''' <summary>
    ''' Element 0 is the designer template, so it is ignored. Because order numbers are handed out
    ''' here, setting CheckState in code (search, combos, select all) numbers teachers in loop
    ''' order.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim Index As Integer = eventSender.Tag
        Dim i, j, k As Integer
        If Index = 0 Then Exit Sub

        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenTeach(Index).FLG = 1
            ' A teacher that still keeps an order number gets it back rather than a new one.
            If gintSenTeach(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenTeach(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
            End If
        Else
            Call gintSenTeachD(Index) 'add.97.03.13
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Index 0 and the inserted prompt at index 1 are skipped. After the user confirms, every
    ''' teacher whose strZoku2 contains the chosen text is checked, compared case-insensitively,
    ''' whether or not its box is enabled.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged

        Dim i As Integer
        Dim in_teachW As Integer
        Dim iw As Integer

        ' Load disables the combo while filling it, so the selection changes made during setup
        ' return here.
        If Combo1.Enabled = False Then Exit Sub
        in_teachW = 2

        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", 1, "科(ｺﾒﾝﾄ)指定")
                Case MsgBoxResult.Ok
                    in_teachW = 0
                    For i = 1 To gintTeach
                        If InStr(1, Teach(i).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                            in_teachW = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Same as the subject combo but matches strZoku1, only checks enabled boxes, and reports when
    ''' OK found no teacher.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim i As Integer
        Dim in_teachW As Integer
        Dim iw As Integer

        If Combo2.Enabled = False Then Exit Sub
        in_teachW = 2


        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", 1, "学年指定")
                Case MsgBoxResult.Ok
                    in_teachW = 0
                    For i = 1 To gintTeach
                        If InStr(1, Teach(i).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                            If chkSenPrn1(i).Enabled = True Then
                                chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                                in_teachW = 1
                            End If
                        End If
                    Next i
                Case MsgBoxResult.Cancel

            End Select
        End If
        ' Only reached as 0 when OK was pressed and nothing matched; Cancel or the prompt rows
        ' leave it at 2.
        If in_teachW = 0 Then
            MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Call MainAndSub.subHELPOpen("html/05045m9g.htm")

    End Sub


    ''' <summary>
    ''' Asks for a text and checks every teacher whose trimmed name contains it, using InStr with no
    ''' compare argument. The static flag stops a re-entered click from running a second search.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim i As Integer
        Dim wstr As String
        Dim w_kAR As Integer
        Static InCommand6Click As Boolean

        If InCommand6Click = True Then
            Exit Sub
        End If
        InCommand6Click = True

        ' Errors skip to the next statement, so the re-entry flag is still reset at the end.
        On Error Resume Next

        If gintTeach > 0 Then
            Dim w_kenFLG As Integer
            w_kenFLG = 0
            wstr = InputBox("検索する先生名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索")
            If wstr <> "" Then
                For w_kAR = 1 To gintTeach
                    If InStr(Trim(Teach(w_kAR).strName), Trim(wstr)) Then
                        w_kenFLG = 1
                        chkSenPrn1(w_kAR).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next w_kAR
                If w_kenFLG = 0 Then
                    MsgBox("[" & wstr & "]を含む先生が見つかりませんでした", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "先生名称の検索")
                End If
            End If
        End If
        InCommand6Click = False
        On Error GoTo 0
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The button's Tag selects the action: 0 confirm, 1 finish, 2 check all enabled, 3 clear all,
    ''' 4 next page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim in_txt As String

        Dim index As Integer = eventSender.Tag
        Select Case index
            Case 0
                Dim SelTeacherNum As Integer
                SelTeacherNum = 0
                For i = 1 To gintTeach
                    ' Counts only check boxes, since FormClosing rebuilds FLG from the boxes.
                    If chkSenPrn1(i).CheckState = CheckState.Checked Then SelTeacherNum += 1
                Next i
                If SelTeacherNum = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()
                'Cancel 取りやめます
            Case 1
                Select Case MsgBox("授業の削除を終わりますか", 4, "授業の削除")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()

                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        ' Nothing closes here; the value stays -1 until the next close attempt,
                        ' which FormClosing then cancels and resets to 2.
                        closetype = -1 '97/08/21

                End Select
                'すべて選択
            Case 2
                For i = 1 To gintTeach
                    If chkSenPrn1(i).Enabled = True Then
                        chkSenPrn1(i).CheckState = CheckState.Checked
                    End If
                Next i
                'すべて解除
            Case 3 '全てチェック外す

                For i = 1 To gintTeach
                    ' Each clear fires CheckStateChanged, so every teacher's order is removed in
                    ' turn.
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
                ' 表示頁切替
            Case 4
                ' Hides the current page, moves on with wrap-around, and shows the next. Example:
                ' PagePer 60, 90 teachers, PageMax 2: page 1 is 1..60, page 2 is 61..90, because
                ' the loop stops once i passes gintTeach.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintTeach Then Exit For
                    chkSenPrn1(i).Visible = False
                    txtSenPrin(i).Visible = False
                Next

                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If

                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintTeach Then Exit For
                    chkSenPrn1(i).Visible = True
                    txtSenPrin(i).Visible = True
                Next
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()


    End Sub

    Private Sub frmJTeachDSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer

        ' Builds the control arrays. Element 0 of the check and text arrays is then set to the
        ' designer controls, whose font and size scale the generated elements 1..gintTeach.
        ReDim Option4(13)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(13) = _Option4_13
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5)
        comSenPrn1(0) = _comSenPrn1_0
        comSenPrn1(1) = _comSenPrn1_1
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn1(4) = _comSenPrn1_4
        comSenPrn1(5) = _comSenPrn1_5

        ReDim txtSenPrin(-1)
        intTjunMax = 0
        Call CntMake.CheckBoxARM(chkSenPrn1, gintTeach)
        Call CntMake.TextBoxARM(txtSenPrin, gintTeach)

        chkSenPrn1(0) = _chkSenPrn1_0
        txtSenPrin(0) = _txtSenPrin_0

        ' ReDim without Preserve discards any earlier contents, so flags and orders come only from
        ' this fresh array.
        ReDim gintSenTeach(gintTeach + 1)

        comSenPrn1(5).Visible = False

        Combo2.Enabled = False

        Call MainAndSub.sComb2Set(Combo2, "")

        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        Call MainAndSub.sComb1Set(Combo1, "")

        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True

        ' Registry value with default 10; only 7, 10 and 13 tick a size option.
        gintFontRatioT = GetSetting("nordaLixT", "SIZE", "FontRatioT", 10)
        If gintFontRatioT = 13 Or gintFontRatioT = 10 Or gintFontRatioT = 7 Then Option4(gintFontRatioT).Checked = True
        LowPer = 20 + 2 * (10 - gintFontRatioT)

        Select Case gintPrnBANGO
            Case 41 '1クラス複数教室
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case 4 '[展開] 　行の分割
            Case 7 ' [展開] 枠の移動
            Case 1 ' 授業数計算

        End Select

        On Error Resume Next

        ' Runs under Resume Next, so a failed size change does not stop the load.
        If 15 * Me.Width > 15 * mdi2019.Width Then
            Me.Width = (15 * mdi2019.Width - (300 / GSngSysFntHRatio)) / 15 'add 97/08/18
        End If
        If gintTeach > 16 Then '97/06/19
            ' Width fits enough columns for all teachers. Example: 50 teachers, LowPer 20, ratio
            ' factor 1: (Int(2.5)+1)*1700 = 5100, plus 1668 = 6768, divided by 15 gives 451 px.
            ' That is below the 8300/15 minimum, so the form is widened to 553.
            Me.Width = ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 480 / GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / GSngSysFntHRatio
            Me.Height = 5600 / 15 / GSngSysFntHRatio
        End If

        WidthMax = Me.Width * 15

        '###248
        If (Me.Width * 15) < 8300 / GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / GSngSysFntHRatio
        End If
        WidthMax = Me.Width * 15
        ' Example: width 553 gives WidthMax 8295, so (8295-1668)/1700 = 3.9 and PageLow is 3 at
        ' ratio 10. PagePer is then 60, and 50 teachers make PageMax Int(49/60)+1 = 1.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((gintTeach - 1) / PagePer) + 1
        PageNow = 1

        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = (WidthMax - 200 - (15 * comSenPrn1(4).Width)) / 15
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        ' Places, sizes and fills each teacher's pair of controls, and restores its saved order
        ' and flag.
        For i = 1 To gintTeach

            If gintTColorFlg = 0 Then 'というかオリジナル
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
            End If

            ' Row within the column. Example: LowPer 20, PagePer 60, i = 23: (22 Mod 60) Mod 20 =
            ' 2, so 2*280+750 = 1310, which is about 87 px at ratio factor 1.
            chkSenPrn1(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 750) / 15 / GSngSysFntHRatio

            ' Column within the page. A True comparison is -1 in VB, so at ratio 7 the divisor is
            ' LowPer-1. Example: i = 23, LowPer 20: column 1 gives 1700+700 = 2400, which is 160
            ' px.
            chkSenPrn1(i).Left = (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / 15 / GSngSysFntHRatio

            chkSenPrn1(i).Text = Trim(Teach(i).strName)
            chkSenPrn1(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(i).Enabled = False
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = 13

            txtSenPrin(i).Font = FandS.CFontSize(txtSenPrin(i).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(i).Height = (15 * txtSenPrin(0).Height * gintFontRatioT / 10) / 15
            txtSenPrin(i).Width = ((15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20)) / 15

            chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)

            chkSenPrn1(i).Height = (15 * chkSenPrn1(0).Height * gintFontRatioT / 10) / 15
            ' True is -1, so subtracting the comparisons adds 50 for any ratio other than 10 and
            ' another 280 at 13. Example: ratio 13, template width 100: 1950+50+280 = 2280, which
            ' gives 152 px.
            chkSenPrn1(i).Width = ((15 * chkSenPrn1(0).Width * gintFontRatioT / 10) - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280) / 15

            '###248
            If Len(Trim(Teach(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Teach(i).strName))
                chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Teach(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 750) / 15 / GSngSysFntHRatio
            ' The order box sits directly to the left of its check box.
            txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).Enabled = False
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio

            ' Drops order values outside 1..gintTeach.
            If gintSenTeach(i).iJUN > 0 And gintSenTeach(i).iJUN <= gintTeach Then
                txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
            Else
                gintSenTeach(i).iJUN = 0
                txtSenPrin(i).Text = ""
            End If
            ' FLG is cast straight to CheckState, so 1 is Checked. This runs before the handler is
            ' attached at the end of Load, so restoring flags does not renumber anything.
            chkSenPrn1(i).CheckState = CType(gintSenTeach(i).FLG, CheckState)

        Next i

        ' Every box starts disabled; only teachers named as CRLT.intT by at least one JUGYO entry
        ' become selectable.
        For i = 1 To gintJyugyo
            If JUGYO(i).CRLT.intT > 0 And JUGYO(i).CRLT.intT <= gintTeach Then
                chkSenPrn1(JUGYO(i).CRLT.intT).Enabled = True
                txtSenPrin(JUGYO(i).CRLT.intT).Enabled = True
            End If
        Next i

        Me.Controls.AddRange(Me.chkSenPrn1)
        Me.Controls.AddRange(Me.txtSenPrin)

        ' Attached last so the CheckState assignments above do not reach
        ' chkSenPrn1_CheckStateChanged.
        Handlers.ControlCheckStateChanged(Me.chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)

    End Sub
    ''' <summary>
    ''' Re-runs the Load layout for the current font ratio, here with an 8668 minimum width. It
    ''' keeps PageNow unless it is now outside 1..PageMax, and stops after the paging values while
    ''' the form is hidden. Enabled states are left as Load set them.
    ''' </summary>
    Private Sub frmJTeachDSEL_Paint(ByVal eventSender As Object) '###166 6/25

        Dim i As Integer


        Me.SuspendLayout()

        On Error Resume Next
        If 15 * Me.Width > 15 * mdi2019.Width Then
            Me.Width = (15 * mdi2019.Width - (300 / GSngSysFntHRatio)) / 15 'add 97/08/18
        End If

        If gintTeach > 16 Then '97/06/19
            Me.Width = ((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 15 / GSngSysFntHRatio
            Me.Height = 480 / GSngSysFntHRatio
        Else
            Me.Width = 8668 / 15 / GSngSysFntHRatio
            Me.Height = 5600 / 15 / GSngSysFntHRatio
        End If

        WidthMax = Me.Width * 15

        If (Me.Width * 15) < 8668 / GSngSysFntHRatio Then
            Me.Width = 8668 / 15 / GSngSysFntHRatio
        End If
        WidthMax = Me.Width * 15
        ' Same column count as in Load, with the operations in a different order.
        PageLow = Int(((WidthMax - 1668) / 1700) * 10 * GSngSysFntHRatio / gintFontRatioT)
        PagePer = PageLow * LowPer
        PageMax = Int((gintTeach - 1) / PagePer) + 1 'add (ver.2)
        If PageNow > PageMax Or PageNow <= 0 Then
            PageNow = 1
        End If

        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = (WidthMax - 200 - (15 * comSenPrn1(4).Width)) / 15
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        If Visible = False Then
            Me.ResumeLayout(True)
            Exit Sub
        End If

        '97/06/19
        'Resize後の先生の配置
        For i = 1 To gintTeach


            If gintTColorFlg = 0 Then 'というかオリジナル
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(i).lngColor)
            End If

            chkSenPrn1(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 750) / 15 / GSngSysFntHRatio

            chkSenPrn1(i).Left = (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioT = 7)) * 20 + 700) / 15 / GSngSysFntHRatio

            chkSenPrn1(i).Text = Trim(Teach(i).strName)
            chkSenPrn1(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio

            txtSenPrin(i).Font = FandS.CFontSize(txtSenPrin(i).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
            txtSenPrin(i).Height = (15 * txtSenPrin(0).Height * gintFontRatioT / 10) / 15 / GSngSysFntHRatio
            txtSenPrin(i).Width = ((15 * txtSenPrin(0).Width * (10 + gintFontRatioT) / 20)) / 15

            chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)

            chkSenPrn1(i).Height = (15 * chkSenPrn1(0).Height * gintFontRatioT / 10) / 15 / GSngSysFntHRatio
            chkSenPrn1(i).Width = ((15 * chkSenPrn1(0).Width * gintFontRatioT / 10) - (gintFontRatioT <> 10) * 50 - (gintFontRatioT = 13) * 280) / 15

            '###248
            If Len(Trim(Teach(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Teach(i).strName))
                chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(Teach(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20) + 750) / 15 / GSngSysFntHRatio
            txtSenPrin(i).Left = chkSenPrn1(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 15 * gintFontRatioT / 10 / GSngSysFntHRatio
            If gintSenTeach(i).iJUN > 0 And gintSenTeach(i).iJUN <= gintTeach Then
                txtSenPrin(i).Text = Trim(Str(gintSenTeach(i).iJUN))
            Else
                gintSenTeach(i).iJUN = 0
                txtSenPrin(i).Text = ""
            End If
            chkSenPrn1(i).CheckState = CType(gintSenTeach(i).FLG, CheckState)

        Next i

        Me.ResumeLayout(True)

        Exit Sub

    End Sub

    ''' <summary>
    ''' A pending -1 cancels this close once. Otherwise FLG is rebuilt from the boxes and the
    ''' closing path is chosen.
    ''' </summary>
    Private Sub frmJTeachDSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i, TarNo As Integer


        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If

        TarNo = 0
        For i = 1 To gintTeach
            If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                gintSenTeach(i).FLG = 1
                TarNo = TarNo + 1
            Else
                gintSenTeach(i).FLG = 0
            End If
        Next i

        If closetype = 2 Then
            Call frmJyugyo.frmJyugyo_Paint(frmJyugyo, True) '###166 6/25
            mdi2019.Enabled = True
        Else
            ' An OK close with nothing checked is cancelled, and the next close attempt becomes a
            ' plain return.
            If TarNo = 0 Then
                MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                closetype = 2
                Exit Sub
            End If

            ' Teachers with an order are cloned with iNum set to their teacher index; the rest get
            ' FLG 0 and iNum 0. Element 0's iNum carries the highest order number.
            ReDim WKintPrnOptTeach(gintTeach + 1)

            For i = 1 To gintTeach
                If gintSenTeach(i).iJUN > 0 Then
                    WKintPrnOptTeach(i) = gintSenTeach(i).Clones()
                    WKintPrnOptTeach(i).iNum = i
                Else
                    WKintPrnOptTeach(i).FLG = 0
                    WKintPrnOptTeach(i).iNum = 0
                End If
            Next i
            intTjunMaxMAX = intTjunMax
            WKintPrnOptTeach(0).iNum = intTjunMax

            ' The form is hidden and the next dialog runs modally inside this handler, so this
            ' close finishes only after frmJLessonDSEL returns.
            Me.Visible = False

            Call frmJyugyo.grdJyu_ALL()
            Call frmJyugyo.frmJyugyo_Paint(frmJyugyo, True) '###166 6/25

            Call frmJLessonDSEL.ShowDialog(mdi2019)
        End If

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Tag holds the ratio 7, 10 or 13. The ratio is saved for later opens, and the rows and layout
    ''' are recomputed.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged

        Dim Index As Integer
        If eventSender.Checked Then

            Index = eventSender.Tag

            gintFontRatioT = Index

            Call SaveSetting("nordaLixT", "SIZE", "FontRatioT", gintFontRatioT)

            LowPer = 20 + 2 * (10 - gintFontRatioT)

            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)

            Call frmJTeachDSEL_Paint(Me) '###166 6/25

        End If
    End Sub

    ''' <summary>
    ''' An empty order box checks its teacher, which assigns the next number. The form's Accept and
    ''' Cancel buttons are removed so that Enter and Esc reach txtSenPrin_KeyPress.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        Static InTxtSenPrinENTER As Boolean

        If InTxtSenPrinENTER = True Then
            Exit Sub
        End If
        InTxtSenPrinENTER = True

        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If

        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing

        Call MainAndSub.Text_Sel(txtSenPrin(Index)) 'add 97/02/06

        InTxtSenPrinENTER = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        ' Enter commits the typed number. Esc puts back the stored order first. Either way the key
        ' is swallowed and focus moves to the OK button.
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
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
    ''' Converts full-width characters to narrow ones so Val reads full-width digits. An empty box
    ''' unchecks the teacher. A value above intTjunMax is clamped to it, and a value below 1 reverts
    ''' to the stored order. Example: stored 3 and typed 0 leave 3, so nothing moves.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static InTxtSenPrinLEAVE As Boolean

        If InTxtSenPrinLEAVE = True Then
            Exit Sub
        End If
        InTxtSenPrinLEAVE = True

        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenTeach(Index).iJUN))
            End If
            Call gintSenTeachR(Index)
        End If


        ' Restores the default buttons removed on Enter.
        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)

        InTxtSenPrinLEAVE = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes every control in both arrays, including element 0.
    ''' </summary>
    Private Sub frmJTeachDSEL_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(Of System.Windows.Forms.CheckBox)(Me.chkSenPrn1, (Sub(cbox As System.Windows.Forms.CheckBox) cbox.Dispose()))
        Array.ForEach(Of System.Windows.Forms.TextBox)(Me.txtSenPrin, (Sub(tbox As System.Windows.Forms.TextBox) tbox.Dispose()))
    End Sub
End Class
