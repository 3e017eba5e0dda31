' Lets the user pick lessons for one Sentaku entry by checking boxes, and gives each checked
' lesson an order number from 1 to intTjunMax, shown in the text box beside it. Check changes,
' typed numbers and searches all update gintSenLesson (FLG and iJUN); sworkSet then rebuilds
' WKintPrnOptLesson in order, and lblPaint redraws the summary label from it. Load and
' frmSLessonSEL_Paint lay the controls out in columns and pages sized by gintFontRatioL. On
' closing, closetype decides whether the order is written into Sentaku(gintSNameSS).CRLT and the
' next form is shown.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class frmSLessonSEL
#Disable Warning BC42105 ' この関数の戻り値に値を設定する前に関数がすべてのコード パスを介して値を返します
	''' <summary>
	''' How FormClosing treats a close: 1 commits the selection (Next button), 2 discards it, and 3
	''' refuses the close once. Because the default is 2, a close by any other route takes the
	''' discard path.
	''' </summary>
	Dim closetype As Integer = 2
	
	''' <summary>
	''' Form width in twip-scale units (pixels × 15), used as the limit for the column and page
	''' layout.
	''' </summary>
	Dim WidthMax As Integer
	
	''' <summary>
	''' Lessons per page: PageLow columns times LowPer rows.
	''' </summary>
	Dim PagePer As Integer
	
	''' <summary>
	''' Number of pages needed for gintLesson lessons at PagePer per page.
	''' </summary>
	Dim PageMax As Integer
	''' <summary>
	''' Columns that fit across one page.
	''' </summary>
	Dim PageLow As Integer
	''' <summary>
	''' 1-based page currently shown; only the controls of this page are visible.
	''' </summary>
	Dim PageNow As Integer
	''' <summary>
	''' Rows per column, which shrink as the font grows: 26 at ratio 7, 20 at 10 and 14 at 13.
	''' </summary>
	Dim LowPer As Integer
	
	Dim teaRes As Integer
	''' <summary>
	''' Count of lessons holding an order number, which is also the highest number in use while the
	''' numbers stay contiguous from 1.
	''' </summary>
	Dim intTjunMax As Integer
	''' <summary>
	''' Indexed by lesson number 1..gintLesson; element 0 is the form's own _chkSenPrn1_0 and stands
	''' for no lesson. txtSenPrin is indexed the same way.
	''' </summary>
	Public chkSenPrn3() As System.Windows.Forms.CheckBox 'Array センプリン3チェック
	Public txtSenPrin() As System.Windows.Forms.TextBox 'Array センプリン2テキスト
	''' <summary>
	''' Moves lesson iTD from its stored place to the number typed in its box and shifts the checked
	''' lessons in between by one. Moving from 4 to 2 gives ip = 2 and iq = 4: places 2 and 3 become
	''' 3 and 4, then iTD takes 2. Moving from 2 to 4 shifts places 3 and 4 to 2 and 3, and iTD
	''' takes 4. The half-open ranges leave iTD itself out of the shift, and an equal number changes
	''' nothing.
	''' </summary>
	Private Sub gintSenlessonR(ByVal iTD As Integer)
		Dim i As Integer
		Dim ip As Integer
		Dim iq As Integer
		
		If gintSenLesson(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			ip = Val(txtSenPrin(iTD).Text)
			iq = gintSenLesson(iTD).iJUN
			For i = 1 To gintLesson
				If gintSenLesson(i).FLG = 1 Then
					If gintSenLesson(i).iJUN >= ip And gintSenLesson(i).iJUN < iq Then
						gintSenLesson(i).iJUN = gintSenLesson(i).iJUN + 1
						txtSenPrin(i).Text = VB.Trim(Str(gintSenLesson(i).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = ip
		ElseIf gintSenLesson(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			ip = gintSenLesson(iTD).iJUN
			iq = Val(txtSenPrin(iTD).Text)
			For i = 1 To gintLesson
				If gintSenLesson(i).FLG = 1 Then
					If gintSenLesson(i).iJUN > ip And gintSenLesson(i).iJUN <= iq Then
						gintSenLesson(i).iJUN = gintSenLesson(i).iJUN - 1
						txtSenPrin(i).Text = VB.Trim(Str(gintSenLesson(i).iJUN))
					End If
				End If
			Next 
			gintSenLesson(iTD).iJUN = iq
		End If 
	End Sub
	''' <summary>
	''' Drops lesson iTD from the order by clearing its flag, number and text. It closes the gap by
	''' decrementing every number at or above the old one, then resets intTjunMax to the largest
	''' number left. With places 1..4 and place 2 removed, 3 and 4 become 2 and 3, and intTjunMax
	''' becomes 3.
	''' </summary>
	Private Sub gintSenlessonD(ByVal iTD As Integer)
		Dim iP As Integer
		Dim i As Integer
		Dim j As Integer
		
		iP = gintSenLesson(iTD).iJUN
		gintSenLesson(iTD).iJUN = 0
		gintSenLesson(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		
		j = 0
		For i = 1 To gintLesson
			If iP <= gintSenLesson(i).iJUN Then
				gintSenLesson(i).iJUN = gintSenLesson(i).iJUN - 1
				txtSenPrin(i).Text = VB.Trim(Str(gintSenLesson(i).iJUN))
			End If
			If gintSenLesson(i).iJUN > j Then j = gintSenLesson(i).iJUN
		Next 
		intTjunMax = j
	End Sub
	
	''' <summary>
	''' Rebuilds WKintPrnOptLesson so that slot i holds a copy of the lesson record at order place
	''' i, with iNum set to its lesson number; slots past intTjunMax are cleared. Slot 0's iNum
	''' carries the count. intTjunMaxMAX keeps the largest count seen, so lblPaint still walks over
	''' places that have since been removed.
	''' </summary>
	Private Sub sworkSet()
		Dim i As Integer
		Dim j As Integer
		
		ReDim WKintPrnOptLesson(gintLesson + 1)
		For i = 1 To gintLesson
			If i <= intTjunMax Then
				For j = 1 To gintLesson
					If gintSenLesson(j).iJUN = i Then
						WKintPrnOptLesson(i) = gintSenLesson(j).Clones()
						WKintPrnOptLesson(i).iNum = j
						Exit For
					End If
				Next 
			Else
				WKintPrnOptLesson(i).FLG = 0
				WKintPrnOptLesson(i).iNum = 0
			End If
		Next 
		If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
		WKintPrnOptLesson(0).iNum = intTjunMax
	End Sub
	
	
	''' <summary>
	''' Builds the label by pairing, for each index up to intTjunMaxMAX, the teacher at
	''' WKintPrnOptTeach(i) with the lesson at place i in parentheses, separated by "、". With
	''' teachers A and B and one ordered lesson X, the text is " A(X)、B".
	''' </summary>
	Private Sub lblPaint()
		Dim i As Integer
		Dim ss As String
		ss = ""
		LblTeach.Text = " "
		
		For i = 1 To intTjunMaxMAX
			ss = ""
			If i <= WKintPrnOptLesson(0).iNum Then
				ss = VB.Trim(Lesson(WKintPrnOptLesson(i).iNum).strName)
			End If
			If i <= gintTeach Then
				LblTeach.Text = LblTeach.Text & VB.Trim(Teach(WKintPrnOptTeach(i).iNum).strName)
			End If
			
			If ss <> "" Then LblTeach.Text = LblTeach.Text & "(" & ss & ")"
			If i < intTjunMaxMAX Then
				' The separator is added only while another teacher name can follow.
				If i <= gintTeach Then LblTeach.Text = LblTeach.Text & "、"
			End If
		Next 
	End Sub
	''' <summary>
	''' Keeps gintSenLesson in step with a check box. Checking keeps an existing number or appends
	''' the lesson after the current last one; unchecking removes it through gintSenlessonD. Each
	''' change then refreshes the work array and the label, so bulk checks from a search, select-all
	''' or Load number the lessons in the order their boxes are set.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim index As Integer = eventSender.Tag
		If index = 0 Then Exit Sub
		If chkSenPrn3(index).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSenLesson(index).FLG = 1
			If gintSenLesson(index).iJUN > 0 Then
				txtSenPrin(index).Text = VB.Trim(Str(gintSenLesson(index).iJUN))
			Else
				intTjunMax = intTjunMax + 1
				gintSenLesson(index).iJUN = intTjunMax
				txtSenPrin(index).Text = VB.Trim(Str(gintSenLesson(index).iJUN))
			End If
		Else
			Call gintSenlessonD(index)
		End If
		Call sworkSet()
		Call lblPaint()
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Call subHELPOpen("html/05051xwx.htm")
	End Sub
	''' <summary>
	''' Checks every lesson whose trimmed name contains the trimmed search text; boxes that are
	''' already checked stay as they are, and none are cleared. Each new check runs
	''' chkSenPrn3_CheckStateChanged, so matches are appended in lesson-number order. The static
	''' flag ignores clicks while this handler is still running.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Static GetFocus As Boolean
		If GetFocus Then Exit Sub
		GetFocus = True
		Err.Clear()
		On Error Resume Next
		If gintLesson > 0 Then
			Dim strKey As String
			Dim f As Integer = 0
			strKey = InputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索")
			If strKey <> "" Then
				Dim L As Integer
				For L = 1 To gintLesson
					' InStr returns the 1-based match position, and a nonzero value counts as True
					' here.
					If InStr(Trim(Lesson(L).strName), Trim(strKey)) Then
						f = 1
						chkSenPrn3(L).CheckState = System.Windows.Forms.CheckState.Checked
					End If
				Next L
				If f = 0 Then
					MsgBox("[" & strKey & "]を含む科目が見つかりませんでした", MsgBoxStyle.Critical, "科目名称の検索")
				End If
			End If
		End If
		GetFocus = False
		Err.Clear()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Tag picks one of five actions. Only cases 0 and 1 close the form; what is saved is left to
	''' FormClosing through closetype.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
		Dim Index As Integer = eventSender.Tag
		Dim w1, Res As Integer
		
		Select Case Index
			'次へ
			Case 0
				' Counts the checked boxes. With none, or more than 50, a message is shown and the
				' form stays open.
				w1 = 0
				For Res = 1 To gintLesson
					If chkSenPrn3(Res).CheckState = Windows.Forms.CheckState.Checked Then
						w1 = w1 + 1
					End If
				Next Res
				If w1 = 0 Then
					MsgBox(
						"何も選択されていません。対象のチェックボックスをクリックして選択してください。",
						vbOKOnly,
						"対象を選択してください")
					Exit Sub
				ElseIf w1 > 50 Then
					MsgBox(
						"選択されている科目の数が多すぎます。一つの選択授業には５０以下を目安にして選択してください。",
						vbOKOnly,
						"対象を選択してください")
					Exit Sub
				End If
				closetype = 1
				Me.Close()
			Case 1
				Select Case MsgBox("選択授業の登録／変更をキャンセルしますか？", vbYesNo, "選択授業の新規登録／変更")
					Case vbYes, vbOK
						'はいがクリックされた時の処理
						closetype = 2
						Me.Close()
					Case vbNo, vbCancel
						' The Cancel button carries DialogResult.Cancel, so the form closes after this
						' click anyway; 3 makes FormClosing refuse that close, once.
						closetype = 3
				End Select
				'全選択
			Case 2
				' Each assignment raises CheckStateChanged, so select-all appends unnumbered
				' lessons in lesson order and unselect-all removes them one by one.
				For Res = 1 To gintLesson
					chkSenPrn3(Res).CheckState = Windows.Forms.CheckState.Checked
				Next Res
				'全解除
			Case 3
				For Res = 1 To gintLesson
					chkSenPrn3(Res).CheckState = Windows.Forms.CheckState.Unchecked
				Next Res
				'頁選択
			Case 4
				'表示科目のチェックボックス消滅
				For Res = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					' Hides the current page's controls and stops early on a short last page.
					If Res > gintLesson Then Exit For
					chkSenPrn3(Res).Visible = False
					txtSenPrin(Res).Visible = False
				Next 
				' Wraps to page 1 after the last page. With 130 lessons at 60 per page, page 3
				' shows lessons 121..130, and the next click returns to lessons 1..60.
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				'表示科目のチェックボックス
				For Res = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If Res > gintLesson Then Exit For
					chkSenPrn3(Res).Visible = True
					txtSenPrin(Res).Visible = True
				Next 
				System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Prepares the form from global state. In mode gintSNameSFlg = 8 it first makes sure that a
	''' lesson named after the current Sentaku entry and a matching room both exist, appending each
	''' one when it is missing. It then creates one check box and one number box per lesson, sizes
	''' the pages and sets the initial checks. Handlers are attached only after each box's state is
	''' copied from FLG, so that copy assigns no numbers.
	''' </summary>
	Private Sub frmSLessonSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim SentakuNum As Integer
		Dim Res As Integer
		
		intTjunMax = 0
		Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
		If gintSNameSFlg = 8 Then
			Me.Text = "会議の科目設定"
			SentakuNum = 0
			Dim RoomNum As Integer = 0
			Dim L As Integer
			For L = 1 To gintLesson
				If Trim(Lesson(L).strName) = Trim(Sentaku(gintSNameSS).strName) Then
					SentakuNum = L
					Exit For
				End If
			Next L
			' A room matches when it has the entry's own name or either of the two meeting-room
			' names.
			For L = 1 To gintRoom
				If Trim(Room(L).strName) = Trim(Sentaku(gintSNameSS).strName) _
					Or Trim(Room(L).strName) = "会議" Or Trim(Room(L).strName) = "会議室" Then
					RoomNum = L
					Exit For
				End If
			Next L
			If RoomNum = 0 Then
				gintRoom = gintRoom + 1
				RoomNum = gintRoom
				On Error Resume Next
				' Arrays keep one slot beyond the count, matching the +1 sizing used for the
				' lesson arrays.
				ReDim Preserve Room(gintRoom + 1), InRoom(gintRoom + 1), InRoom2(gintRoom + 1)
				System.Windows.Forms.Application.DoEvents()
				Room(gintRoom) = New tblClass(True)
				Room(gintRoom).intNum = gintRoom
				Room(gintRoom).strName = "会議室"
				Room(gintRoom).strName1 = "会議室"
				Room(gintRoom).strName2 = "会議室"
				Room(gintRoom).strsCHOOL = gstrGakkoFLG
				Room(gintRoom).intLEN = 1
				Room(gintRoom).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
				InRoom(gintRoom) = New tblIN(True)
				InRoom2(gintRoom) = New tblIN2(True)
				RCHGFlg3 = RCHGFlg3 + 1
				Call RoomCHG(frmSJyugyo.comboR, 0)
			End If
			
			' A missing lesson is appended with the entry's name and linked to RoomNum, so there
			' is always a lesson number to check at the end of Load.
			If SentakuNum = 0 Then
				gintLesson = gintLesson + 1
				SentakuNum = gintLesson
				On Error Resume Next
				ReDim Preserve Lesson(gintLesson + 1), InLesson(gintLesson + 1), InLesson2(gintLesson + 1)
				System.Windows.Forms.Application.DoEvents()
				Lesson(gintLesson) = New tblLesson(True)
				Lesson(gintLesson).intNum = gintLesson
				Lesson(gintLesson).strName = Trim(Sentaku(gintSNameSS).strName)
				Lesson(gintLesson).strName1 = Trim(Sentaku(gintSNameSS).strName)
				Lesson(gintLesson).strName2 = Trim(Sentaku(gintSNameSS).strName)
				Lesson(gintLesson).strsCHOOL = gstrGakkoFLG
				Lesson(gintLesson).intLEN = 1
				Lesson(gintLesson).iOPT.iNM = CType(gintKihon.iNM.Clone, Integer(,))
				Lesson(gintLesson).intRoom = RoomNum
				InLesson(gintLesson) = New tblIN(True)
				InLesson2(gintLesson) = New tblIN2(True)
				LCHGFlg3 = LCHGFlg3 + 1
				Call LessonCHG(frmSJyugyo.comboL, 0)
			End If
		Else
			Me.Text = "選択・合同・展開・TT授業の科目設定"
		End If
		Me.SuspendLayout()
		'定義数だけコントロール配列追加
		Call CntMake.CheckBoxARM(chkSenPrn3, gintLesson)
		Call CntMake.TextBoxARM(txtSenPrin, gintLesson)

		'最初に作成されている最小の番号のコントロールを代入
		chkSenPrn3(0) = _chkSenPrn1_0
		txtSenPrin(0) = _txtSenPrin_0
		
		' ReDim without Preserve drops any earlier contents of gintSenLesson.
		ReDim gintSenLesson(gintLesson + 1)

		_comSenPrn1_5.Visible = False
		Select Case gintPrnBANGO
			Case 41
				Command1.Left = 360
				_comSenPrn1_5.Visible = True

			Case 4

			Case 7

			Case 1

		End Select
		'表示欄の大きさ
		On Error Resume Next
		gintFontRatioL = CShort(GetSetting("nordaLixT", "SIZE", "FontRatioL", 10))
		Select Case gintFontRatioL
			Case 7
				_Option4_7.Checked = True
			Case 13
				_Option4_13.Checked = True
			Case Else
				_Option4_10.Checked = True
		End Select
		
		LowPer = 20 + 2 * (10 - gintFontRatioL)
		Me.Width = 6667
		
		' Sizes are twip-scale units divided by GSngSysFntHRatio; the starting width is held just
		' inside the MDI parent.
		If 15 * Me.Width > 15 * mdi2019.Width Then
			Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		End If
		
		WidthMax = 15 * Me.Width
		
		If gintLesson > 16 Then
			' Allows one column per LowPer lessons, 1700 units wide at LowPer 20, plus a 1668
			' margin. At ratio 10, 45 lessons give 3 columns, so 3 × 1700 + 1668 = 6768.
			Me.Width = 1 / 15 * ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 1 / 15 * 8000 / GSngSysFntHRatio
		Else
			Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
			Me.Height = 1 / 15 * 6300 / GSngSysFntHRatio
		End If
		
		' A layout wider than the limit is cut to the whole columns that fit, and the form is
		' moved to the top-left corner. The PageMax set here is replaced below.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = 1 / 15 * 8300 / GSngSysFntHRatio
		End If
		
		WidthMax = 15 * Me.Width
		' Columns that fit the final width. PageMax = Int((n − 1) / PagePer) + 1, so 130 lessons
		' at 60 per page give 3 pages.
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
		PagePer = PageLow * LowPer
		
		PageMax = Int((gintLesson - 1) / PagePer) + 1
		PageNow = 1
		' The page button appears only when there is more than one page, right-aligned 200 units
		' from the edge.
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		For Res = 1 To gintLesson
			If gintLColorFlg = 0 Then
				chkSenPrn3(Res).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(Res).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Res).lngColor)
			End If
			' The row is the lesson's place within its page modulo LowPer: rows are 280 units
			' apart at LowPer 20, below a 1000-unit top margin. The column is its place within the
			' page divided by LowPer. Lesson 45 with PagePer 60 and LowPer 20 lands in row 4,
			' column 2, both counted from 0.
			chkSenPrn3(Res).Top = 1 / 15 * (((Res - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
			' A True comparison is −1 in Visual Basic, so at ratio 7 the column pitch divides by
			' LowPer − 1.
			chkSenPrn3(Res).Left = 1 / 15 * (Int(((Res - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn3(Res).Text = Trim(Lesson(Res).strName)
			chkSenPrn3(Res).Visible = Int((Res - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(Res).TabIndex = Res
			chkSenPrn3(Res).Height = 15 * gintFontRatioL / 10
			txtSenPrin(Res).Font = FandS.CFontSize(txtSenPrin(Res).Font, (txtSenPrin(0).Font.SizeInPoints * gintFontRatioL / 10))
			txtSenPrin(Res).Height = 1 / 15 * (15 * txtSenPrin(0).Height * gintFontRatioL / 10)
			txtSenPrin(Res).Width = 1 / 15 * (330 * (10 + gintFontRatioL) / 20)
			chkSenPrn3(Res).Font = FandS.CFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(0).Font.SizeInPoints * gintFontRatioL / 10))
			chkSenPrn3(Res).Height = 1 / 15 * (225 * gintFontRatioL / 10)
			' By the same rule, the width grows by 50 units at ratios 7 and 13, and by another 280
			' at 13.
			chkSenPrn3(Res).Width = 1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)
			' Removing before adding keeps each handler attached only once, even if the control
			' already has it.
			RemoveHandler txtSenPrin(Res).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(Res).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(Res).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(Res).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(Res).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(Res).Leave, AddressOf txtSenPrin_Leave
			' Names longer than 6 characters get a tooltip with the full name and a font 2 points
			' smaller. Names longer than 9 lose another 1.5 points.
			If Len(Trim(Lesson(Res).strName)) > 6 Then
				ToolTip1.SetToolTip(chkSenPrn3(Res), Trim(Lesson(Res).strName))
				chkSenPrn3(Res).Font = FandS.NFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(Res).Font.SizeInPoints - 2))
				If Len(Trim(Lesson(Res).strName)) > 9 Then
					chkSenPrn3(Res).Font = FandS.NFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(Res).Font.SizeInPoints - 1.5))
				End If
			End If
			txtSenPrin(Res).Top = 1 / 15 * (((Res - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
			txtSenPrin(Res).Left = chkSenPrn3(Res).Left - txtSenPrin(Res).Width
			txtSenPrin(Res).Visible = Int((Res - 1) / PagePer) + 1 = PageNow
			txtSenPrin(Res).TabIndex = Res
			txtSenPrin(Res).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
			' Numbers outside 1..gintLesson are reset to 0 and shown blank.
			If gintSenLesson(Res).iJUN > 0 And gintSenLesson(Res).iJUN <= gintLesson Then
				txtSenPrin(Res).Text = VB.Trim(Str(gintSenLesson(Res).iJUN))
			Else
				gintSenLesson(Res).iJUN = 0
				txtSenPrin(Res).Text = ""
			End If

			' FLG 0 or 1 maps directly to Unchecked or Checked.
			chkSenPrn3(Res).CheckState = gintSenLesson(Res).FLG
			RemoveHandler chkSenPrn3(Res).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(Res).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
		Next Res
		' These checks run after the handlers are attached, so they assign order numbers. The
		' meeting lesson comes first, then the lessons of Sentaku(gintSansyo) in its CRLT order,
		' skipping any already checked.
		If gintSNameSFlg = 8 Then
			chkSenPrn3(SentakuNum).CheckState = System.Windows.Forms.CheckState.Checked
		End If

		If gintSansyo > 0 Then
			For Res = 1 To Sentaku(gintSansyo).intCRLTMAX
				If chkSenPrn3(Sentaku(gintSansyo).CRLT(Res).intL).CheckState = System.Windows.Forms.CheckState.Unchecked Then
					chkSenPrn3(Sentaku(gintSansyo).CRLT(Res).intL).CheckState = System.Windows.Forms.CheckState.Checked
				End If
			Next Res
		End If
		Me.Controls.AddRange(chkSenPrn3)
		Me.Controls.AddRange(txtSenPrin)
		For Res = 1 To gintLesson
			txtSenPrin(Res).BringToFront()
		Next Res
		' MainAndSub.Controlを有効
		Me.Enabled = True
		Me.ResumeLayout(False)
		Call sworkSet()
		Call lblPaint()
		
	End Sub
	''' <summary>
	''' Lays the controls out again after a font-ratio change, with the same formulas as Load but a
	''' base width of 8668 and a fixed height of 7600. It keeps the current page while that page is
	''' still in range, and skips the per-control work while the form is hidden. No handlers are
	''' attached here.
	''' </summary>
	Private Sub frmSLessonSEL_Paint(ByVal eventSender As Object)
		On Error Resume Next
		
		Me.SuspendLayout()
		Me.Width = 6667

		If 15 * Me.Width > 15 * mdi2019.Width Then
			Me.Width = 1 / 15 * (15 * mdi2019.Width - 300 / GSngSysFntHRatio)
		End If
		
		WidthMax = 15 * Me.Width
		If gintLesson > 16 Then
			Me.Width = 1 / 15 * ((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			Me.Height = 1 / 15 * 7600 / GSngSysFntHRatio
		Else
			Me.Width = 1 / 15 * 8668 / GSngSysFntHRatio
			Me.Height = 1 / 15 * 7600 / GSngSysFntHRatio
		End If
		
		If 15 * Me.Width >= WidthMax Then
			Me.Width = 1 / 15 * (Int((WidthMax - 1668) / 1600) * 1700 / LowPer * 20 + 1668) / GSngSysFntHRatio
			PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		If 15 * Me.Width < 8668 / GSngSysFntHRatio Then
			Me.Width = 1 / 15 * 8668 / GSngSysFntHRatio
		End If
		WidthMax = 15 * Me.Width
		PageLow = Int((WidthMax - 1668) * GSngSysFntHRatio / 1700 * 10 / gintFontRatioL)
		PagePer = PageLow * LowPer
		PageMax = Int((gintLesson - 1) / PagePer) + 1
		If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1
		If PageMax > 1 Then
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = 1 / 15 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width)
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		If Me.Visible = False Then Me.ResumeLayout(True) : Exit Sub
		Dim Res As Integer
		For Res = 1 To gintLesson
			If gintLColorFlg = 0 Then
				chkSenPrn3(Res).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(Res).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(Res).lngColor)
			End If
			chkSenPrn3(Res).Top = 1 / 15 * (((Res - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
			chkSenPrn3(Res).Left = 1 / 15 * (Int(((Res - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 700) / GSngSysFntHRatio
			chkSenPrn3(Res).Text = Trim(Lesson(Res).strName)
			chkSenPrn3(Res).Visible = Int((Res - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(Res).TabIndex = Res
			chkSenPrn3(Res).Height = 15 * gintFontRatioL / 10
			txtSenPrin(Res).Font = FandS.CFontSize(txtSenPrin(Res).Font, (txtSenPrin(0).Font.SizeInPoints * gintFontRatioL / 10))
			txtSenPrin(Res).Height = 1 / 15 * (15 * txtSenPrin(0).Height * gintFontRatioL / 10)
			txtSenPrin(Res).Width = 1 / 15 * (330 * (10 + gintFontRatioL) / 20)
			chkSenPrn3(Res).Font = FandS.CFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(0).Font.SizeInPoints * gintFontRatioL / 10))
			chkSenPrn3(Res).Height = 1 / 15 * (225 * gintFontRatioL / 10) / GSngSysFntHRatio
			chkSenPrn3(Res).Width = 1 / 15 * (15 * chkSenPrn3(0).Width * gintFontRatioL / 10 - (gintFontRatioL <> 10) * 50 - (gintFontRatioL = 13) * 280)
			If Len(Trim(Lesson(Res).strName)) > 6 Then
				ToolTip1.SetToolTip(chkSenPrn3(Res), Trim(Lesson(Res).strName))
				chkSenPrn3(Res).Font = FandS.NFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(Res).Font.SizeInPoints - 2))
				If Len(Trim(Lesson(Res).strName)) > 9 Then
					chkSenPrn3(Res).Font = FandS.NFontSize(chkSenPrn3(Res).Font, (chkSenPrn3(Res).Font.SizeInPoints - 1.5))
				End If
			End If
			txtSenPrin(Res).Top = 1 / 15 * (((Res - 1) Mod PagePer Mod LowPer) * 280 / LowPer * 20 + 1000) / GSngSysFntHRatio
			txtSenPrin(Res).Left = chkSenPrn3(Res).Left - txtSenPrin(Res).Width
			txtSenPrin(Res).Visible = Int((Res - 1) / PagePer) + 1 = PageNow
			txtSenPrin(Res).TabIndex = Res
			txtSenPrin(Res).Height = 15 * gintFontRatioL / 10 / GSngSysFntHRatio
			If gintSenLesson(Res).iJUN > 0 And gintSenLesson(Res).iJUN <= gintLesson Then
				txtSenPrin(Res).Text = VB.Trim(Str(gintSenLesson(Res).iJUN))
			Else
				gintSenLesson(Res).iJUN = 0
				txtSenPrin(Res).Text = ""
			End If

			' FLG already mirrors each box through the handler, so this normally changes nothing
			' and raises no event.
			chkSenPrn3(Res).CheckState = gintSenLesson(Res).FLG
		Next Res
		Me.ResumeLayout(True)
		
	End Sub
	
	''' <summary>
	''' Copies the check states back into FLG, then acts on closetype. With 2 it calls
	''' ItteModosi.sItteModosi and frmSJyugyo's grid and paint routines, then re-enables mdi2019.
	''' With 3 it cancels this close and resets closetype to 2. With 1 it writes the ordered lessons
	''' into Sentaku(gintSNameSS).CRLT and shows another form modally.
	''' </summary>
	Private Sub frmSLessonSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim i As Integer
		Dim j As Integer
		
		For i = 1 To gintLesson
			If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintSenLesson(i).FLG = 1
				' While gintKaigiCNT is above zero, each checked lesson also gets intNOCount = 1.
				If gintKaigiCNT > 0 Then Lesson(i).intNOCount = 1
			Else
				gintSenLesson(i).FLG = 0
			End If
		Next 

		If closetype = 2 Then
			Call ItteModosi.sItteModosi()
			frmSJyugyo.grdSJyu_ALL()
			frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
			mdi2019.Enabled = True
			Exit Sub
		ElseIf closetype = 3 Then
			eventArgs.Cancel = True
			closetype = 2
			Exit Sub
		End If
		ReDim WKintPrnOptLesson(gintLesson + 1)
		' Writes at most 50 ordered lessons, matching the Next button's limit; otherwise this is
		' the same rebuild as sworkSet.
		If intTjunMax > 50 Then intTjunMax = 50
		For i = 1 To gintLesson
			If i <= intTjunMax Then
				For j = 1 To gintLesson
					If gintSenLesson(j).iJUN = i Then
						WKintPrnOptLesson(i) = gintSenLesson(j).Clones()
						WKintPrnOptLesson(i).iNum = j
						Exit For
					End If
				Next 
			Else
				WKintPrnOptLesson(i).FLG = 0
				WKintPrnOptLesson(i).iNum = 0
			End If
		Next 
		If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
		WKintPrnOptLesson(0).iNum = intTjunMax
		
		' The CRLT count only grows. Slots up to intTjunMax take the lesson numbers and copy jFlg
		' from slot 0. The next loop fills each later slot with the previous slot's lesson, so the
		' tail repeats the last one: with 3 lessons and intCRLTMAX 5, slots 4 and 5 both get slot
		' 3's lesson.
		If Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
		For i = 1 To Sentaku(gintSNameSS).intCRLTMAX
			If i <= intTjunMax Then
				Sentaku(gintSNameSS).CRLT(i).intL = WKintPrnOptLesson(i).iNum
				Sentaku(gintSNameSS).CRLT(i).jFlg = Sentaku(gintSNameSS).CRLT(0).jFlg
			Else
				Sentaku(gintSNameSS).CRLT(i).intL = 0
			End If
		Next 
		If Sentaku(gintSNameSS).intCRLTMAX > intTjunMax Then
			For i = intTjunMax + 1 To Sentaku(gintSNameSS).intCRLTMAX
				Sentaku(gintSNameSS).CRLT(i).intL = Sentaku(gintSNameSS).CRLT(i - 1).intL
			Next 
		End If
		frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
		frmSJyugyo.grdSJyu_ALL()
		frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
		Me.Visible = False
		' Check1 selects frmSRoomSEL as the next form; otherwise the room work array is emptied
		' and frmSClassSEL opens.
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			frmSRoomSEL.ShowDialog(mdi2019)
		Else
			ReDim WKintPrnOptRoom(gintRoom + 1)
			WKintPrnOptRoom(0).iNum = 0
			frmSClassSEL.ShowDialog(mdi2019)
		End If
	End Sub
	
	''' <summary>
	''' Tag holds the ratio itself (7, 10 or 13). It is saved under the key Load reads, and LowPer
	''' is recomputed before the re-layout, which recalculates PageMax again.
	''' </summary>
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_13.CheckedChanged
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			gintFontRatioL = Index
			SaveSetting("nordaLixT", "SIZE", "FontRatioL", gintFontRatioL)
			LowPer = 20 + 2 * (10 - gintFontRatioL)
			PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
			Call frmSLessonSEL_Paint(Me)
		End If
	End Sub
	''' <summary>
	''' Entering an empty number box checks its lesson, which appends it with the next number.
	''' Clearing AcceptButton and CancelButton lets Enter and Esc reach txtSenPrin_KeyPress instead
	''' of clicking Next or Cancel; txtSenPrin_Leave restores them. The static flag blocks re-entry
	''' while the handler runs.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static isRunning As Boolean
		Dim Index As Integer = eventSender.Tag
		If isRunning Then Exit Sub
		isRunning = True

		If txtSenPrin(Index).Text = "" Then
			chkSenPrn3(Index).CheckState = Windows.Forms.CheckState.Checked
		End If

		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing

		Call Text_Sel(txtSenPrin(Index))
		isRunning = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Enter commits the typed number. Esc first puts the stored number back, so the order is
	''' unchanged. Both then move focus to the Next button, and the Leave that follows finds the
	''' text equal to the stored number and moves nothing. A zeroed key is marked handled so it is
	''' not typed into the box.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			'RETURN KEY=CR +LF
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
			txtSenPrin(Index).Text = VB.Trim(Str(gintSenLesson(Index).iJUN))
			KeyAscii = 0
			txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn1_0.Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Commits a typed number. Full-width characters are narrowed so Val can read them, and an
	''' empty box unchecks and removes the lesson. A number above intTjunMax is clamped to the last
	''' place; anything below 1, including text Val reads as 0, restores the stored number. With 4
	''' ordered lessons, typing 9 moves the lesson to place 4.
	''' </summary>
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static iPlace As Boolean
		Dim Index As Integer = eventSender.Tag
		If iPlace Then Exit Sub
		iPlace = True
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, (VbStrConv.Narrow), 0)
		If txtSenPrin(Index).Text = "" Then
			chkSenPrn3(Index).CheckState = Windows.Forms.CheckState.Unchecked
		Else
			If Val(txtSenPrin(Index).Text) > intTjunMax Then
				txtSenPrin(Index).Text = Trim(Str(intTjunMax))
			ElseIf Val(txtSenPrin(Index).Text) < 1 Then
				txtSenPrin(Index).Text = Trim(Str(gintSenLesson(Index).iJUN))
			End If
			Call gintSenlessonR(Index)
		End If

		' Restored here after txtSenPrin_Enter cleared them.
		Me.AcceptButton = _comSenPrn1_0
		Me.CancelButton = _comSenPrn1_1
		Call sworkSet()
		Call lblPaint()
		iPlace = False
	End Sub

	''' <summary>
	''' Disposes every control in both arrays, slot 0 included.
	''' </summary>
	Private Sub frmSLessonSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		Array.ForEach(Me.chkSenPrn3, Sub(cBX) cBX.Dispose())
		Array.ForEach(Me.txtSenPrin, Sub(tBX) tBX.Dispose())
	End Sub
#Enable Warning BC42105 ' この関数の戻り値に値を設定する前に関数がすべてのコード パスを介して値を返します
End Class
