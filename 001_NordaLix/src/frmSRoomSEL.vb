' Lets the user tick rooms and number them to set the order in which they are used, then writes
' that ordered room list into the current Sentaku entry. Each room has a checkbox and an order
' textbox, both indexed by room number and built at load time, while gintSenRoom holds each room's
' flag and order number. Every tick, untick or typed number renumbers gintSenRoom, then sworkSet
' rebuilds the ordered WKintPrnOptRoom list and lblPaint redraws the teacher/lesson/room summary
' from it. On closing, closetype picks the path: cancel, cancel the close, or save the order and
' open frmSClassSEL.
Option Strict Off
Option Explicit On
Friend Class frmSRoomSEL
	Inherits System.Windows.Forms.Form
	
	Dim closetype As Integer = 2 '2.CLOSE(cancel) 1.次画面へ 3.閉じない
	
	Dim WidthMax As Integer ' 頁切替のときのフォーム幅の最大値（１５倍された値）
	Dim PageNow As Integer  ' 現在表示されている頁数
	Dim PageLow As Integer  ' 1頁当たり表示されるコントロールの行数
	Dim PageMax As Integer  '   頁数の最大値
	Dim PagePer As Integer  ' 1頁当たり表示されるコントロール数
	Dim teaRes As Integer
	''' <summary>
	''' Highest order number currently assigned, which is also the number of ordered rooms; the
	''' ordering routines keep it up to date.
	''' </summary>
	Dim intTjunMax As Integer 'ＤＢ登録数
	
	''' <summary>
	''' Both control arrays are indexed by room number from 1 to gintRoom, and each control's Tag
	''' carries that index back to the shared event handlers.
	''' </summary>
	Public chkSenPrn3() As System.Windows.Forms.CheckBox
	Public txtSenPrin() As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Moves room iTD from its stored order number to the number typed in its box and shifts the
	''' ticked rooms in between by one. For example, moving from 5 to 2 turns rooms at 2, 3 and 4
	''' into 3, 4 and 5, and moving from 2 to 4 turns rooms at 3 and 4 into 2 and 3. iTD itself is
	''' excluded by the bounds, and equal numbers change nothing.
	''' </summary>
	Private Sub gintSenRoomR(ByVal iTD As Integer)
		Dim intWKC As Integer
		Dim intWKN As Integer
		Dim intWKB As Integer
		
		' Moving to an earlier number: rooms in [new, old) move up one.
		If gintSenRoom(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			intWKB = CInt(Val(txtSenPrin(iTD).Text))
			intWKN = gintSenRoom(iTD).iJUN
			For intWKC = 1 To gintRoom
				If gintSenRoom(intWKC).FLG = 1 Then
					If gintSenRoom(intWKC).iJUN >= intWKB And gintSenRoom(intWKC).iJUN < intWKN Then
						gintSenRoom(intWKC).iJUN = gintSenRoom(intWKC).iJUN + 1
						txtSenPrin(intWKC).Text = Trim(Str(gintSenRoom(intWKC).iJUN))
					End If
				End If
			Next intWKC 
			gintSenRoom(iTD).iJUN = intWKB
		ElseIf gintSenRoom(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			intWKB = gintSenRoom(iTD).iJUN
			intWKN = CInt(Val(txtSenPrin(iTD).Text))
			For intWKC = 1 To gintRoom
				If gintSenRoom(intWKC).FLG = 1 Then
					If gintSenRoom(intWKC).iJUN > intWKB And gintSenRoom(intWKC).iJUN <= intWKN Then
						gintSenRoom(intWKC).iJUN = gintSenRoom(intWKC).iJUN - 1
						txtSenPrin(intWKC).Text = Trim(Str(gintSenRoom(intWKC).iJUN))
					End If
				End If
			Next intWKC 
			gintSenRoom(iTD).iJUN = intWKN
		End If
		
	End Sub
	
	''' <summary>
	''' Removes room iTD from the order and closes the gap. For example, with orders 1, 2 and 3,
	''' removing 2 turns 3 into 2 and leaves intTjunMax at 2.
	''' </summary>
	Private Sub gintSenRoomD(ByVal iTD As Integer)
		Dim intWKC As Integer
		Dim intWKN As Integer
		Dim intWKB As Integer
		
		
		intWKN = gintSenRoom(iTD).iJUN
		gintSenRoom(iTD).iJUN = 0
		gintSenRoom(iTD).FLG = 0
		txtSenPrin(iTD).Text = ""
		
		intWKB = 0
		' Every room whose number is at or above the removed one is decremented, and the running
		' maximum over all rooms becomes the new intTjunMax.
		For intWKC = 1 To gintRoom
			If intWKN > gintSenRoom(intWKC).iJUN Then
			Else
				gintSenRoom(intWKC).iJUN = gintSenRoom(intWKC).iJUN - 1
				txtSenPrin(intWKC).Text = Trim(Str(gintSenRoom(intWKC).iJUN))
			End If
			
			If gintSenRoom(intWKC).iJUN > intWKB Then intWKB = gintSenRoom(intWKC).iJUN
		Next intWKC 
		
		
		intTjunMax = intWKB
		
	End Sub
	
	''' <summary>
	''' Rebuilds WKintPrnOptRoom as the rooms sorted by order number. Slot k holds a copy of the
	''' room numbered k, with iNum set to its room index, and slot 0's iNum holds the count. Slots
	''' past intTjunMax are zeroed.
	''' </summary>
	Private Sub sworkSet()
		Dim intWK1 As Integer
		Dim intWK2 As Integer
		
		' ReDim without Preserve clears the previous list, so every slot is rewritten from
		' gintSenRoom.
		ReDim WKintPrnOptRoom(gintRoom + 1)
		WKintPrnOptRoom(0).iNum = 0
		For intWK1 = 1 To gintRoom
			If intWK1 > intTjunMax Then
				WKintPrnOptRoom(intWK1).FLG = 0
				WKintPrnOptRoom(intWK1).iNum = 0
			Else
				For intWK2 = 1 To gintRoom
					If gintSenRoom(intWK2).iJUN = intWK1 Then
						WKintPrnOptRoom(intWK1) = gintSenRoom(intWK2).Clones
						WKintPrnOptRoom(intWK1).iNum = intWK2
						Exit For
					End If
				Next intWK2 
			End If
		Next intWK1 
		' intTjunMaxMAX only ever grows here, keeping the largest count seen.
		If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
		WKintPrnOptRoom(0).iNum = intTjunMax
		
	End Sub
	''' <summary>
	''' Builds LblTeach as "Teacher(Lesson:Room)" entries separated by "、". Teachers, lessons and
	''' rooms are paired by position, and any lessons left over go into the last teacher's
	''' parentheses. For example, with 2 teachers, 3 lessons and 1 room the result is "
	''' T1(L1:R1)、T2(L2:R1、L3:R1)".
	''' </summary>
	Private Sub lblPaint()
		
		Dim intWK1 As Integer
		Dim str2 As String
		Dim intWK2 As Integer
		
		intWK2 = 1
		LblTeach.Text = " "
		str2 = ""
		For intWK1 = 1 To WKintPrnOptTeach(0).iNum
			' str2 is not reset, so when there are fewer rooms than teachers, later teachers
			' repeat the last room.
			If intWK1 <= WKintPrnOptRoom(0).iNum Then str2 = ":" & Trim(Room(WKintPrnOptRoom(intWK1).iNum).strName)
			If intWK1 <> WKintPrnOptTeach(0).iNum Then
				LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intWK1).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(intWK2).iNum).strName) & str2 & ")"
				LblTeach.Text = LblTeach.Text & "、"
			Else
				' Lessons remain beyond this last teacher, so every remaining lesson is listed
				' inside one pair of parentheses.
				If intWK2 < WKintPrnOptLesson(0).iNum Then 
					LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intWK1).iNum).strName) & "("
					For intWK2 = intWK1 To WKintPrnOptLesson(0).iNum
						LblTeach.Text = LblTeach.Text & Trim(Lesson(WKintPrnOptLesson(intWK2).iNum).strName)
						If intWK2 < WKintPrnOptLesson(0).iNum Then LblTeach.Text = LblTeach.Text & str2 & "、"
					Next intWK2 
					LblTeach.Text = LblTeach.Text & str2 & ")"
				Else
					LblTeach.Text = LblTeach.Text & Trim(Teach(WKintPrnOptTeach(intWK1).iNum).strName) & "(" & Trim(Lesson(WKintPrnOptLesson(intWK2).iNum).strName) & str2 & ")"
				End If
			End If
			' The lesson index follows the teacher index but stops at the last lesson.
			If intWK2 < WKintPrnOptLesson(0).iNum Then intWK2 = intWK2 + 1
		Next intWK1 
		
	End Sub
	
	''' <summary>
	''' Runs for each room checkbox. Ticking keeps an existing order number or appends the room at
	''' the end, and unticking removes it through gintSenRoomD.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim intWK As Integer
		
		intWK = eventSender.Tag
		' Index 0 is not a room.
		If intWK = 0 Then Exit Sub
		If chkSenPrn3(intWK).CheckState = System.Windows.Forms.CheckState.Checked Then
			gintSenRoom(intWK).FLG = 1
			If gintSenRoom(intWK).iJUN > 0 Then
				txtSenPrin(intWK).Text = Trim(Str(gintSenRoom(intWK).iJUN))
			Else
				' A newly ticked room with no number is appended after the current highest, e.g.
				' the fourth room ticked gets 4.
				intTjunMax = intTjunMax + 1
				gintSenRoom(intWK).iJUN = intTjunMax
				txtSenPrin(intWK).Text = Trim(Str(gintSenRoom(intWK).iJUN))
			End If
		Else
			gintSenRoomD(intWK)
		End If
		
		' The ordered list and label are rebuilt after every change, so they always match
		' gintSenRoom.
		sworkSet()
		lblPaint()
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Call subHELPOpen("html/05051xwx.htm")
	End Sub
	
	''' <summary>
	''' The Tag of each button selects its action: 0 next, 1 cancel, 2 tick all, 3 untick all, 4
	''' next page.
	''' </summary>
	Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
		Dim intWK1 As Integer
		Dim intWK2 As Integer
		
		Select Case CInt(eventSender.Tag)
			Case 0 '次へ
				
				intWK2 = 0
				For intWK1 = 1 To gintRoom
					If chkSenPrn3(intWK1).CheckState = System.Windows.Forms.CheckState.Checked Then intWK2 = intWK2 + 1
				Next intWK1 
				
				If intWK2 = 0 Then
					MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "対象を選択してください")
					Exit Sub
				End If
				' A limit of 50 matches the cap that FormClosing applies to the saved order.
				If intWK2 > 50 Then
					MsgBox("選択されている教室の数が多すぎます。一つの選択授業には５０以下を目安にして選択してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "対象を選択してください")
					Exit Sub
				End If
				
				closetype = 1
				Me.Close()
			Case 1 'キャンセル
				Select Case MsgBox("選択授業の登録／変更をキャンセルしますか", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "選択授業の新規登録／変更")
					Case MsgBoxResult.Ok, MsgBoxResult.Yes 
						closetype = 2
						Me.Close()
					Case MsgBoxResult.Cancel, MsgBoxResult.No 
						' closetype 3 makes FormClosing cancel the close that the DialogResult.Cancel
						' of this button starts, once.
						closetype = 3
				End Select
			' Each change fires CheckStateChanged, so unticked rooms are appended in room-index
			' order after those already numbered.
			Case 2 '全選択
				For intWK2 = 1 To gintRoom
					chkSenPrn3(intWK2).CheckState = System.Windows.Forms.CheckState.Checked
				Next intWK2 
				
			Case 3 '全解除
				For intWK2 = 1 To gintRoom
					chkSenPrn3(intWK2).CheckState = System.Windows.Forms.CheckState.Unchecked
				Next intWK2 
				
			' Hides the rooms on the current page, advances the page and wraps to 1 after PageMax,
			' then shows the new page's rooms. For example, with PagePer 40 and 90 rooms, page 3
			' shows rooms 81 to 90.
			Case 4 '表示頁切替
				For intWK1 = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If intWK1 > gintRoom Then Exit For
					
					chkSenPrn3(intWK1).Visible = False
					txtSenPrin(intWK1).Visible = False
				Next intWK1
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				
				For intWK1 = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
					If intWK1 > gintRoom Then Exit For
					
					chkSenPrn3(intWK1).Visible = True
					txtSenPrin(intWK1).Visible = True
				Next intWK1
				System.Windows.Forms.Application.DoEvents()
		End Select
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Builds the room controls, sizes the form, lays out columns of 20 rooms, splits them into
	''' pages when they don't fit, and wires the handlers. Rooms ticked near the end get order
	''' numbers through the handlers.
	''' </summary>
	Private Sub frmSRoomSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		Dim intWK1 As Integer
		Dim intWK2 As Integer
		Dim intWK3 As Integer
		Dim intWK4 As Integer
		Dim intWK5 As Integer
		
		intTjunMax = 0
		
		'画面に配置されているコントロールを揃える。
		Call CheckBoxARM(chkSenPrn3, gintRoom)
		Call TextBoxARM(txtSenPrin, gintRoom)
		
		
		' Meeting mode: intWK1 is the room named like the current Sentaku entry, and intWK3 is the
		' first room matching that name or a meeting-room name, kept as a fallback.
		If gintSNameSFlg = 8 Then
			Me.Text = "会議の教室設定"
			intWK1 = 0
			intWK3 = 0
			For intWK2 = 1 To gintRoom
				If Trim(Room(intWK2).strName) = Trim(Sentaku(gintSNameSS).strName) Then
					intWK1 = intWK2
					Exit For 
				End If
			Next intWK2 
			For intWK2 = 1 To gintRoom
				If Trim(Room(intWK2).strName) = Trim(Sentaku(gintSNameSS).strName) Or Trim(Room(intWK2).strName) = "会議" Or Trim(Room(intWK2).strName) = "会議室" Then
					intWK3 = intWK2
					Exit For 
				End If
			Next intWK2 
		End If
		
		' ReDim without Preserve resets every room's flag and order number to zero.
		ReDim gintSenRoom(gintRoom + 1)
		
		_comSenPrn1_5.Visible = False
		Select Case gintPrnBANGO
			Case 41 '時間割予定
				Command1.Left = 360
				_comSenPrn1_5.Visible = True
			Case 4 '選択科目教師設定
			Case 7 '選択科目教師設定
			Case 1 '定期考査時間割
		End Select
		
		' From here on, runtime errors in this procedure are skipped silently.
		On Error Resume Next
		Me.Width = CInt(0.06666666666666667 * (15 * mdi2019.Width - (300 / GSngSysFntHRatio)))
		WidthMax = CInt(15 * Me.Width)
		
		' Sizes are computed in twips and divided by 15 for pixels: one 1600-twip column per 20
		' rooms plus a 1668-twip margin. For example, 45 rooms give 3 columns, 6468 twips, about
		' 431 pixels at a ratio of 1.
		If gintRoom > 16 Then
			Me.Width = CInt(0.06666666666666667 * ((Int(gintRoom / 20) + 1) * 1600 + 1668) / GSngSysFntHRatio)
			Me.Height = CInt(480.0 / GSngSysFntHRatio)
		Else
			Me.Width = CInt(553.3333333333334 / GSngSysFntHRatio)
			Me.Height = CInt(406.6666666666667 / GSngSysFntHRatio)
		End If
		
		' Too wide for the main window: the width is cut to whole columns that fit, PageMax counts
		' the pages needed, and the form moves to the top-left corner.
		If 15 * Me.Width >= WidthMax Then
			Me.Width = CInt(0.06666666666666667 * ((Int((WidthMax - 1668) / 1600) * 1600) + 1668) / GSngSysFntHRatio)
			PageMax = Int(((Int(gintRoom / 20) + 1) * 1600 + 1668) / (15 * Me.Width) + 1)
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then Me.Width = CInt(553.3333333333334 / GSngSysFntHRatio)
		WidthMax = CInt(15 * Me.Width)
		
		' Columns per page, 1700 twips each. For example, WidthMax 8300 at ratio 1 gives
		' Int(6632/1700)+1 = 4 columns, so PagePer is 80.
		PageLow = CInt((Int((WidthMax - 1668) * GSngSysFntHRatio / 1700)) + 1) '  複数頁に表示される場合の１頁に表示される行数
		PagePer = PageLow * 20 '   複数頁に表示される場合の１頁に表示されるオプション数
		
		PageNow = 1 '現在表示されている頁数
		
		If PageMax > 1 Then '移動ボタンが使用中なので左によける必要はない
			_comSenPrn1_4.Visible = True
			_comSenPrn1_4.Enabled = True
			_comSenPrn1_4.Left = CInt(0.06666666666666667 * (WidthMax - 200 - 15 * _comSenPrn1_4.Width))
		Else
			_comSenPrn1_4.Visible = False
			_comSenPrn1_4.Enabled = False
		End If
		
		For intWK2 = 1 To gintRoom
			If gintLColorFlg = 0 Then
				chkSenPrn3(intWK2).ForeColor = ColorTranslator.FromOle(&H80000012)
			Else
				chkSenPrn3(intWK2).ForeColor = ColorTranslator.FromOle(Room(intWK2).lngColor)
			End If

			' The position within the page gives the row (mod 20) and the column (div 20). For
			' example, room 23 with PagePer 80 sits at row 2 and column 1, so Top is 1650 twips
			' and Left is 2400 twips.
			chkSenPrn3(intWK2).Top = CInt(0.06666666666666667 * (((((intWK2 - 1) Mod PagePer) Mod 20) + 1) * 250 + 900) / GSngSysFntHRatio)
			chkSenPrn3(intWK2).Left = CInt(0.06666666666666667 * ((Int(((intWK2 - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio)
			chkSenPrn3(intWK2).Text = Trim(Room(intWK2).strName)
			
			' Only rooms whose page number equals PageNow are shown.
			chkSenPrn3(intWK2).Visible = (Int((intWK2 - 1) / PagePer) + 1) = PageNow
			chkSenPrn3(intWK2).TabIndex = intWK2
			chkSenPrn3(intWK2).Height = 16
			' Long names get a tooltip with the full name and a smaller font, reduced again at 9
			' or more characters.
			If Len(Trim(Room(intWK2).strName)) >= 6 Then '文字列が６文字以上なら
				ToolTip1.SetToolTip(chkSenPrn3(intWK2), Trim(Room(intWK2).strName))
				chkSenPrn3(intWK2).Font = NFontSize(chkSenPrn3(intWK2).Font, chkSenPrn3(intWK2).Font.SizeInPoints - 2)
				If Len(Trim(Room(intWK2).strName)) >= 9 Then '文字列が９文字以上なら
					chkSenPrn3(intWK2).Font = NFontSize(chkSenPrn3(intWK2).Font, chkSenPrn3(intWK2).Font.SizeInPoints - 1.5)
				End If
			End If
			txtSenPrin(intWK2).Width = 22
			chkSenPrn3(intWK2).Width = 60
			txtSenPrin(intWK2).Top = CInt(0.06666666666666667 * (((((intWK2 - 1) Mod PagePer) Mod 20) + 1) * 250 + 900) / GSngSysFntHRatio)
			txtSenPrin(intWK2).Left = chkSenPrn3(intWK2).Left - txtSenPrin(intWK2).Width

			txtSenPrin(intWK2).Visible = (Int((intWK2 - 1) / PagePer) + 1) = PageNow
			txtSenPrin(intWK2).TabIndex = intWK2
			txtSenPrin(intWK2).Height = 13
			If gintSenRoom(intWK2).iJUN > 0 And gintSenRoom(intWK2).iJUN <= gintRoom Then
				txtSenPrin(intWK2).Text = Trim(Str(gintSenRoom(intWK2).iJUN))
			Else
				gintSenRoom(intWK2).iJUN = 0
				txtSenPrin(intWK2).Text = ""
			End If
			' This is set before the handler is attached, so it assigns no order number.
			chkSenPrn3(intWK2).CheckState = gintSenRoom(intWK2).FLG
			' Removing before adding leaves exactly one subscription even if Load runs again on
			' the same controls.
			RemoveHandler txtSenPrin(intWK2).Enter, AddressOf Me.txtSenPrin_Enter
			RemoveHandler txtSenPrin(intWK2).KeyPress, AddressOf Me.txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(intWK2).Leave, AddressOf Me.txtSenPrin_Leave
			AddHandler txtSenPrin(intWK2).Enter, AddressOf Me.txtSenPrin_Enter
			AddHandler txtSenPrin(intWK2).KeyPress, AddressOf Me.txtSenPrin_KeyPress
			AddHandler txtSenPrin(intWK2).Leave, AddressOf Me.txtSenPrin_Leave

			RemoveHandler chkSenPrn3(intWK2).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(intWK2).CheckStateChanged, AddressOf Me.chkSenPrn3_CheckStateChanged

		Next intWK2

		' These ticks fire CheckStateChanged, so the chosen meeting room gets order number 1.
		If gintSNameSFlg = 8 Then
			If intWK1 = 0 Then intWK1 = intWK3
			chkSenPrn3(intWK1).CheckState = System.Windows.Forms.CheckState.Checked
		End If

		' Pre-ticks the rooms of the referenced Sentaku entry in its CRLT order, so their order
		' numbers follow that list.
		If gintSansyo > 0 Then
			For intWK2 = 1 To Sentaku(gintSansyo).intCRLTMAX
				If chkSenPrn3(Sentaku(gintSansyo).CRLT(intWK2).intR).CheckState = System.Windows.Forms.CheckState.Unchecked Then
					chkSenPrn3(Sentaku(gintSansyo).CRLT(intWK2).intR).CheckState = 1
				End If
			Next
		End If
		Me.Controls.AddRange(chkSenPrn3)
		Me.Controls.AddRange(txtSenPrin)
		'**************************************************************************************************
		'*                                                                                                *
		'*   ｱﾒ嘘RMy2Singleにてコントロールを配置した時、デフォルトコントロール内への配置が上手くいかない。
		'*
		'*   解決法として、すべてのコントロールの作成が終わった後に、最後に、コントロールを見える状態に
		'*   するという操作を加えると解決する。
		'*                                                                                                *
		'**************************************************************************************************
		For intWK2 = 1 To gintRoom
			txtSenPrin(intWK2).BringToFront()
		Next intWK2
		Me.Enabled = True
		Me.ResumeLayout(False)
		' Builds the ordered list and label once for the initial ticks.
		sworkSet()
		lblPaint()
	End Sub
	''' <summary>
	''' Copies the tick states into gintSenRoom flags, then acts on closetype. Cancel restores
	''' through sItteModosi and refreshes frmSJyugyo, while 3 blocks this close once.
	''' </summary>
	Private Sub frmSRoomSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim i As Integer
		Dim intWK1 As Integer
		Dim intWK2 As Integer
		
		For i = 1 To gintRoom
			If chkSenPrn3(i).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintSenRoom(i).FLG = 1
			Else
				gintSenRoom(i).FLG = 0
			End If
		Next i
		
		If closetype = 2 Then
			Call sItteModosi()
			frmSJyugyo.grdSJyu_ALL()
			Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
			mdi2019.Enabled = True
		Else
			' Resetting closetype to 2 means the next close, e.g. from the title bar, is treated
			' as a cancel.
			If closetype = 3 Then
				eventArgs.Cancel = True
				closetype = 2
			Else
				
				
				'次へ進んだ時は、データを入れたまま進む。
				ReDim WKintPrnOptRoom(gintRoom + 1)
				' Same rebuild as sworkSet, but capped at 50 entries.
				If intTjunMax > 50 Then intTjunMax = 50
				For intWK1 = 1 To gintRoom
					If intWK1 > intTjunMax Then
						WKintPrnOptRoom(intWK1).FLG = 0
						WKintPrnOptRoom(intWK1).iNum = 0
					Else
						For intWK2 = 1 To gintRoom
							If gintSenRoom(intWK2).iJUN = intWK1 Then
								WKintPrnOptRoom(intWK1) = gintSenRoom(intWK2).Clones
								WKintPrnOptRoom(intWK1).iNum = intWK2
								Exit For 
							End If
						Next intWK2 
					End If
				Next intWK1 
				If intTjunMax > intTjunMaxMAX Then intTjunMaxMAX = intTjunMax
				WKintPrnOptRoom(0).iNum = intTjunMax
				
				' CRLT is never shortened: slots 1 to intTjunMax get the ordered rooms with
				' CRLT(0)'s jFlg, and later slots are filled in the next loop.
				If Sentaku(gintSNameSS).intCRLTMAX < intTjunMax Then Sentaku(gintSNameSS).intCRLTMAX = intTjunMax
				
				
				For intWK1 = 1 To Sentaku(gintSNameSS).intCRLTMAX
					If intWK1 > intTjunMax Then
						Sentaku(gintSNameSS).CRLT(intWK1).intR = 0
					Else
						
						Sentaku(gintSNameSS).CRLT(intWK1).intR = WKintPrnOptRoom(intWK1).iNum
						Sentaku(gintSNameSS).CRLT(intWK1).jFlg = Sentaku(gintSNameSS).CRLT(0).jFlg
						
					End If
				Next intWK1 
				' Extra old slots repeat the last chosen room. For example, with rooms A, B and C
				' and an old length of 5, slots 4 and 5 become C.
				If Sentaku(gintSNameSS).intCRLTMAX > intTjunMax Then
					For intWK1 = intTjunMax + 1 To Sentaku(gintSNameSS).intCRLTMAX
						Sentaku(gintSNameSS).CRLT(intWK1).intR = Sentaku(gintSNameSS).CRLT(intWK1 - 1).intR
					Next intWK1 
				End If
				
				
				
				' The grid gets intTjunMax + 2 rows, and frmSClassSEL opens modally from inside
				' this handler, so the close finishes only after that dialog returns.
				Me.Visible = False
				frmSJyugyo.grdSJyu.RowCount = intTjunMax + 2
				frmSJyugyo.grdSJyu_ALL()
				Call frmSJyugyo.frmSJyugyo_Paint(frmSJyugyo)
				frmSClassSEL.ShowDialog(mdi2019)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Entering an empty box ticks its room, which appends it. The static fBusy stops re-entry
	''' while that event and DoEvents run.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static fBusy As Boolean
		Dim intWKP As Integer
		intWKP = eventSender.Tag

		If fBusy = True Then Exit Sub
		fBusy = True

		If txtSenPrin(intWKP).Text = "" Then
			chkSenPrn3(intWKP).CheckState = System.Windows.Forms.CheckState.Checked
		End If
		' With no Accept or Cancel button, Enter and Esc reach KeyPress instead of triggering the
		' next and cancel buttons.
		Me.AcceptButton = Nothing
		Me.CancelButton = Nothing
		Call Text_Sel(txtSenPrin(intWKP))

		fBusy = False

		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Enter commits the typed number and Esc restores the stored one, both through
	''' txtSenPrin_Leave before focus moves to the next button.
	''' </summary>
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim intwk As Integer

		intwk = eventSender.Tag
		Select Case KeyAscii
			Case Keys.Enter
				KeyAscii = 0
				Call txtSenPrin_Leave(txtSenPrin(intwk), New System.EventArgs())
				_comSenPrn1_0.Focus()
			Case System.Windows.Forms.Keys.Escape
				txtSenPrin(intwk).Text = Trim(Str(gintSenRoom(intwk).iJUN))
				KeyAscii = 0
				Call txtSenPrin_Leave(txtSenPrin(intwk), New System.EventArgs())
				_comSenPrn1_0.Focus()
		End Select
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zeroed key is marked handled, so Enter and Esc never reach the textbox.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Commits a typed order number. An empty box unticks the room, and any other value is clamped
	''' and then applied by gintSenRoomR. A repeat call after KeyPress finds the number already
	''' stored and moves nothing.
	''' </summary>
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Static fBusy As Boolean
		Dim intwk As Integer
		intwk = eventSender.Tag

		If fBusy = True Then Exit Sub
		fBusy = True
		' Full-width digits are converted to half-width so Val can read them.
		txtSenPrin(intwk).Text = StrConv(txtSenPrin(intwk).Text, vbNarrow)

		If txtSenPrin(intwk).Text = "" Then
			chkSenPrn3(intwk).CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			' A number above the highest is clamped to the last position, and one below 1 keeps the room's own number.
			If Val(txtSenPrin(intwk).Text) > intTjunMax Then
				txtSenPrin(intwk).Text = Trim(Str(intTjunMax))
			ElseIf Val(txtSenPrin(intwk).Text) < 1 Then
				txtSenPrin(intwk).Text = Trim(Str(gintSenRoom(intwk).iJUN))
			End If
			gintSenRoomR(intwk)
		End If
		' Restores the next and cancel buttons as the form's Accept and Cancel buttons.
		Me.AcceptButton = _comSenPrn1_0
		Me.CancelButton = _comSenPrn1_1
		sworkSet()
		lblPaint()

		fBusy = False
		System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' The room controls are created at run time, so they are disposed here.
	''' </summary>
	Private Sub frmSRoomSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Array.ForEach(Of CheckBox)(chkSenPrn3, Sub(chb) chb.Dispose())
		Array.ForEach(Of TextBox)(txtSenPrin, Sub(txb) txb.Dispose())
	End Sub
End Class
