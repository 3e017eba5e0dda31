' Shows one check box and one order box per lesson for a selection being registered, and keeps a
' dense 1..intTjunMax order number for each checked lesson. Checking a box appends the next
' number, unchecking closes the gap, and typing a number shifts the others to make room. Load
' sizes the form, splits lessons into pages of columns, and wires the handlers. Closing then
' either cancels back to frmSJyugyo or writes the ordered lessons and grade teachers into the
' current selection and opens frmTSTeachSEL. Font-ratio changes re-run the layout through
' frmTSLessonSEL_Paint.
Option Strict Off
Option Explicit On
Friend Class frmTSLessonSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' How FormClosing ends the form: 1 commits the choices after the next button, 2 cancels, and 3
    ''' cancels the close once and then falls back to 2.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim WidthMax As Integer    'フォーム幅上限
    Dim PagePer As Integer     '１ページの科目数
    Dim PageMax As Integer     '科目数に基づくページの上限
    Dim PageLow As Integer     'フォームの上限幅そのままの時の科目数
    Dim PageNow As Integer     '現在のページ数
    Dim LowPer As Integer      '縦の個数
    Dim teaRes As Integer      '選択セルの保存用
    ''' <summary>
    ''' Rises by one for each newly numbered lesson and is recomputed as the largest remaining
    ''' number when one is removed. Leave clamps typed numbers to it.
    ''' </summary>
    Dim intTjunMax As Integer  ' 施行するコマの数

    '**************************************************************
    'フォームに配置するチェックボックスのコントロール配列txtPrin()
    '**************************************************************
    Public txtSenPrin() As TextBox
    ''' <summary>
    ''' Slot 0 holds the designer control, used only as a size and font template. Slots
    ''' 1..gintLesson are the per-lesson controls, and their Tag is the lesson index.
    ''' </summary>
    Public chkSenPrn1() As CheckBox
    Dim sFin As Boolean = sFin

    'チェックボックスクリック
    Private Sub gintSenlessonR(ByVal iTD As Integer)
        '数字が増えたいた場合
        Dim iTuki1 As Integer
        Dim iTuki2 As Integer
        Dim iJun As Integer

        ' Moves lesson iTD to the number typed in its box and shifts the checked lessons in
        ' between by one to keep the order dense. Moving up from 5 to 2 turns 2,3,4 into 3,4,5.
        ' Moving down from 2 to 5 turns 3,4,5 into 2,3,4. Lesson iTD itself lies outside both
        ' ranges, so only it takes the new value. Equal values change nothing.
        If prin.gintSenLesson(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            iTuki1 = CInt(Val(txtSenPrin(iTD).Text))
            iTuki2 = prin.gintSenLesson(iTD).iJUN
            For iJun = 1 To 定義.gintLesson
                If prin.gintSenLesson(iJun).FLG = 1 Then
                    If prin.gintSenLesson(iJun).iJUN >= iTuki1 And prin.gintSenLesson(iJun).iJUN < iTuki2 Then
                        prin.gintSenLesson(iJun).iJUN = prin.gintSenLesson(iJun).iJUN + 1
                        txtSenPrin(iJun).Text = Trim(Str(prin.gintSenLesson(iJun).iJUN))
                    End If
                End If
            Next iJun
            prin.gintSenLesson(iTD).iJUN = iTuki1

        ElseIf prin.gintSenLesson(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            ' iTD's own box already shows the typed value, so only the shifted lessons' boxes are
            ' rewritten.
            iTuki1 = prin.gintSenLesson(iTD).iJUN
            iTuki2 = CInt(Val(txtSenPrin(iTD).Text))
            For iJun = 1 To 定義.gintLesson
                If prin.gintSenLesson(iJun).FLG = 1 Then
                    If prin.gintSenLesson(iJun).iJUN > iTuki1 And prin.gintSenLesson(iJun).iJUN <= iTuki2 Then
                        prin.gintSenLesson(iJun).iJUN = prin.gintSenLesson(iJun).iJUN - 1
                        txtSenPrin(iJun).Text = Trim(Str(prin.gintSenLesson(iJun).iJUN))
                    End If
                End If
            Next iJun
            prin.gintSenLesson(iTD).iJUN = iTuki2
        End If

    End Sub

    ''' <summary>
    ''' Unnumbers lesson iTD and closes the gap. Every lesson at or above its old number drops by
    ''' one. intTjunMax is then rebuilt as the highest number left. With 1,2,3, removing 2 leaves
    ''' 1,2 and a maximum of 2.
    ''' </summary>
    Private Sub gintSenlessonD(ByVal iTD As Integer)
        Dim iJun As Integer
        Dim iTuki1 As Integer

        iTuki1 = prin.gintSenLesson(iTD).iJUN
        prin.gintSenLesson(iTD).iJUN = 0
        prin.gintSenLesson(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        Dim Jun As Integer = 0
        For iJun = 1 To 定義.gintLesson
            If iTuki1 <= prin.gintSenLesson(iJun).iJUN Then
                prin.gintSenLesson(iJun).iJUN = prin.gintSenLesson(iJun).iJUN - 1
                txtSenPrin(iJun).Text = Trim(Str(prin.gintSenLesson(iJun).iJUN))
            End If
            If prin.gintSenLesson(iJun).iJUN > Jun Then Jun = prin.gintSenLesson(iJun).iJUN
        Next iJun
        intTjunMax = Jun
    End Sub

    ''' <summary>
    ''' Tag gives the lesson index, and index 0 (the template) is ignored. A lesson that kept its
    ''' number from before is shown again. An unnumbered one is appended at intTjunMax+1, so checks
    ''' made in sequence are numbered in click order.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag

        If Index <> 0 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintSenLesson(Index).FLG = 1
                If prin.gintSenLesson(Index).iJUN > 0 Then
                    txtSenPrin(Index).Text = Trim(Str(prin.gintSenLesson(Index).iJUN))
                Else
                    intTjunMax = intTjunMax + 1   '追加
                    prin.gintSenLesson(Index).iJUN = intTjunMax
                    txtSenPrin(Index).Text = Trim(Str(prin.gintSenLesson(Index).iJUN))
                End If
            Else
                ' Unchecking always drops the lesson's number and renumbers the rest through
                ' gintSenlessonD.
                Call gintSenlessonD(Index)
            End If
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call MainAndSub.subHELPOpen("html/05051xwx.htm")     '選択授業・科目
    End Sub


    ''' <summary>
    ''' Checks every lesson whose trimmed name contains the trimmed search text. Each new check runs
    ''' the CheckStateChanged handler, so matches are numbered in index order. The static flag
    ''' ignores clicks that arrive while the dialog is open. Lessons that don't match keep their
    ''' state.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static Command6_flg As Boolean
        Dim wrd As String
        Dim fn As Integer
        Dim no As Integer
        If Command6_flg Then Exit Sub

        Command6_flg = True
        Err.Clear()
        On Error Resume Next

        fn = 0

        If 定義.gintLesson > 0 Then
            wrd = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索")
            If wrd <> "" Then
                For no = 1 To 定義.gintLesson
                    ' InStr returns the 1-based position or 0, so any match counts as True.
                    If InStr(Trim(定義.Lesson(no).strName), Trim(wrd)) Then
                        fn = 1
                        chkSenPrn1(no).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next no
                If fn = 0 Then
                    MsgBox("[" & wrd & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
                End If
            End If
        End If

        Command6_flg = False
        Err.Clear()
    End Sub

    ''' <summary>
    ''' The button's Tag picks the action: next, cancel, select all, clear all, or next page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer = eventSender.Tag
        Dim I As Integer
        Dim M70 As Integer
        Dim prnfig As MsgBoxResult

        Select Case Index
            Case 0          '次へ
                M70 = 0
                ' The count uses the check boxes rather than the FLG values, and the next step
                ' accepts 1 to 40 checked lessons.
                For I = 1 To 定義.gintLesson
                    If chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked Then M70 = M70 + 1
                Next I
                If M70 = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                ElseIf M70 > 40 Then
                    MsgBox("選択されている科目の数が多すぎます。一つの時間には４０以下を選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                Else
                    closetype = 1
                    Close()
                End If
            ' "No" only sets closetype 3 and leaves the form open. A later close by other means is
            ' then refused once in FormClosing.
            Case 1          '取りやめる
                prnfig = MsgBox("科目やクラスの設定を行わずに選択授業の登録を終わりますか", MsgBoxStyle.YesNo, "選択授業の新規登録")
                Select Case prnfig
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        '選択授業の登録をキャンセル
                        closetype = 2
                        Close()
                    Case MsgBoxResult.No
                        closetype = 3
                End Select
            ' Each box that changes state runs the CheckStateChanged handler. Selecting all
            ' numbers the unnumbered lessons in index order, and clearing all removes every
            ' number.
            Case 2          '全選択
                For I = 1 To 定義.gintLesson

                    chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
                Next I
            Case 3          '全解除
                For I = 1 To 定義.gintLesson
                    chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next I
            ' Page p covers lessons (p-1)*PagePer+1 to p*PagePer. With PagePer 40, page 2 is
            ' lessons 41 to 80. The last page stops at gintLesson, and paging wraps from PageMax
            ' back to 1.
            Case 4      '改ページ
                '現在のページに表示されたものを非表示にする
                For I = ((PageNow - 1) * PagePer) + 1 To PageNow * PagePer
                    If I > 定義.gintLesson Then Exit For
                    chkSenPrn1(I).Visible = False
                    txtSenPrin(I).Visible = False
                Next I
                'ページに１を加える
                PageNow = PageNow + 1
                'ページ数が限度を超えた時最前列に戻す
                If PageMax < PageNow Then PageNow = 1
                '次のページに表示されるものを表示する
                For I = ((PageNow - 1) * PagePer) + 1 To PageNow * PagePer
                    If I > 定義.gintLesson Then Exit For
                    chkSenPrn1(I).Visible = True
                    txtSenPrin(I).Visible = True
                Next I
        End Select
    End Sub

    'フォームのアクティベート時にコントロールのイニシャライズ
    Private Sub frmTSLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Builds the controls, sizes the form and its pages, places every lesson, restores saved
        ' states, limits which lessons can be edited, and pre-checks lessons of the reference
        ' selection.
        Dim i As Integer
        Dim j As Integer
        Dim intJun As Integer
        Dim intNEN As Integer
        Dim Obj As Object

        intTjunMax = 0

        'チェックボックスを作成
        Call CntMake.CheckBoxARM(chkSenPrn1, 定義.gintLesson)
        Call CntMake.TextBoxARM(txtSenPrin, 定義.gintLesson)

        txtSenPrin(0) = _txtSenPrin_0
        chkSenPrn1(0) = _chkSenPrn1_0

        ' ReDim without Preserve gives every lesson a fresh FLG and iJUN, while the teacher array
        ' keeps its contents.
        ReDim prin.gintSenLesson(定義.gintLesson + 1)
        ReDim Preserve prin.gintSenTeach(定義.gintTeach + 1)

        _comSenPrn1_5.Visible = False
        ' Only value 41 changes anything: it shows the sixth button and moves the help button.
        Select Case prin.gintPrnBANGO
            Case 41         '試験時間割
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case 4          '学級時間割
            Case 7          'クラス時間割
            Case 1          '教師時間割
        End Select

        'コントロールの配置値の設定
        On Error Resume Next

        定義.gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", 10))
        ' The ratio read from settings (default 10) selects its option button, and
        ' Option4_CheckedChanged reacts to that selection.
        Select Case 定義.gintFontRatioL
            '大
            Case 13
                _Option4_13.Checked = True
            '中
            Case 10
                _Option4_10.Checked = True
            '小
            Case 7
                _Option4_7.Checked = True
        End Select


        ' Rows per column: ratio 13 gives 14, ratio 10 gives 20, and ratio 7 gives 26.
        LowPer = 20 + 2 * (10 - 定義.gintFontRatioL)

        Me.Width = (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio) / 15


        '上限幅の計算
        WidthMax = 15 * Me.Width
        ' Sizes are worked in units 15 times the form's and divided back. Above 16 lessons the
        ' width fits Int(n/LowPer)+1 columns of 1700 plus a 1668 margin. With 45 lessons and
        ' LowPer 20, that is 3*1700+1668 = 6768 before dividing by the system font ratio and 15.
        If 定義.gintLesson > 16 Then
            Me.Width = (((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio / 15
            Me.Height = 7600 / 定義.GSngSysFntHRatio / 15
        Else
            Me.Width = 8300 / 定義.GSngSysFntHRatio / 15
            Me.Height = 5600 / 定義.GSngSysFntHRatio / 15
        End If

        'ページの上限の計算
        If 15 * Me.Width >= WidthMax Then
            ' A form wider than the main window is cut back to the whole columns that fit and
            ' moved to the top-left corner.
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio / 15
            PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        '最低幅の確立（これ以下にはならないように）
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
            Me.Width = 8300 / 定義.GSngSysFntHRatio / 15
        End If

        'ページの上限科目数と最大幅の再計算
        WidthMax = 15 * Me.Width
        ' Columns that fit the final width, scaled by the font ratio. PagePer is columns times
        ' rows, and the PageMax below, Int((n-1)/PagePer)+1, replaces the earlier estimate. For
        ' example, 45 lessons at 40 per page give 2 pages.
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700 * 10 / 定義.gintFontRatioL)
        PagePer = (PageLow * LowPer)

        'ページ数の計算
        PageMax = Int((定義.gintLesson - 1) / PagePer) + 1
        'ページの設定
        PageNow = 1

        '改ページボタンの設定
        If PageMax > 1 Then
            ' The page button is shown only when more than one page exists, and it is placed 200
            ' units in from the right edge.
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (WidthMax - 200 - 15 * _comSenPrn1_4.Width) / 15
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        'フォームに配置されたコントロールの配置
        For j = 1 To 定義.gintLesson
            ' When gintLColorFlg is 0, every lesson uses the default text color. Otherwise each
            ' lesson uses its own lngColor.
            If 定義.gintLColorFlg = 0 Then
                chkSenPrn1(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012) ':チェックボックスの通常の色に戻す
            Else
                chkSenPrn1(j).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(j).lngColor)
            End If
            ' p = (j-1) Mod PagePer. The row is p Mod LowPer, spaced 5600/LowPer apart from 1000.
            ' The column is Int(p/LowPer), 1700 wide. With LowPer 20 and PagePer 40, lesson 25 is
            ' p=24: row 4 at 2120 and column 1 at 1700+700.
            chkSenPrn1(j).Top = (((((j - 1) Mod PagePer) Mod LowPer) * (280) / LowPer * 20) + 1000) / 定義.GSngSysFntHRatio / 15
            ' CShort(True) is -1, so ratio 7 divides by LowPer-1 and gets slightly wider columns.
            ' The text box at 322 sits 400 units to the left of its check box.
            chkSenPrn1(j).Left = ((Int(((j - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(定義.gintFontRatioL = 7)) * 20) + 700) / 定義.GSngSysFntHRatio / 15
            chkSenPrn1(j).Text = Trim(定義.Lesson(j).strName)
            ' Only lessons on the current page start visible.
            chkSenPrn1(j).Visible = (Int((j - 1) / PagePer) + 1) = PageNow
            chkSenPrn1(j).TabIndex = j
            chkSenPrn1(j).Height = 15 * (定義.gintFontRatioL) / 10
            txtSenPrin(j).Font = FandS.CFontSize(txtSenPrin(j).Font, txtSenPrin(0).Font.SizeInPoints * (定義.gintFontRatioL) / 10)
            txtSenPrin(j).Height = (15 * txtSenPrin(0).Height * (定義.gintFontRatioL) / 10) / 15
            txtSenPrin(j).Width = (15 * txtSenPrin(0).Width * (10 + 定義.gintFontRatioL) / 20) / 15
            chkSenPrn1(j).Font = FandS.NFontSize(chkSenPrn1(j).Font, chkSenPrn1(0).Font.SizeInPoints * (定義.gintFontRatioL) / 10)
            chkSenPrn1(j).Height = (15 * chkSenPrn1(0).Height * (定義.gintFontRatioL) / 10) / 15
            ' Because CShort(True) is -1, subtracting it adds 50 for any ratio other than 10 and
            ' another 280 for ratio 13.
            chkSenPrn1(j).Width = (15 * chkSenPrn1(0).Width * (定義.gintFontRatioL) / 10 - CShort(定義.gintFontRatioL <> 10) * 50 - CShort(定義.gintFontRatioL = 13) * 280) / 15
            '科目が6文字以上ならフォントを小さくする
            If Len(Trim(定義.Lesson(j).strName)) >= 6 Then
                ' Names of 6 or more characters get a tooltip and a font 2 points smaller, and 9
                ' or more characters take 1.5 points more off.
                ToolTip1.SetToolTip(chkSenPrn1(j), Trim(定義.Lesson(j).strName))
                chkSenPrn1(j).Font = FandS.NFontSize(chkSenPrn1(j).Font, chkSenPrn1(j).Font.SizeInPoints - 2)
                If Len(Trim(定義.Lesson(j).strName)) >= 9 Then
                    chkSenPrn1(j).Font = FandS.NFontSize(chkSenPrn1(j).Font, chkSenPrn1(j).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(j).Top = (((((j - 1) Mod PagePer) Mod LowPer) * (280) / LowPer * 20) + 1000) / 定義.GSngSysFntHRatio / 15
            txtSenPrin(j).Left = ((Int(((j - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(定義.gintFontRatioL = 7)) * 20) + 300) / 定義.GSngSysFntHRatio / 15
            txtSenPrin(j).Visible = (Int((j - 1) / PagePer) + 1) = PageNow
            txtSenPrin(j).TabIndex = j
            ' Only numbers from 1 to gintLesson are shown. Any other value is reset to 0 so the
            ' box is blank.
            If (prin.gintSenLesson(j).iJUN > 0) And (prin.gintSenLesson(j).iJUN <= 定義.gintLesson) Then
                txtSenPrin(j).Text = Trim(Str(prin.gintSenLesson(j).iJUN))
            Else
                prin.gintSenLesson(j).iJUN = 0
                txtSenPrin(j).Text = ""
            End If
            ' On the first pass the CheckStateChanged handler is attached only after this line, so
            ' restoring the state numbers nothing.
            chkSenPrn1(j).CheckState = prin.gintSenLesson(j).FLG
            ' Removing before adding keeps one subscription per control, however often this code
            ' runs.
            RemoveHandler txtSenPrin(j).Enter, AddressOf txtSenPrin_Enter
            RemoveHandler txtSenPrin(j).KeyPress, AddressOf txtSenPrin_KeyPress
            RemoveHandler txtSenPrin(j).Leave, AddressOf txtSenPrin_Leave
            AddHandler txtSenPrin(j).Enter, AddressOf txtSenPrin_Enter
            AddHandler txtSenPrin(j).KeyPress, AddressOf txtSenPrin_KeyPress
            AddHandler txtSenPrin(j).Leave, AddressOf txtSenPrin_Leave
            RemoveHandler chkSenPrn1(j).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged
            AddHandler chkSenPrn1(j).CheckStateChanged, AddressOf chkSenPrn1_CheckStateChanged

        Next j
        '選択授業・科目
        '編集の反映
        If 定義.gintJyugyo = 0 Then
            ' When gintJyugyo is 0, every lesson is disabled first. A lesson is enabled again when
            ' fCLhave returns 1 for it with any class of the grade whose CC matches the
            ' selection's first class. iCC(0) holds that grade's class count. If no grade of 1..19
            ' matches, intNEN stays 0.
            For Each Obj In txtSenPrin
                Obj.Enabled = False
            Next Obj
            For Each Obj In chkSenPrn1
                Obj.Enabled = False
            Next Obj
            For i = 1 To 19
                If 定義.tNen(i).CC = 定義.Sentaku(gintSNameSS).CRLT(1).intC Then
                    intNEN = i
                    Exit For
                End If
            Next
            For i = 1 To 定義.gintLesson
                For intJun = 1 To 定義.tNen(intNEN).iCC(0)
                    If JKantan.fCLhave(定義.tNen(intNEN).iCC(intJun), i) = 1 Then
                        txtSenPrin(i).Enabled = True
                        chkSenPrn1(i).Enabled = True
                    End If
                Next intJun
            Next i
        End If
        '時間割が４コマ埋まっていない場合すべてを表示する
        i = 0 '４コマ埋まっていないフラグ
        ' If fewer than four lessons ended up enabled, every lesson is enabled.
        For j = 1 To 定義.gintLesson
            If txtSenPrin(j).Enabled = True Then i = i + 1
        Next j
        If i < 4 Then
            For j = 1 To 定義.gintLesson
                txtSenPrin(j).Enabled = True
                chkSenPrn1(j).Enabled = True
            Next j
        End If
        ' The handlers are attached by now, so each lesson checked here is appended in the
        ' reference selection's CRLT order.
        If gintSansyo > 0 Then
            For i = 1 To 定義.Sentaku(gintSansyo).intCRLTMAX
                If chkSenPrn1(定義.Sentaku(gintSansyo).CRLT(i).intL).CheckState = 0 Then
                    chkSenPrn1(定義.Sentaku(gintSansyo).CRLT(i).intL).CheckState = 1
                End If
            Next
        End If
        Me.Controls.AddRange(chkSenPrn1) 'フォームに追加
        Me.Controls.AddRange(txtSenPrin)
    End Sub

    ''' <summary>
    ''' Re-runs the sizing and placement from Load for the current font ratio. It is called
    ''' directly, not as a paint handler. The narrow case uses width 7200 and height 7600. PageNow
    ''' returns to 1 if it now lies outside 1..PageMax. The controls are laid out only while the
    ''' form is visible.
    ''' </summary>
    Private Sub frmTSLessonSEL_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        On Error Resume Next

        'フォームの大きさの変更
        Me.Width = (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio) / 15

        WidthMax = 15 * Me.Width
        If 定義.gintLesson > 16 Then
            Me.Width = (((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer) * 20 + 1668) / 定義.GSngSysFntHRatio / 15
            Me.Height = 7600 / 定義.GSngSysFntHRatio / 15
        Else
            Me.Width = 7200 / 定義.GSngSysFntHRatio / 15
            Me.Height = 7600 / 定義.GSngSysFntHRatio / 15
        End If
        'ページの上限の計算
        If 15 * Me.Width >= WidthMax Then
            Me.Width = (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / 定義.GSngSysFntHRatio / 15
            PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If

        '最低幅の確立（これ以下にはならないように）
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
            Me.Width = 8300 / 定義.GSngSysFntHRatio / 15
        End If

        'ページの上限科目数の再計算
        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700 * 10 / 定義.gintFontRatioL)
        PagePer = (PageLow * LowPer)

        'ページ数の計算
        PageMax = Int((定義.gintLesson - 1) / PagePer) + 1
        '超えていた時１を代入
        If (PageNow > PageMax) Or (PageNow <= 0) Then PageNow = 1

        '改ページボタンの設定
        If PageMax > 1 Then
            _comSenPrn1_4.Visible = True
            _comSenPrn1_4.Enabled = True
            _comSenPrn1_4.Left = (WidthMax - 200 - 15 * _comSenPrn1_4.Width) / 15
        Else
            _comSenPrn1_4.Visible = False
            _comSenPrn1_4.Enabled = False
        End If

        If Not Me.Visible Then Exit Sub
        'フォームに配置されたコントロールの配置
        For i = 1 To 定義.gintLesson
            If 定義.gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012) ':チェックボックスの通常の色に戻す
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(i).lngColor)
            End If

            chkSenPrn1(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * (280) / LowPer * 20) + 1000) / 定義.GSngSysFntHRatio / 15
            chkSenPrn1(i).Left = ((Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(定義.gintFontRatioL = 7)) * 20) + 700) / 定義.GSngSysFntHRatio / 15
            chkSenPrn1(i).Text = Trim(定義.Lesson(i).strName)
            chkSenPrn1(i).Visible = (Int((i - 1) / PagePer) + 1) = PageNow
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = 15 * (定義.gintFontRatioL) / 10
            txtSenPrin(i).Font = FandS.CFontSize(txtSenPrin(i).Font, txtSenPrin(0).Font.SizeInPoints * (定義.gintFontRatioL) / 10)
            txtSenPrin(i).Height = (15 * txtSenPrin(0).Height * (定義.gintFontRatioL) / 10) / 15
            txtSenPrin(i).Width = (15 * txtSenPrin(0).Width * (10 + 定義.gintFontRatioL) / 20) / 15
            chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * (定義.gintFontRatioL) / 10)
            chkSenPrn1(i).Height = (15 * chkSenPrn1(0).Height * (定義.gintFontRatioL) / 10) / 15
            chkSenPrn1(i).Width = (15 * chkSenPrn1(0).Width * (定義.gintFontRatioL) / 10 - CShort(定義.gintFontRatioL <> 10) * 50 - CShort(定義.gintFontRatioL = 13) * 280) / 15
            '科目が6文字以上ならフォントを小さくする
            If Len(Trim(定義.Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(定義.Lesson(i).strName))
                chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(Trim(定義.Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If


            txtSenPrin(i).Top = (((((i - 1) Mod PagePer) Mod LowPer) * (280) / LowPer * 20) + 1000) / 定義.GSngSysFntHRatio / 15
            txtSenPrin(i).Left = ((Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(定義.gintFontRatioL = 7)) * 20) + 300) / 定義.GSngSysFntHRatio / 15
            txtSenPrin(i).Visible = (Int((i - 1) / PagePer) + 1 = PageNow)
            txtSenPrin(i).TabIndex = i
            If (prin.gintSenLesson(i).iJUN > 0) And (prin.gintSenLesson(i).iJUN <= 定義.gintLesson) Then
                txtSenPrin(i).Text = Trim(Str(prin.gintSenLesson(i).iJUN))
            Else
                prin.gintSenLesson(i).iJUN = 0
                txtSenPrin(i).Text = ""
            End If
            ' Setting CheckState here can run the CheckStateChanged handler, which is already
            ' attached.
            chkSenPrn1(i).CheckState = prin.gintSenLesson(i).FLG

        Next i
        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)
    End Sub

    Private Sub frmTSLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iJun As Integer
        Dim intKNum As Integer
        Dim i As Integer
        Dim j As Integer
        Dim intNEN As Integer

        ' Copies the check states into FLG before handling either outcome.
        If closetype = 3 Then
            eventArgs.Cancel = True    ':フォームを閉じない
            closetype = 2
        Else
            ' frmSJyugyo is shown before its grid is refreshed in both outcomes.
            If frmSJyugyo.Visible = False Then frmSJyugyo.Show()
            My.Application.DoEvents()
            For iJun = 1 To gintLesson
                If chkSenPrn1(iJun).CheckState = 1 Then
                    prin.gintSenLesson(iJun).FLG = 1
                Else
                    prin.gintSenLesson(iJun).FLG = 0
                End If
            Next iJun
            If closetype = 2 Then
                '選択授業の登録をキャンセル
                Call frmSJyugyo.grdSJyu_ALL()
                Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
                mdi2019.Enabled = True
            Else
                ' Builds the selection in order number. Slot n receives a copy of the lesson whose
                ' iJUN is n, with iNum set to that lesson's index. Slots past intTjunMax are
                ' cleared. With lessons 7 and 3 numbered 1 and 2, slot 1 holds lesson 7 and slot 2
                ' holds lesson 3.
                ReDim prin.WKintPrnOptTeach(定義.gintLesson + 1)

                '       選択授業にチェックが入っていた時項目をむずびつける

                If intTjunMax > 50 Then
                    ' The number of slots filled is limited to 50, and to gintLesson by the loop.
                    intTjunMax = 50
                End If
                For iJun = 1 To 定義.gintLesson
                    If iJun <= intTjunMax Then
                        For intKNum = 1 To 定義.gintLesson
                            If prin.gintSenLesson(intKNum).iJUN = iJun Then
                                prin.WKintPrnOptTeach(iJun) = prin.gintSenLesson(intKNum).Clones
                                prin.WKintPrnOptTeach(iJun).iNum = intKNum
                                Exit For
                            End If
                        Next intKNum
                    Else
                        prin.WKintPrnOptTeach(iJun).FLG = 0
                        prin.WKintPrnOptTeach(iJun).iNum = 0
                    End If

                Next iJun

                If intTjunMax > 定義.intTjunMaxMAX Then
                    定義.intTjunMaxMAX = intTjunMax
                End If

                ' Slot 0's iNum records the lesson count. The selection's CRLT range grows to hold
                ' it, and intTjunMaxMAX is raised if it is passed.
                prin.WKintPrnOptTeach(0).iNum = intTjunMax
                If 定義.Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then
                    定義.Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
                End If

                ' The teacher flags start over. The grade is found as in Load, from the
                ' selection's first class.
                ReDim prin.gintSenTeach(定義.gintTeach + 1)
                prin.gintSenTeach(0).iNum = 0
                For i = 1 To 19
                    If 定義.tNen(i).CC = 定義.Sentaku(gintSNameSS).CRLT(1).intC Then
                        intNEN = i
                        Exit For
                    End If
                Next i

                i = 0
                ' Teachers named in the reference selection, within 1..gintTeach, are flagged, and
                ' i counts them.
                If gintSansyo > 0 Then
                    For j = 1 To 定義.Sentaku(gintSansyo).intCRLTMAX
                        If 定義.Sentaku(gintSansyo).CRLT(j).intT > 0 And 定義.Sentaku(gintSansyo).CRLT(j).intT <= 定義.gintTeach Then
                            prin.gintSenTeach(定義.Sentaku(gintSansyo).CRLT(j).intT).FLG = 1
                            i = i + 1
                        End If
                    Next j
                End If
                ' Each filled slot appends its lesson's three names to the selection's names,
                ' stores the lesson index, copies jFlg from slot 0, and calls sNLThave for the
                ' grade.
                For j = 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
                    If j <= intTjunMax Then
                        '科目名称の設定
                        定義.Sentaku(gintSNameSS).strName = Trim(定義.Sentaku(gintSNameSS).strName) & Trim(定義.Lesson(prin.WKintPrnOptTeach(j).iNum).strName)
                        定義.Sentaku(gintSNameSS).strName1 = Trim(定義.Sentaku(gintSNameSS).strName1) & Trim(定義.Lesson(prin.WKintPrnOptTeach(j).iNum).strName1)
                        定義.Sentaku(gintSNameSS).strName2 = Trim(定義.Sentaku(gintSNameSS).strName2) & Trim(定義.Lesson(prin.WKintPrnOptTeach(j).iNum).strName2)
                        '教科書のコピー
                        定義.Sentaku(gintSNameSS).CRLT(j).intL = prin.WKintPrnOptTeach(j).iNum
                        'jFlg   1='制約のない 2=制約科目　3=選択科目4=選択不予
                        定義.Sentaku(gintSNameSS).CRLT(j).jFlg = 定義.Sentaku(gintSNameSS).CRLT(0).jFlg
                        '担当科目のコピーを行いチェックをつける
                        Call JKantan.sNLThave(intNEN, prin.WKintPrnOptTeach(j).iNum)
                        '表示用教師に科目を設定
                        If i = 0 Then
                            ' When no teachers came from the reference selection, every grade
                            ' teacher not yet flagged gets the next sequence number in iNum, iJUN
                            ' and iCNT. Resetting i to 0 keeps this branch open for each slot, and
                            ' the FLG check numbers each teacher once.
                            For i = 1 To 定義.tNen(intNEN).iTT(0)
                                If prin.gintSenTeach(定義.tNen(intNEN).iTT(i)).FLG = 0 Then
                                    prin.gintSenTeach(定義.tNen(intNEN).iTT(i)).FLG = 1
                                    prin.gintSenTeach(0).iNum = prin.gintSenTeach(0).iNum + 1
                                    prin.gintSenTeach(定義.tNen(intNEN).iTT(i)).iNum = prin.gintSenTeach(0).iNum
                                    prin.gintSenTeach(定義.tNen(intNEN).iTT(i)).iJUN = prin.gintSenTeach(0).iNum
                                    prin.gintSenTeach(定義.tNen(intNEN).iTT(i)).iCNT = prin.gintSenTeach(0).iNum
                                End If
                            Next i
                            i = 0
                        End If
                    Else
                        定義.Sentaku(gintSNameSS).CRLT(j).intL = 0
                    End If
                Next j
                '     その他の時についての処理
                If 定義.Sentaku(gintSNameSS).intCRLTMAX > intTjunMax Then
                    ' CRLT slots beyond the chosen lessons repeat the last chosen lesson's index,
                    ' replacing the 0 written in the loop.
                    For j = intTjunMax + 1 To 定義.Sentaku(gintSNameSS).intCRLTMAX
                        定義.Sentaku(gintSNameSS).CRLT(j).intL = 定義.Sentaku(gintSNameSS).CRLT(j - 1).intL
                    Next
                End If
                Me.Visible = False
                ' The grid gets two more rows than there are lessons. The teacher dialog then
                ' opens modally over the main window while this close is still in progress.
                frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
                Call frmSJyugyo.grdSJyu_ALL()
                Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
                frmTSTeachSEL.ShowDialog(mdi2019)

            End If
        End If
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        ' Checking one option also unchecks another, which raises this event, so only the newly
        ' checked option does anything. Its Tag (7, 10 or 13) becomes the font ratio, is saved
        ' where Load reads it, and sets the rows per column before the layout is rebuilt.
        If eventSender.Checked Then
            With eventSender
                Dim Index As Integer = .Tag
                定義.gintFontRatioL = Index
                SaveSetting("nordaLixT", "SIZE", "FontRatioL", 定義.gintFontRatioL)
                LowPer = 20 + 2 * (10 - 定義.gintFontRatioL)

                PageMax = Int(((Int(定義.gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
                frmTSLessonSEL_Paint(Me)

            End With
        End If
    End Sub

    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static txtPrin_Enter_flg As Boolean

        ' The static flag stops re-entry while the box is being checked and its text changed.
        If txtPrin_Enter_flg Then Exit Sub

        txtPrin_Enter_flg = True

        ' Entering an empty box checks its lesson, which appends a number.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' AcceptButton and CancelButton are cleared while editing so that Enter and Escape reach
        ' KeyPress instead of pressing next or cancel.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Call Text_Sel(txtSenPrin(Index))

        txtPrin_Enter_flg = False
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        ' Enter commits through Leave and then moves focus to the next button. Leave runs again on
        ' the focus change with a value that is already consistent.
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
            ' Escape puts back the stored number before committing, so the reorder step sees no
            ' change.
            txtSenPrin(Index).Text = Trim(Str(prin.gintSenLesson(Index).iJUN))
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        End If

        ' A key code of 0 marks the key as handled, so Enter and Escape are not typed into the
        ' box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static txtPrin_Leave_flg As Boolean

        If txtPrin_Leave_flg Then Exit Sub
        txtPrin_Leave_flg = True

        ' Full-width digits become half-width so that Val can read them.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow) '半角に変換
        ' An empty box unchecks the lesson, which removes its number.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Numbers above intTjunMax are clamped to it. Values below 1, including non-numeric
            ' text (Val gives 0), revert to the stored number. With a maximum of 4, typing "９"
            ' becomes "9", is clamped to 4, and then the reorder runs.
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = Trim(Str(prin.gintSenLesson(Index).iJUN))
            End If
            Call gintSenlessonR(Index)
        End If

        ' Enter and Escape once again press the next and cancel buttons.
        Me.AcceptButton = _comSenPrn1_0
        Me.CancelButton = _comSenPrn1_1

        txtPrin_Leave_flg = False

    End Sub

    Private Sub frmTSLessonSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every control in both arrays, including the designer templates in slot 0.
        System.Array.ForEach(chkSenPrn1, Sub(cBX As CheckBox) cBX.Dispose())
        System.Array.ForEach(txtSenPrin, Sub(tBX As TextBox) tBX.Dispose())
    End Sub
End Class
