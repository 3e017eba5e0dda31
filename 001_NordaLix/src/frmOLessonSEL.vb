' Shows every lesson (subject) name as a checkable control in a paged grid so the user can pick
' the one to assign to the lesson being edited. Load reads the saved font ratio, sizes the form
' against the mdi2019 width and lays out the controls in columns of LowPer rows. Paint repeats the
' same layout when Option4 changes the ratio, and the page button cycles through the pages. Each
' command button sets closetype before calling Close. FormClosing then reads closetype, stores the
' checked index in sjCRLT.intL and applies the change through sJchange or sSchange.
Imports VB = Microsoft.VisualBasic
Friend Class frmOLessonSEL
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Close code read by FormClosing: 1 means next (apply, then open frmOClassSEL), 2 means quit
    ''' without applying and is also the value for closing by the window box, 11 means apply and
    ''' close, and -1 cancels one close.
    ''' </summary>
    Dim closetype As Integer = 2

    Dim WidthMax As Integer   'フォーム幅　 Twips
	Dim PagePer As Integer    '１頁あたりの数
	Dim PageMax As Integer    '最大頁
	''' <summary>
	''' Number of columns of controls that fit on one page, worked out from the form width.
	''' </summary>
	Dim PageLow As Integer    '按分関数
	Dim PageNow As Integer    '現頁
	''' <summary>
	''' Rows per column, from 20 + 2 * (10 - font ratio): ratio 7 gives 26 rows, 10 gives 20 and 13
	''' gives 14.
	''' </summary>
	Dim LowPer As Integer     'コマ当たりの表示行数
	Dim teaRes As Integer     '終了時応答
	Dim intTjunMax As Integer '科目（クラス）数


    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call subHELPOpen("html/05045m9e.htm")
    End Sub

    '------------------------------------------------------------------------------------
    '   Name    : comSenPrn1_Click
    '   Date    : 1995/**/**
    '   History : 1998/06/19 修正
    '   Content :
    '             1) 上部ｺﾏﾝﾄﾞﾎﾞﾀﾝ(comSenPrn1) クリック処理
    '             　機能実装 0.0
    '------------------------------------------------------------------------------------
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_1.Click, _comSenPrn1_0.Click, _comSenPrn1_2.Click, _comSenPrn1_4.Click
        ' Each button's Tag picks the action; index 3 has no button.
        Select Case CInt(eventSender.Tag)
            Case 0        '次へ
                closetype = 1
                Me.Close()
            Case 1        '取りやめ
                ' Both codes are accepted for each answer, since 6/7 are the Yes/No results and
                ' 1/2 the OK/Cancel ones.
                Select Case MsgBox("科目やクラスの設定を行わずに授業の登録を終わりますか", MsgBoxStyle.YesNo, "行編集")
                    Case 1, 6
                        closetype = 2
                        Me.Close()
                    Case 2, 7
                        ' The form stays open; closetype is left at -1 so that FormClosing cancels
                        ' the next close and resets it to 2.
                        closetype = -1
                End Select
            Case 2        '行編集終了
                closetype = 11
                Me.Close()
            Case 4        '表示頁切替
                Dim L As Integer
                ' Hides the controls of the current page, stopping at the last lesson so a partial
                ' final page does not index past gintLesson.
                For L = (PageNow - 1) * PagePer + 1 To (PageNow) * PagePer
                    If L > gintLesson Then Exit For
                    chkSenPrn1(L).Visible = False
                Next
                PageNow = PageNow + 1
                ' Wraps from the last page back to page 1.
                If PageMax < PageNow Then PageNow = 1
                For L = (PageNow - 1) * PagePer + 1 To (PageNow) * PagePer
                    If L > gintLesson Then Exit For
                    chkSenPrn1(L).Visible = True
                Next
        End Select
    End Sub

	'------------------------------------------------------------------------------------
	'   Name    : frmOLessonSEL_Load
	'   Date    : 1995/**/**
	'   Content :
	'             1) フォームのロード
	'             　機能実装 0.0
    '         1 : 授業科目・C名のフォントサイズ変更対応
    '         2 : 文字サイズ
	'------------------------------------------------------------------------------------
    Private Sub frmOLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' Index matches the font ratio (7, 10, 13), so Option4(gintFontRatioL) finds the button
        ' for the saved ratio directly; other slots stay Nothing.
        Option4 = New Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
        ReDim chkSenPrn1(-1)
        comSenPrn1 = New Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, Nothing, _comSenPrn1_4}

        ' chkSenPrn1 starts empty and is passed with the lesson count; the loop below then indexes
        ' it from 1 to gintLesson.
        Call CntMake.RadioButtonARM(chkSenPrn1, gintLesson)
        ' From here on, a failing line is skipped and the next one runs, so a bad saved ratio or a
        ' missing control does not stop the load.
        On Error Resume Next
        gintFontRatioL = GetSetting("nordaLixT", "SIZE", "FontRatioL", CStr(10))
        If gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7 Then
            Option4(gintFontRatioL).Checked = True
        End If
        LowPer = 20 + 2 * (10 - gintFontRatioL)
        ' Sizes are worked in twips and divided by 15 to set pixels; WidthMax keeps the widest
        ' allowed form, the parent width less a margin.
        Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        WidthMax = 15 * Me.Width   'フォーム幅　 Twips
        If gintLesson > 16 Then
            ' Width grows with the column count: 50 lessons at 20 rows give Int(2.5)+1 = 3
            ' columns, 3 * 1700 + 1668 = 6768 twips before the ratio.
            Me.Width = CInt(1 / 15 * ((VB.Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(9120 / 18 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(8640 / 18 / GSngSysFntHRatio)
            Me.Height = CInt(9120 / 18 / GSngSysFntHRatio)
        End If
        If 15 * Me.Width >= WidthMax Then
            ' Too wide for the parent, so the form shrinks to whole 1600-twip columns within
            ' WidthMax and moves to the top-left corner.
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((VB.Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' Keeps a minimum width, so few lessons still leave room for the buttons.
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = CInt(9960 / 18 / GSngSysFntHRatio)

        WidthMax = 15 * Me.Width
        ' Columns per page from the final width: the 1668-twip margin is removed, 1700 twips are
        ' allowed per column, and the result is scaled back by the font ratio.
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        ' Int((n-1)/PagePer)+1, so 60 lessons at 60 per page count as 1 page.
        PageMax = VB.Int((gintLesson - 1) / PagePer) + 1
        ' Always opens on the first page; the page button is shown and moved to the right edge
        ' only when there is more than one page.
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(1 / 15 * ((WidthMax - 200) - (15 * comSenPrn1(4).Width)))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        For i = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            ' Slot on the page p = (i-1) Mod PagePer gives row p Mod LowPer and column Int(p /
            ' LowPer); with PagePer 60 and LowPer 20, lesson 45 has p 44, row 4, column 2.
            chkSenPrn1(i).Top = CInt(1 / 15 * ((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            ' CShort(True) is -1, so at ratio 7 the column pitch is divided by LowPer - 1 (25)
            ' rather than 26, giving wider columns.
            chkSenPrn1(i).Left = CInt(1 / 15 * (VB.Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(i).Text = VB.Trim(Lesson(i).strName)
            ' Visible only when the lesson's page, Int((i-1)/PagePer)+1, is the current page.
            chkSenPrn1(i).Visible = (VB.Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = CInt(1 / 15 * (225 * gintFontRatioL / 10))
            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10)
            ' Overrides the height set two lines up, scaling from the template control 0 instead.
            chkSenPrn1(i).Height = CInt(1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10))
            ' With CShort(True) = -1, the subtractions add width: 50 twips for ratio 7, and 50 +
            ' 280 = 330 twips for ratio 13.
            chkSenPrn1(i).Width = CInt(1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - CShort(gintFontRatioL <> 10) * 50 - CShort(gintFontRatioL = 13) * 280))
            ' Names of 6 or more characters get a tooltip with the full name and a font 2 points
            ' smaller; names of 9 or more lose another 1.5 points.
            If Len(VB.Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), VB.Trim(Lesson(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(VB.Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' Pre-checks the lesson that is currently assigned.
            If sjCRLT.intL = i Then chkSenPrn1(i).Checked = True
        Next
        ' The controls become visible on the form only after this, once all are placed.
        Controls.AddRange(chkSenPrn1)
    End Sub
	''' <summary>
	''' Not bound to a paint event; Option4_CheckedChanged calls it to recompute size and pages and
	''' re-place the existing controls after a font ratio change.
	''' </summary>
	Private Sub frmOLessonSEL_Paint(ByVal eventSender As System.Object)
        Dim i As Integer
        On Error Resume Next
        ' Points slot 0 at the designer control, whose font and size serve as the template for all
        ' others.
        chkSenPrn1(0) = _chkSenPrn1_0

        Me.Width = CInt(1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio))
        WidthMax = 15 * Me.Width   'フォーム幅　 Twips
        If gintLesson > 16 Then
            Me.Width = CInt(1 / 15 * ((VB.Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            Me.Height = CInt(9120 / 18 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(8640 / 18 / GSngSysFntHRatio)
            Me.Height = CInt(9120 / 18 / GSngSysFntHRatio)
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = CInt(1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio)
            PageMax = Int(((VB.Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = CInt(9960 / 18 / GSngSysFntHRatio)

        WidthMax = 15 * Me.Width
        PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        PageMax = Int((gintLesson - 1) / PagePer) + 1
        ' Keeps the current page in range when the new ratio yields fewer pages.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = CInt(1 / 15 * ((WidthMax - 200) - (15 * comSenPrn1(4).Width)))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        ' Size and page count are still updated while hidden, but the controls are re-placed only
        ' when the form is visible.
        If Me.Visible = False Then Exit Sub
        For i = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            chkSenPrn1(i).Top = CInt(1 / 15 * ((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            chkSenPrn1(i).Left = CInt(1 / 15 * (VB.Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + CShort(gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(i).Text = VB.Trim(Lesson(i).strName)
            chkSenPrn1(i).Visible = (VB.Int((i - 1) / PagePer) + 1 = PageNow)
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Height = CInt(1 / 15 * (225 * gintFontRatioL / 10))
            chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10)
            chkSenPrn1(i).Height = CInt(1 / 15 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10))
            chkSenPrn1(i).Width = CInt(1 / 15 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - CShort(gintFontRatioL <> 10) * 50 - CShort(gintFontRatioL = 13) * 280))
            If Len(VB.Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), VB.Trim(Lesson(i).strName))
                chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 2)
                If Len(VB.Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If
        Next
    End Sub
    '------------------------------------------------------------------------------------
    '   Name    : frmOLessonSEL_Unload
    '   Date    : 1995/**/**
    '   Content :
    '             1) フォームアンロード処理
    '             　機能実装 0.0
    '------------------------------------------------------------------------------------
    Private Sub frmOLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim iFlg As Integer
        ' Cancels this one close and resets, so a later close by the window box takes the quit
        ' path.
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If

        ' 新しい科目
        iFlg = 0
        ' Takes the first checked control; if none is checked, sjCRLT.intL keeps the value it had
        ' on entry.
        For i = 1 To gintLesson
            If chkSenPrn1(i).Checked = True Then
                sjCRLT.intL = i
                Exit For
            End If
        Next

        ' Quit path: the lesson is not changed; the caller's grid is repainted and the parent
        ' window enabled again.
        If closetype = 2 Then
            If sjEditFlg.iSJFlg = 0 Then
                frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            Else
                frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
            End If
            mdi2019.Enabled = True
        Else
            ' Index 0 means no lesson has been chosen, so the close is cancelled and the form
            ' stays open for a choice.
            If sjCRLT.intL = 0 Then
                MsgBox("何も選択されていません。対象の科目をクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                closetype = 2
                Exit Sub
            Else
                ' クラスを選択している場合
                If sjEditFlg.iSJFlg = 0 Then
                    ' Passes the old lesson index from the edited entry and the newly chosen one;
                    ' iSJFlg picks between the JUGYO and Sentaku tables and their grids.
                    Call sJchange(sjEditFlg.iJJ, 3, JUGYO(sjEditFlg.iJJ).CRLT.intL, sjCRLT.intL)
                    Call frmJyugyo.grdJyu_ALL()
                Else
                    Call sSchange(sjEditFlg.iSS, 3, Sentaku(sjEditFlg.iSS).CRLT(sjEditFlg.iJJ).intL, sjCRLT.intL, sjEditFlg.iJJ)
                    Call frmSJyugyo.grdSJyu_ALL()
                End If

                Call sJSSETALL(False)
                Call sfrmPaintALL()
                Me.Visible = False
                ' Next: after hiding this form, the class selection opens modally over mdi2019
                ' before the close completes.
                If closetype = 1 Then frmOClassSEL.ShowDialog(mdi2019)
            End If
        End If
    End Sub


	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		' The button Tag holds the ratio (7, 10 or 13), which is saved to the registry so the next
		' load starts with it.
		If eventSender.Checked Then
			Dim lngI As Integer     '汎用ｶｳﾝﾀ
			lngI = eventSender.Tag
			gintFontRatioL = lngI
			SaveSetting("nordaLixT", "SIZE", "FontRatioL", CStr(gintFontRatioL))
            LowPer = 20 + 2 * (10 - gintFontRatioL)
            ' Paint recomputes PageMax from the width, so this value is only interim.
            PageMax = Int((((VB.Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1))
            Call frmOLessonSEL_Paint(Me)
		End If
	End Sub
    Private Sub frmOLessonSEL_FormClosed(sender As Object, e As Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Controls in the array are disposed explicitly when the form closes.
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub
End Class
