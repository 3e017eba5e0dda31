' Lets the user pick the teachers for a new lesson registration and set their order. One checkbox
' and one number box per teacher are built at run time. Checking a teacher gives it the next order
' number, unchecking removes it and closes the gap, and typing a number moves it and shifts the
' others; all of this is kept in prin.gintSenTeach, with intTjunMax as the highest number.
' Teachers can be checked in bulk by attribute combos, by a name search or by check-all, and each
' of these goes through the same checkbox handler. The layout splits the boxes into columns and
' pages sized from the parent window width and a font ratio chosen by radio buttons and saved in
' user settings. On Next, FormClosing copies the checked teachers in order into
' prin.WKintPrnOptTeach and opens frmKLessonSEL; a close while closetype still holds its starting
' value 2 skips that step.
Option Strict Off
Option Explicit On

Partial Friend Class frmKTeachSEL
	Inherits System.Windows.Forms.Form
    'クラス名:frmKTeachSEL.frm
    '授業の先生登録

    '呼び出し元:frmMENU.frm

    '-------------------------------------------------
    'メニューのクリック処理         frmKTeachSEL.frm

    'テーブル：Read:Teacher.mdb

    'メニュー・ボタンのロジック、ラジオボタンのロジック
    '-------------------------------------------------
    Dim closetype As Integer = 2


    '画面変数定義（一覧）
    Dim WidthMax As Integer '     画面の表示幅の最大
    ''' <summary>
    ''' Teachers per page: rows per column times columns per page. Load and Paint use it to decide
    ''' each control's page and its slot on that page.
    ''' </summary>
    Dim PagePer As Integer '      １ページの表示数
    ''' <summary>
    ''' Recomputed in Load and Paint as Int((count - 1) / PagePer) + 1, so 90 teachers at 40 per
    ''' page give 3 pages.
    ''' </summary>
    Dim PageMax As Integer '      表示ページの最大
    ''' <summary>
    ''' Holds how many columns fit across the form width, computed from WidthMax and the font ratio;
    ''' it is not a row.
    ''' </summary>
    Dim PageLow As Integer '      表示１行
    ''' <summary>
    ''' The current page, counted from 1. The page button cycles it, and Paint resets it to 1 when
    ''' it falls outside 1..PageMax.
    ''' </summary>
    Dim PageNow As Integer '      現在の表示ページ
    ''' <summary>
    ''' Rows per column, 20 + 2 * (10 - font ratio): 26 at ratio 7, 20 at 10 and 14 at 13, so
    ''' smaller text fits more names in a column.
    ''' </summary>
    Dim LowPer As Integer '       画面１行の表示数
    Dim teaRes As Integer '       先生用のリソースファイルの列
    ''' <summary>
    ''' Highest order number in use. Checking an unnumbered teacher takes the next value, unchecking
    ''' recomputes it, the number box clamps input to it, and FormClosing caps it at 32.
    ''' </summary>
    Dim intTjunMax As Integer


    ''' <summary>
    ''' Moves teacher iTD from its stored order number to the number now in its box, shifting each
    ''' checked teacher in between by one so the numbers stay consecutive. The box must already hold
    ''' the new value and iJUN the old one. With 1..5, typing 2 for the holder of 5 bumps 2,3,4 to
    ''' 3,4,5 and then sets it to 2; typing 4 for the holder of 2 lowers 3,4 to 2,3 and then sets it
    ''' to 4.
    ''' </summary>
    Private Sub gintSenTeachR(ByVal iTD As Integer)
        Dim i As Integer
        Dim intStart As Integer
        Dim intTMax As Integer
        ' Moving earlier shifts the range [new, old) up; the moved teacher still holds the old
        ' number, so the range leaves it out.
        If prin.gintSenTeach(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            intStart = Val(txtSenPrin(iTD).Text)
            intTMax = prin.gintSenTeach(iTD).iJUN
            For i = 1 To 定義.gintTeach
                If prin.gintSenTeach(i).FLG = 1 Then
                    If prin.gintSenTeach(i).iJUN >= intStart And prin.gintSenTeach(i).iJUN < intTMax Then
                        prin.gintSenTeach(i).iJUN = prin.gintSenTeach(i).iJUN + 1
                        txtSenPrin(i).Text = Trim(Str(prin.gintSenTeach(i).iJUN))
                    End If
                End If
            Next i
            prin.gintSenTeach(iTD).iJUN = intStart
        ElseIf prin.gintSenTeach(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            intStart = prin.gintSenTeach(iTD).iJUN
            intTMax = Val(txtSenPrin(iTD).Text)
            For i = 1 To 定義.gintTeach
                If prin.gintSenTeach(i).FLG = 1 Then
                    If prin.gintSenTeach(i).iJUN > intStart And prin.gintSenTeach(i).iJUN <= intTMax Then
                        prin.gintSenTeach(i).iJUN = prin.gintSenTeach(i).iJUN - 1
                        txtSenPrin(i).Text = Trim(Str(prin.gintSenTeach(i).iJUN))
                    End If
                End If
            Next i
            prin.gintSenTeach(iTD).iJUN = intTMax
        End If
    End Sub

    'UPGRADE_NOTE: 変数 gintSenTeachD はユーザー定義タイプで定義されているためアップグレードされませんでした。詳細については、次をクリックしてください: 'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub gintSenTeachD(ByVal iTD As Integer)
        Dim i As Integer
        Dim intStart As Integer
        Dim intTjunMax As Integer
        intStart = prin.gintSenTeach(iTD).iJUN
        prin.gintSenTeach(iTD).iJUN = 0
        prin.gintSenTeach(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        intTjunMax = 0
        For i = 1 To 定義.gintTeach
            If intStart <= prin.gintSenTeach(i).iJUN Then
                prin.gintSenTeach(i).iJUN = prin.gintSenTeach(i).iJUN - 1
                txtSenPrin(i).Text = Trim(Str(prin.gintSenTeach(i).iJUN))
            End If
            ' The maximum is taken after the decrement, so it reflects the new numbering.
            If prin.gintSenTeach(i).iJUN > intTjunMax Then intTjunMax = prin.gintSenTeach(i).iJUN
        Next i
        ' The local variable shadows the field, so its result is written back to the field
        ' explicitly.
        Me.intTjunMax = intTjunMax
    End Sub
    'UPGRADE_WARNING: Event chkSenPrn1.CheckStateChanged をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim intTTag As Integer
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
        intTTag = eventSender.Tag
        ' Index 0 is the design-time template placed in the arrays by Load, not a teacher.
        If intTTag = 0 Then Exit Sub
        If chkSenPrn1(intTTag).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintSenTeach(intTTag).FLG = 1
            If prin.gintSenTeach(intTTag).iJUN > 0 Then
                txtSenPrin(intTTag).Text = Trim(Str(prin.gintSenTeach(intTTag).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                prin.gintSenTeach(intTTag).iJUN = intTjunMax
                txtSenPrin(intTTag).Text = Trim(Str(prin.gintSenTeach(intTTag).iJUN))
            End If
        Else ' If chkSenPrn1(intTTag).CheckState = 1 Then
            Call gintSenTeachD((intTTag))
        End If ' If chkSenPrn1(intTTag).CheckState = 1 Then
    End Sub

    '科・クラス1コンボボックスのクリック処理
    '-------------------------------------------------
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dim i As Integer
        Dim intZW As Integer
        '未処理エラースルー
        If Combo1.Enabled = False Then
            ' Load disables the combo while filling it and selecting the prompt, so those
            ' selection changes leave here without asking.
            Exit Sub
        End If
        '選択件数チェック
        intZW = 2
        ' Indexes 0 and 1 are skipped; index 1 is the prompt item Load inserts and selects.
        If Combo1.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "科(ｺﾒﾝﾄ)指定")
                Case MsgBoxResult.Ok '選択あり
                    intZW = 0
                    For i = 1 To 定義.gintTeach
                        ' CompareMethod.Text matches without regard to case, and the text may
                        ' appear anywhere in the attribute.
                        If InStr(1, 定義.Teach(i).strZoku2, Trim(FandS.CMBGetItemString(Combo1, Combo1.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                            intZW = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If
    End Sub
    '学年コンボボックスのクリック処理
    '-------------------------------------------------
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim i As Integer
        Dim intZW As Integer
        '未処理エラースルー
        If Combo2.Enabled = False Then
            Exit Sub
        End If
        '選択件数チェック
        intZW = 2
        If Combo2.SelectedIndex > 1 Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "学年指定")
                Case MsgBoxResult.Ok '選択あり
                    intZW = 0
                    For i = 1 To 定義.gintTeach
                        If InStr(1, 定義.Teach(i).strZoku1, Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                            intZW = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If
        ' intZW stays 2 when the dialog was not shown or was cancelled, becomes 0 on OK and 1 on a
        ' match, so this notice appears only after OK with no matching teacher.
        If intZW = 0 Then
            MsgBox("指定された学年の属性を持つ先生が見つかりませんでした。先生の詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
        End If
    End Sub

    '校務ほか情報コンボボックスのクリック処理
    '-------------------------------------------------
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        Dim i As Integer
        Dim intZW As Integer
        '未処理エラースルー
        If Combo3.Enabled = False Then
            Exit Sub
        End If
        '選択件数チェック
        intZW = 2
        If Combo3.SelectedIndex > 1 And Combo3.Enabled = True Then
            Select Case MsgBox(FandS.CMBGetItemString(Combo3, Combo3.SelectedIndex) & "の先生を追加します", MsgBoxStyle.OkCancel, "校務ほかの指定")
                Case MsgBoxResult.Ok '選択あり
                    intZW = 0
                    For i = 1 To 定義.gintTeach
                        If InStr(1, 定義.Teach(i).strZoku4, Trim(FandS.CMBGetItemString(Combo3, Combo3.SelectedIndex)), CompareMethod.Text) > 0 Then
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                            intZW = 1
                        End If
                    Next i
                Case MsgBoxResult.Cancel
            End Select
        End If
    End Sub


    'ヘルプ　ボタン のクリック処理
    '-------------------------------------------------
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call MainAndSub.subHELPOpen("html/05045m9e.htm")
    End Sub

    '先生名称検索ボタンのクリック処理
    '-------------------------------------------------
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' A Static flag keeps its value between calls and blocks a second run while one is in
        ' progress.
        Static flg As Boolean
        Dim findstr As String
        Dim lngC As Integer
        Dim chkCtr As Integer

        '連発防止
        If flg Then Exit Sub
        flg = True
        'エラートラップ
        Err.Clear()
        ' Errors inside are skipped, and the flag is cleared at the end either way, so the button
        ' stays usable.
        On Error Resume Next
        If 定義.gintTeach > 0 Then
            lngC = 0
            findstr = InputBox("検索する先生名称を入力してください" & Chr(13) & Chr(13) & "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索", "")
            ' A cancelled input box returns an empty string, which skips the search.
            If findstr <> "" Then
                For chkCtr = 1 To 定義.gintTeach
                    ' A nonzero InStr position counts as True. With no compare method given, case
                    ' handling follows the project's Option Compare setting.
                    If InStr(Trim(定義.Teach(chkCtr).strName), Trim(findstr)) Then
                        lngC = 1
                        chkSenPrn1(chkCtr).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next chkCtr
                If lngC = 0 Then
                    MsgBox("[" & findstr & "]を含む先生が見つかりませんでした", MsgBoxStyle.Critical, "先生名称の検索")
                End If
            End If
        End If
        flg = False
        Err.Clear()
    End Sub

    '次へ・キャンセル・全選択・全解除・変更分ボタン,ページ切り替えのクリック処理
    '-------------------------------------------------------------------------------
    'UPGRADE_WARNING: Event comSenPrn1.Click をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim i As Integer
        Dim intZWS As Integer
        '選択番号
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
        Select Case CInt(eventSender.Tag)
            Case 0 '次へボタンのクリック処理

                ' Counts the checked boxes; nothing is closed unless at least one is checked.
                intZWS = 0
                For i = 1 To 定義.gintTeach
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        intZWS = intZWS + 1
                    End If
                Next i
                If intZWS = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                Else
                    ' More than 32 checked teachers is refused; FormClosing also caps the order
                    ' numbers at 32.
                    If intZWS > 32 Then
                        MsgBox("選択されている先生の数が多すぎます。一度の授業登録は３０人以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                        Exit Sub
                    End If
                End If

                ' closetype 1 makes FormClosing build the ordered list and open the next form.
                Me.closetype = 1
                Me.Close()
            Case 1 'ｷｬﾝｾﾙボタンのクリック処理

                ' With YesNo buttons, only Yes or No comes back; Yes closes as a cancel and No
                ' stores -1.
                Select Case MsgBox("登録をキャンセルしますか", MsgBoxStyle.YesNo, "授業・選択授業の新規登録")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        Me.closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        ' -1 makes the next FormClosing refuse one close and reset closetype to 2.
                        Me.closetype = -1
                End Select

            Case 2 'チェックボタンのクリック処理
                ' Each change runs the checkbox handler, so unnumbered teachers get numbers in
                ' index order.
                For i = 1 To 定義.gintTeach
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next i

            Case 3 'チェックはずしボタンのクリック処理
                ' Each change runs gintSenTeachD, removing teachers from the order one by one in
                ' index order.
                For i = 1 To 定義.gintTeach
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i

            Case 4 '表示頁切替ボタンのクリック処理
                ' Hides the current page's range; Exit For stops at the last teacher on a short
                ' final page, so with 90 teachers at 40 per page, page 3 covers 81..90.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = False
                    txtSenPrin(i).Visible = False
                Next i
                ' After the last page, it wraps back to page 1.
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > 定義.gintTeach Then
                        Exit For
                    End If
                    chkSenPrn1(i).Visible = True
                    txtSenPrin(i).Visible = True
                Next i
        End Select

    End Sub

    '-------------------------------------------------------------------
    'frmKTeachSEL Load処理
    '-------------------------------------------------------------------
    Private Sub frmKTeachSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim cProw As Integer
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        ' The array is indexed by the font ratio itself (7, 10, 13), with the other slots Nothing,
        ' so Option4(gintFontRatioT) picks the matching button.
        Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
        intTjunMax = 0
        'チェックボックスのコントロールアレイを生成する（個数指定）
        CntMake.CheckBoxARM(chkSenPrn1, 定義.gintTeach)
        '表示テキストボックスの初期化（個数指定）
        CntMake.TextBoxARM(txtSenPrin, 定義.gintTeach)
        ' ReDim without Preserve reallocates the array, so the teacher entries start from default
        ' values; indexes 1..gintTeach address teachers.
        ReDim prin.gintSenTeach(定義.gintTeach + 1)

        '画面部品の配置
        comSenPrn1(5).Visible = False
        ' Disabled while filling, so the SelectedIndexChanged handlers exit without asking.
        Combo2.Enabled = False
        MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Combo1.Enabled = False
        MainAndSub.sComb1Set(Combo1, "")
        Combo1.Items.Insert(1, "科(ｺﾒﾝﾄ)指定")
        Combo1.SelectedIndex = 1
        Combo1.Enabled = True
        Combo3.Enabled = False
        MainAndSub.sComb3Set(Combo3, "")
        Combo3.Items.Insert(1, "校務ほかの指定")
        Combo3.SelectedIndex = 1
        Combo3.Enabled = True
        'プリント文字サイズ等の設定
        定義.gintFontRatioT = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioT", CStr(10)))
        ' Only the three ratios that have a radio button are selected; any other stored value
        ' still drives the layout.
        If 定義.gintFontRatioT = 13 Or 定義.gintFontRatioT = 10 Or 定義.gintFontRatioT = 7 Then
            Option4(定義.gintFontRatioT).Checked = True
        End If
        LowPer = 20 + 2 * (10 - 定義.gintFontRatioT)
        ' VB Select Case does not fall through, so cases 1, 4 and 7 do nothing and only 41 moves
        ' the help button and shows button 5.
        Select Case prin.gintPrnBANGO
            Case 1 ' 授業進行予定表（１頁・縦）
            Case 4 ' 時間割一括処理
            Case 7 ' 座席表（縦）
            Case 41 '座席表（縦）
                Command1.Left = 360
                comSenPrn1(5).Visible = True
        End Select
        '先生の表示幅を列数に合わせる
        On Error Resume Next
        ' Sizes are computed in twips (15 per pixel) and divided by 15 for pixels. The start is
        ' the parent width minus 300 twips scaled by GSngSysFntHRatio.
        Me.Width = 1 / 15 * (15 * My.Forms.mdi2019.Width - 300 / 定義.GSngSysFntHRatio)
        ' WidthMax is the widest the form may grow, in twips.
        WidthMax = 15 * Me.Width
        If 定義.gintTeach > 16 Then
            ' Width fits one more column than full columns of LowPer names, each 1700 / LowPer *
            ' 20 twips, plus a fixed 1668. With LowPer 20 and 50 teachers, that is 3 * 1700 + 1668
            ' = 6768 twips, about 451 pixels before dividing by GSngSysFntHRatio.
            Me.Width = 1 / 15 * ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio
            Me.Height = 6600 / 15 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
            Me.Height = 5600 / 15 / 定義.GSngSysFntHRatio
        End If
        ' Too wide for the parent: the width is cut to whole columns fitting WidthMax and the form
        ' moves to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' The form is never narrower than 8300 twips after scaling.
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        '表示可能先生数（最大）
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700 * 10 / 定義.gintFontRatioT)
        '表示ページ当たりの先生数
        PagePer = PageLow * LowPer
        '表示ページ最大
        PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            ' Right-aligns the page button 200 twips from the form's edge.
            comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        'chkSenPrn1,txtSenPrin をコントロール配列にする　0番目をロード
        chkSenPrn1(0) = _chkSenPrn1_0
        ' Slot 0 holds the designer controls, whose font and size are the base the teacher
        ' controls scale from.
        txtSenPrin(0) = _txtSenPrin_0
        For cProw = 1 To 定義.gintTeach
            'フォント・位置等を指定する
            If 定義.gintTColorFlg = 0 Then
                ' Uses a fixed OLE colour unless per-teacher colours are enabled, in which case
                ' each teacher's lngColor is used.
                chkSenPrn1(cProw).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(cProw).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(cProw).lngColor)
            End If
            ' (cProw - 1) Mod PagePer is the slot on the page; Mod LowPer gives the row, and the
            ' slot divided by LowPer gives the column. Rows are 250 * 20 / LowPer twips apart from
            ' 750. With LowPer 20 and PagePer 40, teacher 27 is slot 26, row 6, column 1, top 2250
            ' twips.
            chkSenPrn1(cProw).Top = 1 / 15 * (((((cProw - 1) Mod PagePer) Mod LowPer) * 250) / LowPer * 20 + 750) / 定義.GSngSysFntHRatio
            ' True is -1 in VB, so at ratio 7 the divisor becomes LowPer - 1 (25, not 26),
            ' widening the columns. The checkbox starts 700 twips in and the number box at 300.
            chkSenPrn1(cProw).Left = 1 / 15 * (Int(((cProw - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 700) / 定義.GSngSysFntHRatio
            chkSenPrn1(cProw).Text = Trim(定義.Teach(cProw).strName)
            ' Shown only when the teacher's page is the current one.
            chkSenPrn1(cProw).Visible = ((Int((cProw - 1) / PagePer) + 1) = PageNow)
            chkSenPrn1(cProw).TabIndex = cProw
            chkSenPrn1(cProw).Height = 13
            txtSenPrin(cProw).Font = FandS.NFontSize(txtSenPrin(cProw).Font, txtSenPrin(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
            txtSenPrin(cProw).Height = 1 / 15 * (15 * txtSenPrin(0).Height * 定義.gintFontRatioT / 10)
            txtSenPrin(cProw).Width = 1 / 15 * (15 * txtSenPrin(0).Width * (10 + 定義.gintFontRatioT) / 20)
            chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
            chkSenPrn1(cProw).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioT / 10)
            ' With True as -1, subtracting these adds 50 twips at any ratio other than 10, and 300
            ' in all at ratio 13.
            chkSenPrn1(cProw).Width = 1 / 15 * ((15 * chkSenPrn1(0).Width * 定義.gintFontRatioT / 10) - (定義.gintFontRatioT <> 10) * 50 - (定義.gintFontRatioT = 13) * 250)
            ' A name of 6 or more characters gets a tooltip with the full name and a font 2 points
            ' smaller; at 9 or more, 3.5 points smaller.
            If Len(Trim(定義.Teach(cProw).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(cProw), Trim(定義.Teach(cProw).strName)) 'ツールチップの設定
                chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(cProw).Font.SizeInPoints - 2)
                If Len(Trim(定義.Teach(cProw).strName)) >= 9 Then
                    chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(cProw).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(cProw).Top = 1 / 15 * (((((cProw - 1) Mod PagePer) Mod LowPer) * 250) / LowPer * 20 + 750) / 定義.GSngSysFntHRatio
            txtSenPrin(cProw).Left = 1 / 15 * (Int(((cProw - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 300) / 定義.GSngSysFntHRatio
            txtSenPrin(cProw).Visible = ((Int((cProw - 1) / PagePer) + 1) = PageNow)
            txtSenPrin(cProw).TabIndex = cProw
            txtSenPrin(cProw).Height = 15 * 定義.gintFontRatioT / 10 / 定義.GSngSysFntHRatio
            '座席表の初期化
            If prin.gintSenTeach(cProw).iJUN > 0 And prin.gintSenTeach(cProw).iJUN <= 定義.gintTeach Then
                txtSenPrin(cProw).Text = Trim(Str(prin.gintSenTeach(cProw).iJUN))
            Else
                prin.gintSenTeach(cProw).iJUN = 0
                txtSenPrin(cProw).Text = ""
            End If
            ' FLG values 0 and 1 map to Unchecked and Checked; the handlers are not yet attached,
            ' so no numbering runs.
            chkSenPrn1(cProw).CheckState = prin.gintSenTeach(cProw).FLG
        Next cProw
        ' Attached in code because the arrays exist only at run time, out of reach of Handles
        ' clauses.
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        ' The run-time controls must join the form's Controls collection to be displayed.
        Me.Controls.AddRange(txtSenPrin)
        Me.Controls.AddRange(chkSenPrn1)
    End Sub
    '---------------------------------------------------------------------------------
    'frmKTeachSEL　ペイント
    '---------------------------------------------------------------------------------
    Private Sub frmKTeachSEL_Paint(ByVal eventSender As System.Object)
        Dim cProw As Integer

        '先生の表示幅を列数に合わせる
        On Error Resume Next
        Me.Width = 1 / 15 * (15 * My.Forms.mdi2019.Width - 300 / 定義.GSngSysFntHRatio)
        WidthMax = 15 * Me.Width
        If 定義.gintTeach > 16 Then
            Me.Width = 1 / 15 * ((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio
            Me.Height = 6600 / 15 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
            Me.Height = 5600 / 15 / 定義.GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
            Me.Width = 8300 / 15 / 定義.GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        '表示可能先生数（最大）
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700 * 10 / 定義.gintFontRatioT)
        '表示ページ当たりの先生数
        PagePer = PageLow * LowPer
        '表示ページ最大
        PageMax = Int((定義.gintTeach - 1) / PagePer) + 1
        ' A ratio change can shrink the page count, so an out-of-range page returns to 1.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 1 / 15 * (WidthMax - 200 - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        ' Sizing and paging still apply while the form is hidden; only the placement loop is
        ' skipped.
        If Not Me.Visible Then Exit Sub

        '座席の配置
        For cProw = 1 To 定義.gintTeach
            'フォント・位置等を指定する
            If 定義.gintTColorFlg = 0 Then
                chkSenPrn1(cProw).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(cProw).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(cProw).lngColor)
            End If
            chkSenPrn1(cProw).Top = 1 / 15 * (((((cProw - 1) Mod PagePer) Mod LowPer) * 250) / LowPer * 20 + 750) / 定義.GSngSysFntHRatio
            chkSenPrn1(cProw).Left = 1 / 15 * (Int(((cProw - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 700) / 定義.GSngSysFntHRatio
            chkSenPrn1(cProw).Text = Trim(定義.Teach(cProw).strName)
            chkSenPrn1(cProw).Visible = ((Int((cProw - 1) / PagePer) + 1) = PageNow)
            chkSenPrn1(cProw).TabIndex = cProw
            chkSenPrn1(cProw).Height = (15 * 定義.gintFontRatioT / 10) / 定義.GSngSysFntHRatio
            txtSenPrin(cProw).Font = FandS.NFontSize(txtSenPrin(cProw).Font, txtSenPrin(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
            txtSenPrin(cProw).Height = 1 / 15 * (15 * txtSenPrin(0).Height * 定義.gintFontRatioT / 10)
            txtSenPrin(cProw).Width = 1 / 15 * (15 * txtSenPrin(0).Width * (10 + 定義.gintFontRatioT) / 20)
            chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(0).Font.SizeInPoints * 定義.gintFontRatioT / 10)
            chkSenPrn1(cProw).Height = 1 / 15 * (15 * chkSenPrn1(0).Height * 定義.gintFontRatioT / 10)
            chkSenPrn1(cProw).Width = 1 / 15 * ((15 * chkSenPrn1(0).Width * 定義.gintFontRatioT / 10) - (定義.gintFontRatioT <> 10) * 50 - (定義.gintFontRatioT = 13) * 250)
            If Len(Trim(定義.Teach(cProw).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(cProw), Trim(定義.Teach(cProw).strName)) 'ツールチップの設定
                chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(cProw).Font.SizeInPoints - 2)
                If Len(Trim(定義.Teach(cProw).strName)) >= 9 Then
                    chkSenPrn1(cProw).Font = FandS.NFontSize(chkSenPrn1(cProw).Font, chkSenPrn1(cProw).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(cProw).Top = 1 / 15 * (((((cProw - 1) Mod PagePer) Mod LowPer) * 250) / LowPer * 20 + 750) / 定義.GSngSysFntHRatio
            txtSenPrin(cProw).Left = 1 / 15 * (Int(((cProw - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (定義.gintFontRatioT = 7)) * 20 + 300) / 定義.GSngSysFntHRatio
            txtSenPrin(cProw).Visible = ((Int((cProw - 1) / PagePer) + 1) = PageNow)
            txtSenPrin(cProw).TabIndex = cProw
            txtSenPrin(cProw).Height = (15 * 定義.gintFontRatioT / 10) / 定義.GSngSysFntHRatio
            '座席表の初期化
            If prin.gintSenTeach(cProw).iJUN > 0 And prin.gintSenTeach(cProw).iJUN <= 定義.gintTeach Then
                txtSenPrin(cProw).Text = Trim(Str(prin.gintSenTeach(cProw).iJUN))
            Else
                prin.gintSenTeach(cProw).iJUN = 0
                txtSenPrin(cProw).Text = ""
            End If
            chkSenPrn1(cProw).CheckState = prin.gintSenTeach(cProw).FLG
        Next cProw
    End Sub

    ''' <summary>
    ''' Runs on every close attempt. closetype -1 refuses the close; otherwise the check states are
    ''' stored into FLG. closetype 2 re-enables mdi2019 and lets the form close. closetype 1 needs
    ''' at least one check, then copies the checked teachers in order into WKintPrnOptTeach and
    ''' opens frmKLessonSEL before the close finishes.
    ''' </summary>
    Private Sub frmKTeachSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim cProw As Integer
        Dim intZWS, i As Integer
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        intZWS = 0
        For cProw = 1 To 定義.gintTeach
            If chkSenPrn1(cProw).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintSenTeach(cProw).FLG = 1
                intZWS = intZWS + 1
            Else
                prin.gintSenTeach(cProw).FLG = 0
            End If
        Next cProw
        ' 2 is the starting value, so a close through the window's close box also takes this path.
        If closetype = 2 Then
            My.Forms.mdi2019.Enabled = True
            Exit Sub
        End If
        '選択が無い
        If intZWS = 0 Then
            MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            ' Cancelling keeps the form open so the user can still select teachers.
            eventArgs.Cancel = True
            Exit Sub
        Else '１以上の選択がある
            ' A fresh array on each Next; slot cProw will hold the teacher with order number
            ' cProw.
            ReDim prin.WKintPrnOptTeach(定義.gintTeach + 1)
            ' Order numbers above 32 are left out of the list.
            If intTjunMax > 32 Then intTjunMax = 32
            'カウンター
            For cProw = 1 To 定義.gintTeach
                'あり
                If cProw <= intTjunMax Then

                    ' Finds the teacher holding order number cProw and records its index in iNum.
                    ' If teachers 3 and 7 hold 1 and 2, slot 1 gets iNum 3, slot 2 gets iNum 7,
                    ' and slot 0's iNum becomes 2.
                    For i = 1 To 定義.gintTeach
                        If prin.gintSenTeach(i).iJUN = cProw Then
                            prin.WKintPrnOptTeach(cProw) = prin.gintSenTeach(i).Clones()
                            prin.WKintPrnOptTeach(cProw).iNum = i
                            Exit For
                        End If
                    Next i
                Else
                    ' Slots past the last order number are marked empty.
                    prin.WKintPrnOptTeach(cProw).FLG = 0
                    prin.WKintPrnOptTeach(cProw).iNum = 0
                End If
            Next cProw
            定義.intTjunMaxMAX = intTjunMax
            ' Slot 0's iNum carries the count of ordered teachers, also kept in intTjunMaxMAX.
            prin.WKintPrnOptTeach(0).iNum = intTjunMax

            ' Hidden before ShowDialog, which blocks until frmKLessonSEL closes; the close of this
            ' form then continues.
            Me.Visible = False

            My.Forms.frmKLessonSEL.ShowDialog(My.Forms.mdi2019)
        End If

    End Sub

    'UPGRADE_WARNING: Event Option4.CheckedChanged をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        Dim intTTag As Integer
        '選択されたオプションボタンの番号
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender. ヘルプをクリックして詳細を表示してください。
        If eventSender.Checked Then
            'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
            intTTag = eventSender.Tag
            定義.gintFontRatioT = intTTag
            ' Saved so Load reads the same ratio next time.
            SaveSetting("nordaLixT", "SIZE", "FontRatioT", CStr(定義.gintFontRatioT))
            LowPer = 20 + 2 * (10 - 定義.gintFontRatioT)
            PageMax = Int(((Int(定義.gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            'ペイントの更新
            frmKTeachSEL_Paint(Me)
        End If
    End Sub

    '座席番号のテキストボックスがアクティブになった時の処理
    '-----------------------------------------------------------------
    'UPGRADE_WARNING: Event txtSenPrin.Enter をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static flg As Boolean
        Dim cProw As Integer
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
        cProw = eventSender.Tag
        '連発禁止
        If flg = True Then
            Exit Sub
        End If
        flg = True
        If txtSenPrin(cProw).Text = "" Then
            chkSenPrn1(cProw).CheckState = System.Windows.Forms.CheckState.Checked
        End If

        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Call MainAndSub.Text_Sel(txtSenPrin(cProw))

        flg = False
    End Sub
    'UPGRADE_WARNING: Event txtSenPrin.KeyPress をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim cProw As Integer
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
        cProw = eventSender.Tag
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(cProw), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(cProw).Text = Trim(Str(prin.gintSenTeach(cProw).iJUN))
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(cProw), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '座席番号のテキストボックスがアクティブでなくなった時の処理
    '--------------------------------------------------------------------------------------------
    'UPGRADE_WARNING: Event txtSenPrin.Leave をイベント ハンドラーにバインドするための新しい動作について次をクリックしてください。'ms-help://MS.VSCC.v100/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static flg As Boolean
        Dim cProw As Integer
        'UPGRADE_WARNING: Couldn't resolve default property of object eventSender.Tag. ヘルプをクリックして詳細を表示してください。
        cProw = eventSender.Tag
        ' A Static flag blocks a nested run while this one changes text and check state.
        If flg = True Then
            Exit Sub
        End If
        flg = True
        ' StrConv with vbNarrow turns full-width digits into half-width ones, so Val can read
        ' them.
        txtSenPrin(cProw).Text = StrConv(txtSenPrin(cProw).Text, vbNarrow)
        If txtSenPrin(cProw).Text = "" Then
            chkSenPrn1(cProw).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            If Val(txtSenPrin(cProw).Text) > intTjunMax Then
                txtSenPrin(cProw).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(cProw).Text) < 1 Then
                txtSenPrin(cProw).Text = Trim(Str(prin.gintSenTeach(cProw).iJUN))
            End If
            Call gintSenTeachR((cProw))
        End If

        '「変更」　を受け付けた場合で番号が無い場合は処理を取り消しする
        Me.AcceptButton = Me._comSenPrn1_0
        ' Together with AcceptButton, gives Esc back to the Cancel button after editing.
        Me.CancelButton = Me._comSenPrn1_1
        flg = False
    End Sub

    '終了処理
    Private Sub frmKTeachSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every element, including the designer controls in slot 0.
        Array.ForEach(txtSenPrin, Sub(tBox) tBox.Dispose())
        Array.ForEach(chkSenPrn1, Sub(cBox) cBox.Dispose())
    End Sub

End Class
