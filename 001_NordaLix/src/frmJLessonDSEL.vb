' Shows every lesson as a checkbox with an order-number box beside it, lets the user check lessons
' and number them, and passes the checked set on to the next selection step. gintSenLesson holds
' each lesson's FLG and order number iJUN, and intTjunMax holds the highest number in use. The
' checkbox handler appends or removes numbers, and the text-box Leave handler moves one lesson to
' a typed number while shifting the others. Load and frmJLessonDSEL_Paint size the form from the
' font ratio and lay the controls out in columns split over pages that button 4 cycles through. On
' close, closetype chooses between returning, vetoing the close, or copying the numbering into
' WKintPrnOptLesson and opening frmJClassDSEL.
Option Strict Off
Option Explicit On

Friend Class frmJLessonDSEL
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Chooses what FormClosing does: 1 after the Next button passes its check, 2 for a plain
    ''' cancel, and 3 to veto one close. It starts at 2, so closing the window any other way takes
    ''' the cancel path, and FormClosing puts it back to 2 after a veto.
    ''' </summary>
    Dim closetype As Integer = 2

    Dim WidthMax As Integer 'Widthの限界値
    Dim PagePer As Integer '一頁に入る科目数
    Dim PageMax As Integer 'ページ数の限界
    ''' <summary>
    ''' In the code this is the number of columns per page: PagePer is PageLow times LowPer, and a
    ''' control's column is its place on the page divided by LowPer.
    ''' </summary>
    Dim PageLow As Integer '一列に入る科目数
    Dim PageNow As Integer '現在表示しているページ
    ''' <summary>
    ''' Rows per column, taken from the font ratio: 20 + 2*(10 - ratio) gives 26 for 7, 20 for 10
    ''' and 14 for 13.
    ''' </summary>
    Dim LowPer As Integer '一列に入る科目数
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order number currently handed out. A newly checked lesson without a number gets this
    ''' plus one, typed numbers are capped at it, and FormClosing stores it in
    ''' WKintPrnOptLesson(0).iNum.
    ''' </summary>
    Dim intTjunMax As Integer

    ''' <summary>
    ''' Moves lesson iTD from its stored number to the number typed in its box and shifts the
    ''' numbered lessons between the two by one, so the numbers stay contiguous. Moving earlier,
    ''' e.g. 4 to 2 among 1..4, pushes 2 and 3 to 3 and 4. Moving later, e.g. 1 to 3, pulls 2 and 3
    ''' down to 1 and 2. The strict bound on the old number keeps iTD itself out of the shift, and
    ''' equal values change nothing. txtSenPrin_Leave clamps the typed value before calling this.
    ''' </summary>
    Private Sub gintSenlessonR(ByVal iTD As Integer) '；再表示行い処理
		Dim I As Integer
		Dim iNYoubi As Integer
		Dim iNPeriodMAX As Integer
		If gintSenLesson(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			iNYoubi = Val(txtSenPrin(iTD).Text)
			iNPeriodMAX = gintSenLesson(iTD).iJUN
			For I = 1 To gintLesson
				If gintSenLesson(I).FLG = 1 Then
					' Only lessons with FLG = 1 are shifted.
					If gintSenLesson(I).iJUN >= iNYoubi And gintSenLesson(I).iJUN < iNPeriodMAX Then
						gintSenLesson(I).iJUN = gintSenLesson(I).iJUN + 1
						txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = iNYoubi
        ElseIf gintSenLesson(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			iNYoubi = gintSenLesson(iTD).iJUN
			iNPeriodMAX = Val(txtSenPrin(iTD).Text)
			For I = 1 To gintLesson
				If gintSenLesson(I).FLG = 1 Then
					If gintSenLesson(I).iJUN > iNYoubi And gintSenLesson(I).iJUN <= iNPeriodMAX Then
						gintSenLesson(I).iJUN = gintSenLesson(I).iJUN - 1
						txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = iNPeriodMAX
		End If
	End Sub

	''' <summary>
	''' Takes lesson iTD out of the numbering. It clears its number, flag and box, lowers by one
	''' every lesson numbered at or above the removed number (whatever that lesson's FLG), and
	''' recomputes intTjunMax as the largest number left. E.g. with numbers 1, 2, 3 and 2 removed, 1
	''' and 2 remain and intTjunMax becomes 2.
	''' </summary>
	Private Sub gintSenlessonD(ByVal iTD As Integer) 
		Dim iNYoubi As Integer
		Dim I As Integer
		Dim iNPeriodMAX As Integer
        iNYoubi = gintSenLesson(iTD).iJUN
        gintSenLesson(iTD).iJUN = 0
        gintSenLesson(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        iNPeriodMAX = 0
        For I = 1 To gintLesson
            If iNYoubi <= gintSenLesson(I).iJUN Then
                gintSenLesson(I).iJUN = gintSenLesson(I).iJUN - 1
                txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
            End If
            If gintSenLesson(I).iJUN > iNPeriodMAX Then
                iNPeriodMAX = gintSenLesson(I).iJUN
            End If
        Next
        intTjunMax = iNPeriodMAX
    End Sub

    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Tag carries the control's index; slot 0 is the designer template and has no lesson.
        Dim Index As Integer = eventSender.Tag
        If Index = 0 Then Exit Sub

        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSenLesson(Index).FLG = 1
            ' A lesson keeps any number it already has; otherwise it goes to the end, e.g. with
            ' 1..3 in use it gets 4.
            If gintSenLesson(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
            Else
                intTjunMax = intTjunMax + 1
                gintSenLesson(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
            End If
        Else
            Call gintSenlessonD(Index)
        End If
        Application.DoEvents()

    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9g.htm")

    End Sub

    ''' <summary>
    ''' Asks for a text and checks every enabled lesson whose trimmed name contains it. Each check
    ''' runs chkSenPrn1_CheckStateChanged, so matches get numbers appended in lesson order. An empty
    ''' entry, which is also what InputBox returns on cancel, does nothing. The Static flag stops a
    ''' second click from starting another search while the input box or message is open.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static isRunning As Boolean
        Dim i As Integer
        Dim strSRC As String
        Dim fla As Integer

        If isRunning Then Exit Sub
        isRunning = True
        Err.Clear()
        On Error Resume Next
        If gintLesson > 0 Then
            fla = 0
            strSRC = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索", "")
            If strSRC <> "" Then
                For i = 1 To gintLesson
                    ' InStr returns the 1-based position or 0, so any match counts as True.
                    If InStr(Trim(Lesson(i).strName), Trim(strSRC)) Then
                        If chkSenPrn1(i).Enabled Then
                            fla = 1 'チェックを付けれる項目である
                            chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    End If
                Next
                If fla = 0 Then '存在しない場合のメッセージ
                    Call MsgBox("[" & strSRC & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
                End If
            End If
        End If
        isRunning = False
ERRSYORI: 
        On Error GoTo 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Index comes from the button's Tag: 0 Next, 1 Cancel, 2 check all, 3 clear all, 4 next page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Integer = eventSender.Tag
        Dim I As Integer
        Dim iCnt As Integer

        Select Case Index
            Case 0 '次へボタン
                iCnt = 0
                For I = 1 To gintLesson
                    If chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked Then
                        iCnt = iCnt + 1
                    End If
                Next
                ' Next requires at least one checked lesson before it sets closetype 1;
                ' FormClosing checks this again.
                If iCnt = 0 Then
                    Call MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", _
                    MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()
            Case 1 'キャンセルボタン
                Select Case MsgBox("授業の削除を終わりますか", MsgBoxStyle.YesNo, "授業の削除")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2
                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        ' There is no Close call here; closetype 3 makes FormClosing cancel the
                        ' close that follows this click, once.
                        closetype = 3
                End Select
            Case 2 '全選択ボタン
                ' Only enabled boxes are checked, so lessons with no listed teacher stay out; each
                ' newly checked box gets the next number.
                For I = 1 To gintLesson
                    If chkSenPrn1(I).Enabled Then
                        chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next
            Case 3 '全解除ボタン
                ' Clearing also unchecks disabled boxes, and each change removes that lesson's
                ' number through gintSenlessonD.
                For I = 1 To gintLesson
                    chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
            Case 4
                ' Hides the current page's controls, steps PageNow (wrapping to 1 after PageMax),
                ' then shows the new page. With PagePer 80 and 100 lessons, page 1 shows 1..80,
                ' page 2 shows 81..100, and the next click returns to page 1. The I > gintLesson
                ' exit stops the loop at the short last page.
                For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If I > gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(I).Visible = False
                    txtSenPrin(I).Visible = False
                Next
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For I = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If I > gintLesson Then
                        Exit For
                    End If
                    chkSenPrn1(I).Visible = True
                    txtSenPrin(I).Visible = True
                Next
                Application.DoEvents()
        End Select
        Application.DoEvents()

    End Sub
	
	''' <summary>
	''' Builds the control arrays, sizes the form and pages, and places and fills every lesson
	''' control. It then enables the lessons tied to the listed teachers, adds the controls and
	''' hooks their handlers.
	''' </summary>
	Private Sub frmJLessonDSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim I As Integer
		Dim intTNum As Integer
        ' Option4 is indexed by font ratio, so Option4(7), Option4(10) and Option4(13) reach the
        ' three buttons directly.
        Me.Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
        Me.chkSenPrn1 = New System.Windows.Forms.CheckBox() {}
        Me.comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _
                                                           _comSenPrn1_1, _
                                                           _comSenPrn1_2, _
                                                           _comSenPrn1_3, _
                                                           _comSenPrn1_4, _
                                                           _comSenPrn1_5}
        Me.txtSenPrin = New System.Windows.Forms.TextBox() {}
        Call CheckBoxARM(chkSenPrn1, gintLesson)
        Call TextBoxARM(txtSenPrin, gintLesson)
        ' Slot 0 holds the designer controls, whose font and size are the template scaled for
        ' every lesson control.
        chkSenPrn1(0) = _chkSenPrn1_0
        txtSenPrin(0) = _txtSenPrin_0
        intTjunMax = 0
        ' ReDim without Preserve clears every FLG and iJUN, so each lesson starts unchecked and
        ' unnumbered, matching intTjunMax 0.
        ReDim gintSenLesson(gintLesson + 1)
        '．１・５の配置をする処理

        comSenPrn1(5).Visible = False

        ' Only gintPrnBANGO 41 shows button 5 and moves Command1; other values leave the layout as
        ' it is.
        Select Case gintPrnBANGO
            Case 1
            Case 4
            Case 7
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case Else
        End Select
        On Error Resume Next
        ' The ratio defaults to 10 when no setting is stored; the On Error Resume Next above keeps
        ' a bad stored value from stopping the load.
        gintFontRatioL = GetSetting("nordaLixT", "SIZE", "FontRatioL", 10)
        
        If gintFontRatioL = 13 Or gintFontRatioL = 10 Or gintFontRatioL = 7 Then
            Option4(gintFontRatioL).Checked = True
        End If
        LowPer = 20 + 2 * (10 - gintFontRatioL)
        ' 15/225 equals 1/15 and converts twips to pixels at 15 twips per pixel; 15 * Width
        ' converts back. The first width is the MDI parent's width less a margin, kept in WidthMax
        ' as the upper limit.
        Me.Width = 15 / 225 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
        WidthMax = 15 * Me.Width
        If gintLesson > 16 Then
            ' With more than 16 lessons, the width allows Int(gintLesson/LowPer)+1 columns, each
            ' 1700*20/LowPer twips wide, plus 1668 twips of margin.
            Me.Width = 15 / 225 * ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 8668 / 15 / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        ' If that exceeds the parent's width, the form is cut down to the whole columns that fit
        ' and moved to the top-left corner.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 15 / 225 * (Int((WidthMax - 1668 / GSngSysFntHRatio) / 1600) * 1700 / LowPer * 20 + 1668 / GSngSysFntHRatio)
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8668 / GSngSysFntHRatio Then
            Me.Width = 8668 / 15 / GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width


        ' Columns per page come from the space left after the 1668-twip margin, at 1700 twips per
        ' column, scaled by 10/ratio. E.g. WidthMax 9000, GSngSysFntHRatio 1 and ratio 10 give
        ' Int(7332/1700) = 4 columns, PagePer 80, and for 100 lessons PageMax Int(99/80)+1 = 2.
        PageLow = Int(((WidthMax - 1668) * GSngSysFntHRatio / 1700) * 10 / gintFontRatioL)

        PagePer = PageLow * LowPer
        ' This replaces the PageMax set above.
        PageMax = Int((gintLesson - 1) / PagePer) + 1

        PageNow = 1

        ' The page button appears near the right edge only when there is more than one page.
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 15 / 225 * ((WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If

        For I = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(I).lngColor)
            End If
            ' A control's place on the page is (I-1) Mod PagePer, and that Mod LowPer is its row.
            ' Rows are 280*20/LowPer twips apart below a 1000-twip top margin (280 twips at LowPer
            ' 20).
            chkSenPrn1(I).Top = 15 / 225 * (((((I - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            ' The column index times 1700*20/LowPer gives the left edge after a 700-twip margin.
            ' Because True is -1 in VB, ratio 7 divides by LowPer - 1 instead, which widens the
            ' columns.
            chkSenPrn1(I).Left = 15 / 225 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(I).Text = Trim(Lesson(I).strName)
            ' A control is shown only when its page, Int((I-1)/PagePer)+1, equals PageNow.
            chkSenPrn1(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
            ' Every box starts disabled; the teacher loop below enables the lessons it finds.
            chkSenPrn1(I).Enabled = False
            chkSenPrn1(I).TabIndex = I
            chkSenPrn1(I).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
            'txtSenPrin
            txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioL / 10)

            txtSenPrin(I).Height = 15 / 225 * (15 * txtSenPrin(0).Height * gintFontRatioL / 10)
            txtSenPrin(I).Width = 15 / 225 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioL) / 20)
            'chkSenPrn1
            chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10)
            chkSenPrn1(I).Height = 15 / 225 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10)
            ' Because True is -1, the width grows by 50 twips for any ratio other than 10, and by
            ' a further 280 for 13.
            chkSenPrn1(I).Width = 15 / 225 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)
            ' Names of six or more characters get a tooltip and a font 2 points smaller; names of
            ' nine or more lose another 1.5 points.
            If Len(Trim(Lesson(I).strName)) >= 6 Then
                Me.ToolTip1.SetToolTip(chkSenPrn1(I), Trim(Lesson(I).strName))
                chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(I).strName)) >= 9 Then
                    chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(I).Top = 15 / 225 * (((((I - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            ' The number box sits directly left of its checkbox.
            txtSenPrin(I).Left = chkSenPrn1(I).Left - txtSenPrin(I).Width
            txtSenPrin(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
            txtSenPrin(I).Enabled = False
            txtSenPrin(I).TabIndex = I
            txtSenPrin(I).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
            ' Numbers outside 1..gintLesson are reset to 0 and shown empty.
            If gintSenLesson(I).iJUN > 0 And gintSenLesson(I).iJUN <= gintLesson Then
                txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
            Else
                gintSenLesson(I).iJUN = 0
                txtSenPrin(I).Text = ""
            End If
            chkSenPrn1(I).CheckState = gintSenLesson(I).FLG

        Next

        Me.LblTeach.Text = " "
        ' Builds the teacher label from WKintPrnOptTeach, adding the separator after each name
        ' unless its slot equals WKintPrnOptTeach(0).iNum. It then enables each lesson that a
        ' JUGYO entry links to that slot, skipping lesson indexes outside 1..gintLesson.
        For intTNum = 1 To gintTeach
            If WKintPrnOptTeach(intTNum).iNum > 0 Then
                LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intTNum).iNum).strName)
                If intTNum <> WKintPrnOptTeach(0).iNum Then '最終でなければ
                    LblTeach.Text = LblTeach.Text & "、"
                End If
                For I = 1 To gintJyugyo
                    If JUGYO(I).CRLT.intT = intTNum Then
                        If JUGYO(I).CRLT.intL > 0 And JUGYO(I).CRLT.intL <= gintLesson Then '存在する授業かどうか
                            chkSenPrn1(JUGYO(I).CRLT.intL).Enabled = True
                            txtSenPrin(JUGYO(I).CRLT.intL).Enabled = True
                        End If
                    End If
                Next
            End If
        Next
        Me.Controls.AddRange(Me.chkSenPrn1)
        Me.Controls.AddRange(Me.txtSenPrin)
        ' The handlers are passed in only after the loop above, so setting CheckState from FLG
        ' during setup does not run chkSenPrn1_CheckStateChanged.
        Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Call Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Call Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Call Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

    End Sub
	
    ''' <summary>
    ''' Redoes Load's sizing, paging and placement after the font ratio changes;
    ''' Option4_CheckedChanged calls it. The control loop is skipped while the form is hidden.
    ''' Enabled states are not touched here, so the teacher-based enabling from Load stays.
    ''' SuspendLayout and ResumeLayout hold layout until every control has been moved.
    ''' </summary>
    Private Sub frmJLessonDSEL_Paint(ByVal eventSender As System.Object)
        Dim I As Integer
        On Error Resume Next
        SuspendLayout()
        Me.Width = 15 / 225 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
        WidthMax = 15 * Me.Width
        If gintLesson > 16 Then
            Me.Width = 15 / 225 * ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        Else
            Me.Width = 8668 / 15 / GSngSysFntHRatio
            Me.Height = 7600 / 15 / GSngSysFntHRatio
        End If
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 15 / 225 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        If 15 * Me.Width < 8668 / GSngSysFntHRatio Then
            Me.Width = 8668 / 15 / GSngSysFntHRatio
        End If

        WidthMax = 15 * Me.Width
        PageLow = Int(((WidthMax - 1668) * GSngSysFntHRatio / 1700) * 10 / gintFontRatioL)
        PagePer = PageLow * LowPer
        PageMax = Int((gintLesson - 1) / PagePer) + 1

        ' E.g. if three pages shrink to two while page 3 is shown, the view returns to page 1.
        If PageNow > PageMax Or PageNow <= 0 Then
            PageNow = 1
        End If

        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 15 / 225 * ((WidthMax - 200 - 15 * comSenPrn1(4).Width))
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False

        End If
        If Not Me.Visible Then
            ResumeLayout(True)
            Exit Sub
        End If
        For I = 1 To gintLesson
            If gintLColorFlg = 0 Then
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(I).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(I).lngColor)
            End If
            chkSenPrn1(I).Top = 15 / 225 * (((((I - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            chkSenPrn1(I).Left = 15 / 225 * ((Int(((I - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio)
            chkSenPrn1(I).Text = Trim(Lesson(I).strName)
            chkSenPrn1(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
            chkSenPrn1(I).TabIndex = I
            chkSenPrn1(I).Height = 15 * gintFontRatioL / 10
            'txtSenPrin
            txtSenPrin(I).Font = CFontSize(txtSenPrin(I).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioL / 10)

            txtSenPrin(I).Height = 15 / 225 * (15 * txtSenPrin(0).Height * gintFontRatioL / 10)
            txtSenPrin(I).Width = 15 / 225 * (15 * txtSenPrin(0).Width * (10 + gintFontRatioL) / 20)
            'chkSenPrn1
            chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10)
            chkSenPrn1(I).Height = 15 / 225 * (15 * chkSenPrn1(0).Height * gintFontRatioL / 10)
            chkSenPrn1(I).Width = 15 / 225 * (15 * chkSenPrn1(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)
            If Len(Trim(Lesson(I).strName)) >= 6 Then
                Me.ToolTip1.SetToolTip(chkSenPrn1(I), Trim(Lesson(I).strName))
                chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 2)
                If Len(Trim(Lesson(I).strName)) >= 9 Then
                    chkSenPrn1(I).Font = NFontSize(chkSenPrn1(I).Font, chkSenPrn1(I).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(I).Top = 15 / 225 * (((((I - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio)
            txtSenPrin(I).Left = chkSenPrn1(I).Left - txtSenPrin(I).Width
            txtSenPrin(I).Visible = Int((I - 1) / PagePer) + 1 = PageNow
            txtSenPrin(I).TabIndex = I
            txtSenPrin(I).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
            If gintSenLesson(I).iJUN > 0 And gintSenLesson(I).iJUN <= gintLesson Then
                txtSenPrin(I).Text = Trim(Str(gintSenLesson(I).iJUN))
            Else
                gintSenLesson(I).iJUN = 0
                txtSenPrin(I).Text = ""
            End If
            chkSenPrn1(I).CheckState = gintSenLesson(I).FLG

        Next
        ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Copies every checkbox state into FLG and counts the checked lessons, then acts on closetype.
    ''' </summary>
    Private Sub frmJLessonDSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim I As Integer
        Dim no As Integer
        With Me

            no = 0
            For I = 1 To gintLesson
                If chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintSenLesson(I).FLG = 1
                    no = no + 1
                Else
                    gintSenLesson(I).FLG = 0
                End If

            Next
            ' closetype 2 lets the close go ahead, refreshes frmJyugyo and re-enables the main
            ' window.
            If closetype = 2 Then
                frmJyugyo.grdJyu_ALL()
                frmJyugyo.frmJyugyo_Paint(frmJyugyo, True) 'gintjyugyoを更新する
                mdi2019.Enabled = True
            ElseIf closetype = 3 Then
                ' Resetting to 2 makes the next close attempt take the cancel path.
                eventArgs.Cancel = True
                closetype = 2
            Else
                ' Any other closetype, in practice 1 from Next, needs at least one checked lesson;
                ' with none, the close is vetoed and closetype returns to 2.
                If no = 0 Then
                    Call MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", _
                    MsgBoxStyle.OkOnly, "対象を選択してください")
                    eventArgs.Cancel = True
                    closetype = 2
                Else
                    'プリントオプション用一時テーブル
                    ReDim WKintPrnOptLesson(gintLesson + 1)
                    ' Each numbered lesson is copied with iNum set to its own index; the rest get
                    ' FLG 0 and iNum 0. intTjunMaxMAX is only ever raised.
                    For I = 1 To gintLesson
                        If gintSenLesson(I).iJUN > 0 Then
                            WKintPrnOptLesson(I) = gintSenLesson(I).Clones
                            WKintPrnOptLesson(I).iNum = I
                        Else
                            WKintPrnOptLesson(I).FLG = 0
                            WKintPrnOptLesson(I).iNum = 0
                        End If
                    Next
                    '時限数を保持
                    If intTjunMax > intTjunMaxMAX Then
                        intTjunMaxMAX = intTjunMax
                    End If
                    ' Slot 0 carries the highest order number handed out.
                    WKintPrnOptLesson(0).iNum = intTjunMax

                    ' The form is hidden first. ShowDialog then blocks until frmJClassDSEL closes,
                    ' after which this close completes.
                    Me.Visible = False
                    frmJyugyo.grdJyu_ALL()
                    frmJyugyo.frmJyugyo_Paint(frmJyugyo, True) 'gintjyugyoを更新する
                    frmJClassDSEL.ShowDialog(mdi2019)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Both the cleared and the newly checked button raise CheckedChanged, so only the checked one
    ''' acts. Its Tag is the ratio 7, 10 or 13, which is saved to the registry and used to recompute
    ''' LowPer before the relayout.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            gintFontRatioL = Index
            SaveSetting("nordaLixT", "SIZE", "FontRatioL", gintFontRatioL)
            LowPer = 20 + 2 * (10 - gintFontRatioL)
            ' frmJLessonDSEL_Paint recomputes PageMax from PagePer, replacing this value.
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            Call frmJLessonDSEL_Paint(Me)
        End If
    End Sub

    ''' <summary>
    ''' Entering an empty box checks its lesson, which gives that lesson the next number through
    ''' chkSenPrn1_CheckStateChanged.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag
        Static isRunning As Boolean

        If isRunning Then Exit Sub

        isRunning = True
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Clearing the form's accept and cancel buttons lets Enter and Escape reach
        ' txtSenPrin_KeyPress instead of clicking Next or Cancel; txtSenPrin_Leave restores them.
        Me.AcceptButton = Nothing : Me.CancelButton = Nothing
        Call Text_Sel(txtSenPrin(Index))

        isRunning = False

        Application.DoEvents()
    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)


        Dim KEY As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        ' Enter commits the typed number through txtSenPrin_Leave and moves focus to Next. Escape
        ' first puts back the stored number, so the commit changes nothing. Either key becomes
        ' character 0 and is marked handled, so it is not typed.
        If KEY = 13 Then
            KEY = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            ' Moving focus raises Leave again, but the text now equals iJUN, so gintSenlessonR
            ' makes no change.
            comSenPrn1(0).Focus()
        ElseIf KEY = 27 Then
            txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
            KEY = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If
        eventArgs.KeyChar = Chr(KEY)
        If KEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits the typed number. Full-width input is narrowed so Val can read it, and an empty box
    ''' unchecks the lesson and drops its number. Otherwise the number is capped at intTjunMax
    ''' before gintSenlessonR moves the lesson there. E.g. with intTjunMax 5, typing 9 gives 5, and
    ''' lessons numbered after the old one shift down. The Static flag blocks a nested call while
    ''' this one runs, such as one reached through Application.DoEvents.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = eventSender.Tag

        Static isRunning As Boolean

        If isRunning Then
            Exit Sub
        End If
        isRunning = True

        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow)

        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = Trim(Str(intTjunMax))
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                ' Zero, negative or non-numeric entries keep the current number.
                txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
            End If
            Call gintSenlessonR(Index)
        End If
        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)
        isRunning = False

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes every control in both arrays, including the designer controls in slot 0.
    ''' </summary>
    Private Sub frmJLessonDSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox As CheckBox) cbox.Dispose())
        Array.ForEach(txtSenPrin, Sub(tbox As TextBox) tbox.Dispose())
    End Sub
End Class
