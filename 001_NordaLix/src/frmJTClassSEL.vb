' Lets the user tick the classes whose lessons get a batch reset of their unit count, then writes
' that reset into the JUGYO table when the form closes. Load sizes the form to the main window,
' lays the check boxes out in paged columns of 20, and enables only classes that have a JUGYO row
' for one of the lessons in prin.WKintPrnOptLesson. Each check or uncheck keeps a selection rank
' in prin.gintSenClass(...).iJUN and rebuilds prin.WKintPrnOptClass in rank order. The buttons set
' closetype before closing, and FormClosing reads it: 1 applies the update, 2 only repaints, -1
' vetoes the close.
Option Strict Off
Option Explicit On
Friend Class frmJTClassSEL
	Inherits System.Windows.Forms.Form
    Public Option2() As System.Windows.Forms.RadioButton
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    ''' <summary>
    ''' Starts at 2, so a close that does not come through the finish or cancel buttons takes the
    ''' no-change branch in FormClosing.
    ''' </summary>
    Dim closetype As Integer = 2
	Dim WidthMax As Integer '画面の全体幅
	Dim MaxLtime As Integer '科目で指定された時限で１時限を越えるものがある時
	Dim fMaxLtime As Integer '教師で指定された時限数
    Dim PageNow As Integer '表示頁
    ''' <summary>
    ''' Counts 20-box columns per page; PagePer is this value times 20.
    ''' </summary>
    Dim PageLow As Integer '1頁の幅
    Dim PageMax As Integer '頁数
    Dim PagePer As Integer '1頁の表示クラス数
    Dim teaRes As Integer
    ''' <summary>
    ''' Highest selection rank in use, so the next checked class gets this plus one.
    ''' </summary>
    Dim intTjunMax As Integer
    Dim kaigiCC As Integer '会議の時の開始クラス位置
    Dim kaigiRR As Integer '会議の時の開始時限位置
    ''' <summary>
    ''' Removes a class from the selection order and closes the gap. For example, with ranks 1, 2,
    ''' 3, removing rank 2 turns rank 3 into 2, leaves rank 1 alone and sets intTjunMax to 2.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim i As Integer
        Dim w1 As Integer
        Dim w2 As Integer
        w1 = prin.gintSenClass(iTD).iJUN
        prin.gintSenClass(iTD).iJUN = 0
        prin.gintSenClass(iTD).FLG = 0
        w2 = 0
        ' The removed class already has iJUN 0, so only classes ranked at or above its old rank
        ' shift down; w2 tracks the largest rank left.
        For i = 1 To 定義.gintClass
            If w1 <= prin.gintSenClass(i).iJUN Then
                prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
            End If
            If prin.gintSenClass(i).iJUN > w2 Then
                w2 = prin.gintSenClass(i).iJUN
            End If
        Next
        intTjunMax = w2
    End Sub
    ''' <summary>
    ''' Rebuilds the lesson label as name(units) for each listed lesson and sets MaxLtime to the
    ''' largest unit count, never below 1.
    ''' </summary>
    Private Sub subLblTeach()
        Dim I As Integer
        Dim j As Integer
        j = 1
        LblTeach.Text = " "
        Dim wstr As String
        wstr = ""
        LblTeach.Text = " "
        MaxLtime = 1
        For I = 1 To 定義.gintLesson
            If prin.WKintPrnOptLesson(I).iNum > 0 Then
                LblTeach.Text = LblTeach.Text & Trim(定義.Lesson(prin.WKintPrnOptLesson(I).iNum).strName) & "(" & Trim(gintKTANI(prin.WKintPrnOptLesson(I).iNum)) & ")"
                ' Slot 0 holds the lesson count, so the separator is left off after the entry
                ' whose index equals that count.
                If I <> prin.WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & "、"
                If MaxLtime < gintKTANI(prin.WKintPrnOptLesson(I).iNum) Then
                    MaxLtime = gintKTANI(prin.WKintPrnOptLesson(I).iNum)
                End If
            End If
        Next
    End Sub
    Private Sub sworkSet()
        Dim I As Integer
        Dim C As Integer
        ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
        Dim N As Integer = intTjunMax
        ' At most 32 ranked classes are copied; slots above the cap are cleared in the Else
        ' branch.
        If N > 32 Then
            N = 32
        End If
        For I = 1 To 定義.gintClass
            If I <= N Then
                For C = 1 To 定義.gintClass
                    If prin.gintSenClass(C).iJUN = I Then
                        prin.WKintPrnOptClass(I) = prin.gintSenClass(C).Clones()
                        prin.WKintPrnOptClass(I).iNum = C
                        Exit For
                    End If
                Next
            Else
                prin.WKintPrnOptClass(I).FLG = 0
                prin.WKintPrnOptClass(I).iNum = 0
            End If
        Next
        ' Keeps a high-water mark of the selection size in 定義.intTjunMaxMAX.
        If N > 定義.intTjunMaxMAX Then
            定義.intTjunMaxMAX = N
        End If
        prin.WKintPrnOptClass(0).iNum = N
    End Sub
	''' <summary>
	''' Keeps the rank order in step with the boxes, then refreshes the work list and the label.
	''' </summary>
	Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The class number comes from the sender's Tag, so each box's Tag must hold its class
		' index; box 0 is not a class.
		Dim Index As Integer = eventSender.Tag
        If Index = 0 Then Exit Sub
		If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			prin.gintSenClass(Index).FLG = 1
			' A class that already has a rank keeps it; only an unranked class is appended at the
			' end.
			If prin.gintSenClass(Index).iJUN > 0 Then
			Else
				intTjunMax = intTjunMax + 1
				prin.gintSenClass(Index).iJUN = intTjunMax
			End If
		Else
            Call gintSenClassD(Index)
		End If
        Call sworkSet()
        Call subLblTeach()
	End Sub
	''' <summary>
	''' Checks every class whose first attribute matches the chosen grade text, after an OK/Cancel
	''' confirmation.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		Dim msgg As String
		Dim I As Integer
		Dim msgValu As Integer
        ' Load disables the combo while filling it, so the filling does not trigger this prompt.
        If Combo2.Enabled = False Then Exit Sub
		msgValu = 2
		' Index 1 is the 学年指定 placeholder inserted in Load, and indexes 0 and 1 are never treated
		' as grades.
		If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
			Select Case MsgBox(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", MsgBoxStyle.OkCancel, "学年指定")
				Case MsgBoxResult.Ok
					msgValu = 0
					For I = 1 To 定義.gintClass
						If Trim(定義.Class_Renamed(I).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
							' Setting CheckState fires chkSenPrn1_CheckStateChanged, which gives
							' the class a rank.
							chkSenPrn1(I).CheckState = System.Windows.Forms.CheckState.Checked
							msgValu = 1
						End If
					Next 
				Case MsgBoxResult.Cancel
			End Select
		End If
		' msgValu stays 2 when nothing was asked or Cancel was chosen, becomes 0 after OK, and
		' becomes 1 once a match is found, so the warning shows only for a confirmed grade with no
		' classes.
		If msgValu = 0 Then
			MsgBox("指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", MsgBoxStyle.Information, "学年指定")
		End If
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")
	End Sub
	''' <summary>
	''' The button number comes from the sender's Tag.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click, _comSenPrn1_5.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
		Dim j As Integer
		Select Case Index
			Case 0 '終了
				i = 0
				For j = 1 To 定義.gintClass
					If chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked Then
						i = i + 1
					End If
				Next
                ' Finishing needs between 1 and 32 checked classes; 32 matches the cap used when
                ' building the work list.
                If i = 0 Then
                    MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                If i > 32 Then
                    MsgBox("選択されているクラスの数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()
			Case 1 'ｷｬﾝｾﾙ
                ' Answering No sets -1, which makes FormClosing veto the next close attempt once
                ' and then reset to 2.
                Select Case MsgBox("単位数の一括変更をキャンセルしますか", MsgBoxStyle.YesNo, "授業の単位数一括変更")
                    Case MsgBoxResult.Ok, MsgBoxResult.Yes
                        closetype = 2

                        Me.Close()
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        closetype = -1
                End Select
			Case 2 '全選択
				For j = 1 To 定義.gintClass
					' Only boxes enabled by Load, meaning classes that have the listed lessons,
					' are checked here.
					If chkSenPrn1(j).Enabled = True Then
						chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Checked
					End If
                Next
            Case 3 '全解除
				For j = 1 To 定義.gintClass
					' Each uncheck fires the check handler, which removes that class's rank.
					chkSenPrn1(j).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next
			' Hides the current page's boxes and shows the next page's. For example, with PagePer
			' 120, page 2 covers classes 121 to 240, cut off at 定義.gintClass.
			Case 4
                Dim adr As Integer
                adr = (PageNow - 1) * PagePer + 1
                For j = adr To PageNow * PagePer
                    If j > 定義.gintClass Then Exit For
                    chkSenPrn1(j).Visible = False
                Next
                PageNow = PageNow + 1
                ' Wraps back to page 1 after the last page.
                If PageMax < PageNow Then PageNow = 1
                adr = (PageNow - 1) * PagePer + 1
                For j = adr To PageNow * PagePer
                    If j > 定義.gintClass Then Exit For
                    chkSenPrn1(j).Visible = True
                Next
            Case 5
        End Select
	End Sub
	''' <summary>
	''' Builds and positions the class boxes, restores checks from prin.gintSenClass, and enables
	''' only classes that carry a listed lesson.
	''' </summary>
	Private Sub frmJTClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2}
        chkSenPrn1 = New System.Windows.Forms.CheckBox() {}
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        intTjunMax = 0
        Dim PageMax1 As Integer
        Dim PageNow1 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim C As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim fontsize As Single
        Dim WStr As String
        Dim Cnt As Integer
        ReDim prin.gintSenClass(定義.gintClass + 1)
        ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
        Call CntMake.CheckBoxARM(chkSenPrn1, 定義.gintClass)
        ' Slot 0 is the designer's box, not a class; every loop runs from 1.
        chkSenPrn1(0) = _chkSenPrn1_0
        prin.gintSenClass(0).iNum = 0
        prin.WKintPrnOptClass(0).iNum = 0
        comSenPrn1(5).Visible = False
        Combo2.Enabled = False
        Call MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        ' Code 41 moves the help button and shows button 5, which has no action in the click
        ' handler.
        Select Case prin.gintPrnBANGO
            '教科、クラス　ダイアログ
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case 4
            Case 7
            Case 1
            Case Else
        End Select


        ' From here on, a failing statement is skipped and Load continues with the next one.
        On Error Resume Next
        ' Layout arithmetic works in units of 1/15 pixel: sizes are multiplied by 15 and scaled
        ' back by 0.0666... (1/15).
        Me.Width = (0.06666666666666667 * (15 * mdi2019.Width - 300 / 定義.GSngSysFntHRatio))
        WidthMax = 15 * Me.Width
        If 定義.gintClass > 16 Then
            ' One 1600-unit column per 20 classes plus a 1668-unit margin.
            Me.Width = 0.06666666666666667 * (((Int(定義.gintClass / 20) + 1) * 1600) + 1668) / 定義.GSngSysFntHRatio
            Me.Height = 493.3333333333333 / 定義.GSngSysFntHRatio
        Else
            Me.Width = 553.3333333333334 / 定義.GSngSysFntHRatio
            Me.Height = 426.6666666666667 / 定義.GSngSysFntHRatio
        End If
        ' If the columns do not fit, the width shrinks to whole columns. For example, with 200
        ' classes, a ratio of 1 and WidthMax 12000, 11 columns need 19268 units, so the width
        ' becomes 6*1600+1668 = 11268 and PageMax = Int(19268/11268+1) = 2.
        If 15 * Me.Width >= WidthMax Then
            Me.Width = 0.06666666666666667 * (Int((WidthMax - 1668) / 1600) * 1600 + 1668) / 定義.GSngSysFntHRatio
            PageMax = Int(((Int(定義.gintClass / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
            Me.Top = 0
            Me.Left = 0
        Else
            PageMax = 1
        End If
        ' Enforces a minimum width of 8300 units, which can widen the page beyond the fitted
        ' column count.
        If 15 * Me.Width < 8300 / 定義.GSngSysFntHRatio Then
            Me.Width = 553.3333333333334 / 定義.GSngSysFntHRatio
        End If
        WidthMax = 15 * Me.Width
        ' Continuing the example, Int((11268-1668)/1700)+1 = 6 columns, so PagePer is 120.
        PageLow = Int((WidthMax - 1668) * 定義.GSngSysFntHRatio / 1700) + 1
        PagePer = PageLow * 20
        PageNow = 1
        If PageMax > 1 Then
            comSenPrn1(4).Visible = True
            comSenPrn1(4).Enabled = True
            comSenPrn1(4).Left = 0.06666666666666667 * (WidthMax - (200 / 定義.GSngSysFntHRatio) - 15 * comSenPrn1(4).Width)
        Else
            comSenPrn1(4).Visible = False
            comSenPrn1(4).Enabled = False
        End If
        For C = 1 To 定義.gintClass
            If 定義.gintCColorFlg = 0 Then
                chkSenPrn1(C).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(C).ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(C).lngColor)
            End If
            ' A box's row is its position within the page modulo 20, and its column is that
            ' position divided by 20. For example, class 45 with PagePer 120 sits at row 4, column
            ' 2: Top (1250+1500)/15 ≈ 183 and Left (3*1700-1000)/15 ≈ 273 at ratio 1.
            chkSenPrn1(C).Top = 0.06666666666666667 * ((250 * (((C - 1) Mod PagePer) Mod 20 + 1)) + 1500) / 定義.GSngSysFntHRatio
            chkSenPrn1(C).Left = 0.06666666666666667 * (((Int(((C - 1) Mod PagePer) / 20) + 1) * 1700) - 1000) / 定義.GSngSysFntHRatio
            chkSenPrn1(C).Text = Trim(Class_Renamed(C).strName)
            ' Only boxes on page 1 start visible.
            chkSenPrn1(C).Visible = (Int((C - 1) / PagePer) + 1 = PageNow)
            ' All boxes start disabled; the lesson loop below enables the eligible ones.
            chkSenPrn1(C).Enabled = False
            chkSenPrn1(C).TabIndex = C
            chkSenPrn1(C).Height = 13.333333333333334 / 定義.GSngSysFntHRatio
            ' Names of 6 or more characters get a tooltip and a 2-point smaller font; names of 9
            ' or more lose another 1.5 points.
            If Len(Trim(Class_Renamed(C).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(C), Trim(Class_Renamed(C).strName))
                chkSenPrn1(C).Font = NFontSize(chkSenPrn1(C).Font, chkSenPrn1(C).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(C).strName)) >= 9 Then
                    chkSenPrn1(C).Font = NFontSize(chkSenPrn1(C).Font, chkSenPrn1(C).Font.SizeInPoints - 1.5)
                End If
            End If
            ' Any rank outside 1 to 定義.gintClass is cleared, so FLG is 1 exactly for ranked
            ' classes.
            If prin.gintSenClass(C).iJUN > 0 And prin.gintSenClass(C).iJUN <= 定義.gintClass Then
                prin.gintSenClass(C).FLG = 1
            Else
                prin.gintSenClass(C).iJUN = 0
                prin.gintSenClass(C).FLG = 0
            End If
            ' FLG 0 or 1 maps directly to Unchecked or Checked.
            chkSenPrn1(C).CheckState = prin.gintSenClass(C).FLG
        Next
        Cnt = 1
        LblTeach.Text = " "
        ' A class is enabled when some JUGYO row pairs it with a listed lesson.
        For I = 1 To 定義.gintLesson
            If prin.WKintPrnOptLesson(I).iNum > 0 Then
                LblTeach.Text = LblTeach.Text & Trim(定義.Lesson(prin.WKintPrnOptLesson(I).iNum).strName)
                If I <> prin.WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & "、"
                For Y = 1 To 定義.gintJyugyo
                    If 定義.JUGYO(Y).CRLT.intL = prin.WKintPrnOptLesson(I).iNum Then
                        If 定義.JUGYO(Y).CRLT.intC > 0 And 定義.JUGYO(Y).CRLT.intC <= 定義.gintClass Then
                            chkSenPrn1(定義.JUGYO(Y).CRLT.intC).Enabled = True
                        End If
                    End If
                Next
            End If
        Next
        ' Overwrites the label built above with the units version and computes MaxLtime.
        Call subLblTeach()
        ' Grouping into 2- or 3-unit blocks is offered only if some listed lesson has at least
        ' that many units.
        If MaxLtime >= 2 Then
            Option2(1).Enabled = True
        End If
        If MaxLtime >= 3 Then
            Option2(2).Enabled = True
        End If
        ' The handler is passed only after the initial check states are set, so the setup
        ' assignments above do not go through chkSenPrn1_CheckStateChanged.
        Call Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        ' Ranks start from zero for this session.
        intTjunMax = 0
        Me.Controls.AddRange(chkSenPrn1)
    End Sub
	''' <summary>
	''' Applies or discards the selection according to closetype, and on every path that lets the
	''' close proceed it repaints and re-enables mdi2019.
	''' </summary>
	Private Sub frmJTClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim C As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim W2int() As Integer
        Dim ZSET As Integer
        Dim CSET As Integer
		Dim Lcnt As Integer
        Dim cnt As Integer
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
		cnt = 0
		' Copies the final box states into FLG, which the update below reads.
		For C = 1 To 定義.gintClass
			If chkSenPrn1(C).CheckState = System.Windows.Forms.CheckState.Checked Then
				prin.gintSenClass(C).FLG = 1
                cnt = cnt + 1
			Else
				prin.gintSenClass(C).FLG = 0
			End If
        Next
        ' Cancel path: no JUGYO changes, but the views are still refreshed.
        If closetype = 2 Then
            Call sJSSETALL(False)
            Call sfrmPaintALL()
        Else
            If cnt = 0 Then
                MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
                eventArgs.Cancel = True
                closetype = 2
                Exit Sub
            End If
            ' Rebuilds the work list in ascending class index, replacing the rank order kept while
            ' the form was open.
            ReDim prin.WKintPrnOptClass(定義.gintClass + 1)
            intTjunMax = 0
            For C = 1 To 定義.gintClass
                If prin.gintSenClass(C).FLG = 1 Then
                    intTjunMax = intTjunMax + 1
                    prin.WKintPrnOptClass(intTjunMax).FLG = 1
                    prin.WKintPrnOptClass(intTjunMax).iNum = C
                End If
            Next
            If intTjunMax > 定義.intTjunMaxMAX Then
                定義.intTjunMaxMAX = intTjunMax
            End If
            prin.WKintPrnOptClass(0).iNum = intTjunMax
            ' Lcnt is the block size from Option2: 1, 2 or 3.
            Lcnt = 1
            If Option2(1).Checked = True Then
                Lcnt = 2
            ElseIf Option2(2).Checked = True Then
                Lcnt = 3
            End If
            ' The undo counters are advanced and sItteJ(0) runs before any JUGYO row is changed.
            ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
            ItteModosi.ItteCount = ItteModosi.ItteCount + 1
            gintUpdateFlg = 1
            Call sItteJ(0)
            ' JUGYO(0) serves as the template below for jFlg and for every slot past the unit
            ' count.
            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""
            gintUpdateFlg = 1
            ReDim W2int(2)
            W2int(1) = prin.WKintPrnOptClass(0).iNum
            W2int(0) = 1
            Y = 1  '移動先クラス
            X = 0  '一度に移動する時限の数
            ' Each JUGYO row whose lesson is listed and whose class is selected is reset to the
            ' lesson's unit count from gintKTANI.
            For CSET = 1 To 定義.gintJyugyo
                For ZSET = 1 To prin.WKintPrnOptLesson(0).iNum
                    If JUGYO(CSET).CRLT.intL = prin.WKintPrnOptLesson(ZSET).iNum Then
                        gintJTANI = gintKTANI(JUGYO(CSET).CRLT.intL)
                        For C = 1 To prin.WKintPrnOptClass(0).iNum
                            If JUGYO(CSET).CRLT.intC = prin.WKintPrnOptClass(C).iNum Then
                                JUGYO(CSET).JYU.numMAX = gintJTANI
                                ' The flag string restarts from the template copy, then its first
                                ' gintJTANI characters are set to ○.
                                JUGYO(CSET).CRLT.jFlg = JUGYO(0).CRLT.jFlg.Clone
                                For i = 1 To 32
                                    If i <= gintJTANI Then
                                        Mid(JUGYO(CSET).CRLT.jFlg, i, 1) = "○"
                                        JUGYO(CSET).JYU.intJnum(i) = i
                                        JUGYO(CSET).JYU.intKnum(i) = i
                                        JUGYO(CSET).JYU.intHOPT(i) = 10
                                        ' Only whole blocks are grouped. For example, with 5 units
                                        ' and Lcnt 2, slots 1 to 4 get 11, 13, 11, 13, with slots
                                        ' 2 and 4 taking intJnum from slots 1 and 3, and slot 5
                                        ' stays a single 10. With Lcnt 3 the middle slot of each
                                        ' block gets 12.
                                        If Lcnt > 1 AndAlso i <= Int(JUGYO(CSET).JYU.numMAX / Lcnt) * Lcnt Then
                                            If Lcnt > 1 Then
                                                If i Mod Lcnt = 1 Then
                                                    JUGYO(CSET).JYU.intHOPT(i) = 11
                                                ElseIf i Mod Lcnt = 0 Then
                                                    JUGYO(CSET).JYU.intHOPT(i) = 13
                                                    JUGYO(CSET).JYU.intJnum(i) = JUGYO(CSET).JYU.intJnum(i - 1)
                                                Else
                                                    JUGYO(CSET).JYU.intHOPT(i) = 12
                                                    JUGYO(CSET).JYU.intJnum(i) = JUGYO(CSET).JYU.intJnum(i - 1)
                                                End If
                                            Else
                                                JUGYO(CSET).JYU.intHOPT(C) = 10
                                            End If
                                        Else
                                            JUGYO(CSET).JYU.intHOPT(i) = 10
                                        End If
                                    Else
                                        ' Slots beyond the unit count, up to 32, are copied from
                                        ' the JUGYO(0) template.
                                        JUGYO(CSET).JYU.intJnum(i) = JUGYO(0).JYU.intJnum(i)
                                        JUGYO(CSET).JYU.intKnum(i) = JUGYO(0).JYU.intKnum(i)
                                        JUGYO(CSET).JYU.intHOPT(i) = JUGYO(0).JYU.intHOPT(i)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            Next
            Call sJSSETALL(False)
            Call sfrmPaintALL()
        End If
        ' Re-enables the main window on both the apply and cancel paths; the veto paths exit
        ' earlier.
        mdi2019.Enabled = True
        System.Windows.Forms.Application.DoEvents()
	End Sub

    Private Sub frmJTClassSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every box in the array, including slot 0.
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose)
    End Sub
End Class
