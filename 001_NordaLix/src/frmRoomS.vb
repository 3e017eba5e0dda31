' Edits one entry of the global Room array, chosen by rNO, and draws its day-by-hour grid in
' Picture1. Load takes rNO from gintRNO and stores it as text in lblRoom. frmRoomS_Paint reads rNO
' back from lblRoom and refreshes every control from Room(rNO). Two modes share the grid, packed
' with the header-hiding state into Room(rNO).iLock as Lockflg * 10 + JyuFLG. With JyuFLG = 0 a
' click toggles the room's iOPT.iNM cell. With JyuFLG = 1 the grid shows what InRoom/InRoom2 hold,
' and a click can open teacher windows. Every edit raises TesuCNT and ItteCount and calls
' ItteModosi.sItteR before Room changes; Command9 and Command10 then run sItteModosi and
' sItteModosiUndo.
Partial Friend Class frmRoomS
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The room index is also written to lblRoom. frmRoomS_Paint and the double-click handler
	''' reread it from there, so the label and this field must be kept in step.
	''' </summary>
	Dim rNO As Integer '教室番号

	''' <summary>
	''' Set to 1 by a press on PicJ or PicY. The matching MouseUp acts only when it is 1 and resets
	''' it to 0, so a release without a press on the same band is ignored.
	''' </summary>
	Dim iMBDown As Integer

	''' <summary>
	''' Grid text size in points. Load and Resize derive it from the picture size, but
	''' Picture1_Paint overwrites it from the drawn cell height before any text is drawn.
	''' </summary>
	Dim fonSZ As Single
	''' <summary>
	''' Offset of the second text line within a cell and of the overlap badge.
	''' </summary>
	Dim fonSZW As Single

	''' <summary>
	''' 1 hides the name, attribute and capacity controls. It is stored as the tens digit of
	''' Room(rNO).iLock.
	''' </summary>
	Dim Lockflg As Integer
	''' <summary>
	''' Set by Picture1_MouseDown and cleared by Picture1_MouseUp, so only a release that follows a
	''' press on the grid changes anything.
	''' </summary>
	Dim DwnFlg As Integer
	''' <summary>
	''' 0 is the setting mode that edits iOPT.iNM; 1 shows the placed lessons. It is stored as the
	''' units digit of Room(rNO).iLock.
	''' </summary>
	Dim JyuFLG As Integer

	''' <summary>
	''' pX/pY are the drawn cell size (91% and 82% of a cell). pXX/pYY are the full cell pitch in
	''' client pixels and are used to turn mouse coordinates into day and hour.
	''' </summary>
	Dim pX As Single
	Dim pY As Single
	''' <summary>
	''' pXX and pYY stay 0 until Picture1_Paint has run, and both mouse handlers refuse to act while
	''' either is 0.
	''' </summary>
	Dim pXX As Single
	Dim pYY As Single


	''' <summary>
	''' Stays False until Load has finished, so the combo and resize handlers do nothing while Load
	''' fills in the controls.
	''' </summary>
	Dim sFin As Boolean = False

	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' Making the form an MDI child of mdi2019 is what lets Command4/Command5 find other open
		' copies through mdi2019.MdiChildren.
		Me.MdiParent = mdi2019
		mdi2019.Show()
	End Sub

	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		'クラス
		If sFin = False Then Exit Sub
		' Picking the value already stored takes no undo step.
		If Room(rNO).strZoku1 = Combo2.Text Then Exit Sub

		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		ItteModosi.sItteR((rNO))
		Room(rNO).strZoku1 = Combo2.Text

	End Sub

	Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Enter is turned into code 0 and marked handled, so no character reaches the combo, and
		' focus moves on to _Text1_2.
		If KeyAscii = 13 Then
			KeyAscii = 0
            _Text1_2.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

		' Errors raised while closing are ignored.
		On Error Resume Next

		Me.Close()


	End Sub

	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		' The Static flag keeps its value between clicks and drops a click that comes in while
		' sItteModosiUndo is still running. A positive gintDAME blocks the button altogether.
		Static isRunning As Boolean
		If isRunning = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
		Call ItteModosi.sItteModosiUndo()
		isRunning = False
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

		' Switches between the setting and lesson views. Both branches redraw the grid at once
		' because Picture1_Paint picks cell styles by JyuFLG.
		If JyuFLG = 0 Then
            Command2.Text = "設定へ"
			JyuFLG = 1
			Frame2.Visible = False
			Frame3.Visible = True

			'手直し
			Picture1_Paint(Picture1)
		Else
            Command2.Text = "手直しへ"
			JyuFLG = 0
			Frame3.Visible = False
			Frame2.Visible = True

			'設定
			Picture1_Paint(Picture1)
		End If
		' The two flags are packed into one number, e.g. Lockflg 1 and JyuFLG 1 give 11. Load and
		' frmRoomS_Paint unpack it with Int(iLock / 10) and iLock Mod 10.
		Room(rNO).iLock = Lockflg * 10 + JyuFLG

		System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' No Handles clause: Load attaches this to _Command3_0 (Tag 0, copy) and _Command3_1 (Tag 1,
	''' paste). pR1416 acts as a clipboard shared by every room window.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Select Case CInt(eventSender.Tag)

			Case 0 '複写ボタン

				pR1416FLG = 1

                ' Clone gives pR1416 its own array, so later edits to this room do not change what
                ' a paste in another room applies.
                pR1416.iNM = CType(Room(rNO).iOPT.iNM.Clone(), Integer(,))

			Case 1
				' pR1416FLG is set only by a copy, so a paste before any copy shows a message and
				' changes nothing.
				If pR1416FLG <> 1 Then
					MsgBox("複写元の教室で［複写］ボタンをクリックしてから貼付を行ってください", MsgBoxStyle.Information, "複写が行われていません")
				Else

					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					ItteModosi.sItteR((rNO))
                    ' The paste clones again, so rooms pasted from the same copy never share one
                    ' grid array.
                    Room(rNO).iOPT.iNM = CType(pR1416.iNM.Clone(), Integer(,))

                    Call Picture1_Paint(Picture1)

                    Dim tmp As Integer = rNO
                    If gRoomAFLG = 1 Then frmRoomA.frmRoomA_Paint(frmRoomA)

                End If
		End Select

	End Sub

	''' <summary>
	''' Moves to the next room. Past the last room it offers to add one; if refused it wraps to room
	''' 1.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

		'次へ
		Dim myLock As Integer

		' The current room's iLock is saved before rNO moves and is written to the new room at the
		' end, so the next room opens in the same view and header state.
		myLock = Room(rNO).iLock

		rNO = rNO + 1
		' gintRoom is read before the Yes branch. rNO is left one past the old count, so the code
		' relies on frmRoomA.Command2_Click raising gintRoom; otherwise frmRoomS_Paint stops early
		' on rNO > gintRoom.
		If rNO > gintRoom Then
			Dim xResult As MsgBoxResult = MsgBox("新しい教室(施設)を追加しますか", MsgBoxStyle.YesNo, "次の教室")
			If xResult = MsgBoxResult.Yes Then
                ' After adding a room, the form is forced back to setting mode with every header
                ' control shown.
                frmRoomA.Command2_Click(Nothing, New System.EventArgs())
                JyuFLG = 0
                Lockflg = 0 : comMODE.Text = "上部を隠す"
                _txtName_0.Visible = True
                _txtName_1.Visible = True
                _txtName_2.Visible = True
                Combo2.Visible = True : Combo2.Enabled = True
                _Text1_0.Visible = True
                _Text1_2.Visible = True
                Text2.Visible = True
                _Label1_0.Visible = True
                _Label1_1.Visible = True
                _Label1_2.Visible = True
                _Label1_3.Visible = True
                _Label1_4.Visible = True
                _Label1_5.Visible = True
                _Label1_6.Visible = True

                Frame2.Visible = True
				Picture1.Top = 104
				PicJ.Top = 104
				PicY.Top = 93
				If Me.WindowState = Windows.Forms.FormWindowState.Normal Then
					' 1/15 * (15 * h + 2250) works out to h + 150 pixels, e.g. a 300-pixel grid
					' gives a 450-pixel form. The height is set only in Normal state, so a
					' maximized window keeps its size.
					Me.Height = CInt(1 / 15 * (15 * Picture1.Height + 2250))
				End If
				_txtName_0.Focus()
			Else
				' Refusing the new room wraps around to the first room.
				rNO = 1
			End If
		End If

		' With rNO at 1 after a wrap, room 1 receives the saved iLock.
		Room(rNO).iLock = myLock

        For Each frm As Object In mdi2019.MdiChildren
            If "frmRoomS" = frm.Name AndAlso frm IsNot Me Then
                '既に開かれているフォーム
                If Val(frm.lblRoom.Text) = rNO Then
                    frm.Show()
                    'ウィンドウを元に戻す
                    frm.WindowState = FormWindowState.Normal
                    'フォームをアクティブにする
                    frm.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
		Next

		' frmRoomS_Paint takes rNO from this label, so the label must be set before the repaint.
		lblRoom.Text = Str(rNO)
		Call frmRoomS_Paint(Me)

	End Sub

	''' <summary>
	''' Moves to the previous room, wrapping below 1 to gintRoom, e.g. rNO 1 becomes 0 and then
	''' gintRoom. Otherwise it works like Command4, without offering a new room.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		Dim myLock As Integer

		myLock = Room(rNO).iLock

		rNO = rNO - 1
		If rNO <= 0 Then
			rNO = gintRoom
		End If

		' From here on, errors are ignored for the rest of the handler.
		On Error Resume Next

		Room(rNO).iLock = myLock

        For Each frm As Object In mdi2019.MdiChildren
            If "frmRoomS" = frm.Name AndAlso frm IsNot Me Then
                '既に開かれているフォーム
                If Val(frm.lblRoom.Text) = rNO Then
                    frm.Show()
                    'ウィンドウを元に戻す
                    frm.WindowState = FormWindowState.Normal
                    'フォームをアクティブにする
                    frm.BringToFront()
                    Close()
                    Exit Sub
                End If
            End If
		Next
		lblRoom.Text = Str(rNO)
		Call frmRoomS_Paint(Me)

	End Sub

	''' <summary>
	''' Lets the user pick the room colour. An undo step is taken only when the picked value differs
	''' from Room(rNO).lngColor.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click

		Dim lngColor As Integer
		Dim guideNO As Integer


		' lngColor starts at 0 and is passed to colorSet.comColorSetl. The value it holds
		' afterwards is compared with the stored colour.
		Call colorSet.comColorSetl(lngColor)

		If lngColor <> Room(rNO).lngColor Then
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			ItteModosi.sItteR((rNO))
			Room(rNO).lngColor = lngColor
		End If


		_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
		_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
		_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)

		' A colour of 0 counts as unset: the swatch falls back to the fixed OLE colour &H8000000F
		' instead of showing black. Load and frmRoomS_Paint apply the same rule.
		If Room(rNO).lngColor = 0 Then
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		Else
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
		End If

		guideNO = rNO
        If gRoomAFLG = 1 Then frmRoomA.frmRoomA_Paint(frmRoomA)
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' No Handles clause: Load attaches this to _Command7_3 to _Command7_6, and Tag picks the
	''' action. 3 and 4 shift the status codes of placed lessons by +10 or -10. 5 removes the
	''' placements that masks and status allow. 6 runs placement for this room.
	''' </summary>
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim Index As Integer = CInt(eventSender.Tag)

		Dim i, j, nn As Integer
		Dim sMASKFLG As Integer
		Dim mMASKFLG As Integer
		Dim nn9 As Integer

		Dim intNumMAX As Integer


		' The four selection arrays are dropped and rebuilt at count + 1, so every entry starts at
		' zero before it is filled.
		gintSELClass = Nothing
		gintSELRoom = Nothing
		gintSELLesson = Nothing
		gintSELTeach = Nothing
		System.Windows.Forms.Application.DoEvents()

		ReDim Preserve gintSELClass(gintClass + 1)
		ReDim Preserve gintSELRoom(gintRoom + 1)
		ReDim Preserve gintSELLesson(gintLesson + 1)
		ReDim Preserve gintSELTeach(gintTeach + 1)

		' Classes, lessons and teachers are filled by TENAOSI.sFILFLG. Rooms are set by hand, so
		' only rNO is flagged and iNum is 1. This limits the work below to lessons that
		' fSMatch/fJMatch accept for this selection.
		Call TENAOSI.sFILFLG(gintSELClass, gintClass)
		Call TENAOSI.sFILFLG(gintSELLesson, gintLesson)
		Call TENAOSI.sFILFLG(gintSELTeach, gintTeach)

		' Only this room is marked in the room selection.
		gintSELRoom(0).iNum = 1
		gintSELRoom(rNO).FLG = 1

        '手直しカウントをＵＰ
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        gintUpdateFlg = 1

        ' sItteS and sItteJ are called before either loop changes Sentaku or JUGYO.
        Call ItteModosi.sItteS((0))
		Call ItteModosi.sItteJ((0))
		sMASKFLG = 0
		mMASKFLG = 0

		' Sentaku entries use 39 as the status threshold, while the JUGYO loop below uses 19.
		For nn = 0 To gintSJyugyo
			If TENAOSI.fSMatch(nn) Then
				Select Case Index

					' Only slots placed on a real day and hour are changed. Codes below 39 rise by
					' 10, e.g. 31 becomes 41; codes already above 39 are left as they are.
					Case 3
						intNumMAX = Sentaku(nn).JYU.numMAX
						For i = 1 To intNumMAX
							If Sentaku(nn).JYU.intDnum(i) > 0 And Sentaku(nn).JYU.intHnum(i) > 0 Then
								'すべて授業不可
								If Sentaku(nn).JYU.intHOPT(i) < 39 Then
                                    Sentaku(nn).JYU.intHOPT(i) = CShort(Sentaku(nn).JYU.intHOPT(i) + 10)
                                End If
							End If
						Next i


					' The reverse of Tag 3: codes above 39 drop by 10, e.g. 42 becomes 32.
					Case 4
						intNumMAX = Sentaku(nn).JYU.numMAX
						For i = 1 To intNumMAX
							If Sentaku(nn).JYU.intDnum(i) > 0 And Sentaku(nn).JYU.intHnum(i) > 0 Then
								'すべて授業可
								If Sentaku(nn).JYU.intHOPT(i) > 39 Then
									Sentaku(nn).JYU.intHOPT(i) = CShort(Sentaku(nn).JYU.intHOPT(i) - 10)
								End If
							End If
						Next i

					' nn9 is reset for each slot. Any mask that applies leaves the slot placed.
					Case 5
						intNumMAX = Sentaku(nn).JYU.numMAX
						For i = 1 To intNumMAX
							'マスクの設定を確認してから駒はずしをおこなう
							nn9 = 0
							' gintMASK.iNM(0, 0) works as a global switch: the per-cell mask at
							' the slot's day and hour counts only while that switch is nonzero.
							If gintMASK.iNM(0, 0) <> 0 And Sentaku(nn).JYU.intDnum(i) > 0 And Sentaku(nn).JYU.intHnum(i) > 0 And gintMASK.iNM(Sentaku(nn).JYU.intDnum(i), Sentaku(nn).JYU.intHnum(i)) > 0 Then
								'マスクの場合
								nn9 = 1
							End If
							' For a Sentaku entry, the teacher, class and lesson masks apply only
							' to members whose jFlg character at slot position i is "○".
							For j = 1 To Sentaku(nn).intCRLTMAX
								If gintTeachMASK = 1 Then 'マスクしちゃってる時はマスクする
									If Teach(Sentaku(nn).CRLT(j).intT).optMASK = 1 And Mid(New String(Sentaku(nn).CRLT(j).jFlg), i, 1) = "○" Then
										'マスクの場合
										nn9 = 1
									End If
								End If
								If gintClassMASK = 1 Then 'マスクしちゃってる時はマスクする
									If Class_Renamed(Sentaku(nn).CRLT(j).intC).optMASK = 1 And Mid(New String(Sentaku(nn).CRLT(j).jFlg), i, 1) = "○" Then
										'マスクの場合
										nn9 = 1
                                    End If
								End If
								If gintLessonMASK = 1 Then 'マスクしちゃってる時はマスクする
									If Lesson(Sentaku(nn).CRLT(j).intL).optMASK = 1 And Mid(New String(Sentaku(nn).CRLT(j).jFlg), i, 1) = "○" Then
										'マスクの場合
										nn9 = 1
                                    End If
								End If
							Next j
							' An unmasked slot is removed by zeroing its day and hour. Slots at or
							' above the threshold stay and set sMASKFLG; masked slots set
							' mMASKFLG. Both flags pick the closing message.
							If nn9 = 0 Then
								If Sentaku(nn).JYU.intHOPT(i) < 39 Then
                                    Sentaku(nn).JYU.intDnum(i) = 0
                                    Sentaku(nn).JYU.intHnum(i) = 0
                                Else
                                    '確定授業
                                    sMASKFLG = 1
                                End If
                            Else
                                'マスクの場合
                                mMASKFLG = 1
                            End If
						Next i

					Case 6 '駒入れは保留

				End Select
			End If
		Next nn

		' Same three actions for JUGYO entries with threshold 19, e.g. Tag 3 turns 12 into 22.
		' Each entry has a single CRLT, so its teacher, class and lesson masks apply to every
		' slot.
		For nn = 0 To gintJyugyo
			If TENAOSI.fJMatch(nn) Then
				Select Case Index

					' Only slots placed on a real day and hour are changed.
					Case 3
						intNumMAX = JUGYO(nn).JYU.numMAX
						For i = 1 To intNumMAX
							If JUGYO(nn).JYU.intDnum(i) > 0 And JUGYO(nn).JYU.intHnum(i) > 0 Then
								'すべて授業不可
								If JUGYO(nn).JYU.intHOPT(i) < 19 Then
                                    JUGYO(nn).JYU.intHOPT(i) = CShort(JUGYO(nn).JYU.intHOPT(i) + 10)
                                End If
							End If
						Next i

					Case 4
						intNumMAX = JUGYO(nn).JYU.numMAX
						For i = 1 To intNumMAX
							If JUGYO(nn).JYU.intDnum(i) > 0 And JUGYO(nn).JYU.intHnum(i) > 0 Then
								'すべて授業可
								If JUGYO(nn).JYU.intHOPT(i) > 19 Then
									JUGYO(nn).JYU.intHOPT(i) = CShort(JUGYO(nn).JYU.intHOPT(i) - 10)
								End If
							End If
						Next i

					' Same removal rule as for Sentaku, but any enabled teacher, class or lesson
					' mask on the entry blocks removal of all of its slots.
					Case 5
						intNumMAX = JUGYO(nn).JYU.numMAX
						For i = 1 To intNumMAX
							'マスクの設定を確認してから駒はずしをおこなう
							nn9 = 0
							If gintMASK.iNM(0, 0) <> 0 And JUGYO(nn).JYU.intDnum(i) > 0 And JUGYO(nn).JYU.intHnum(i) > 0 And gintMASK.iNM(JUGYO(nn).JYU.intDnum(i), JUGYO(nn).JYU.intHnum(i)) > 0 Then
								'マスクの場合
								nn9 = 1
							End If

							' The teacher mask counts only while gintTeachMASK is 1; the class and
							' lesson masks below follow gintClassMASK and gintLessonMASK the same
							' way.
							If gintTeachMASK = 1 Then 'マスクしちゃってる時はマスクする
								If Teach(JUGYO(nn).CRLT.intT).optMASK = 1 Then
									'マスクの場合
									nn9 = 1
								End If
							End If
							If gintClassMASK = 1 Then 'マスクしちゃってる時はマスクする
								If Class_Renamed(JUGYO(nn).CRLT.intC).optMASK = 1 Then
									'マスクの場合
									nn9 = 1
								End If
							End If
							If gintLessonMASK = 1 Then 'マスクしちゃってる時はマスクする
								If Lesson(JUGYO(nn).CRLT.intL).optMASK = 1 Then
									'マスクの場合
									nn9 = 1
								End If
							End If

							' Codes from 19 up stay placed and set sMASKFLG.
							If nn9 = 0 Then
								If JUGYO(nn).JYU.intHOPT(i) < 19 Then
                                    JUGYO(nn).JYU.intDnum(i) = 0
                                    JUGYO(nn).JYU.intHnum(i) = 0
                                Else
                                    '確定授業
                                    sMASKFLG = 1
                                End If
                            Else
                                'マスクの場合
                                mMASKFLG = 1
                            End If
						Next i
					Case 6 '駒入れ保留
				End Select
			End If
		Next nn

		' Placement with Tag 6 takes place only after both loops. gintShiteFLG and gstrGoTitle are
		' set around AIgogo.fTuduki and reset right after.
		If Index = 6 Then
			'駒入れは節の教師をチェックして駒入れを行う
			Call TenaTBLMake()
			gstrGoTitle = Trim(Room(rNO).strName) & "の"

			gintShiteFLG = 1
			Call AIgogo.fTuduki((0))
			gstrGoTitle = ""

			gintShiteFLG = 0
		End If

		' Runs for every Tag, including actions that changed nothing.
		Call sJSSETALL(False)
		Call sfrmPaintALL()

		' The two flags pick one of three messages. When both are 0, nothing is shown.
		If sMASKFLG = 1 And mMASKFLG = 0 Then
			MsgBox("確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "確定授業があります")

		ElseIf sMASKFLG = 1 And mMASKFLG = 1 Then
			MsgBox("マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "マスクが有効で確定授業があります")

		ElseIf sMASKFLG = 0 And mMASKFLG = 1 Then
			MsgBox("マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい", MsgBoxStyle.Information, "マスクが有効です")
		End If

		Me.BringToFront()
		System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' Like Command10: the Static flag drops clicks that come in while sItteModosi is still
	''' running, and a positive gintDAME blocks the button.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		Static isRunning As Boolean
		If isRunning = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        isRunning = True
		Call ItteModosi.sItteModosi()
		isRunning = False
	End Sub

	Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click

		' Switches Lockflg, stores it in iLock and shows or hides the header controls. Frame2 and
		' Frame3 are left for frmRoomS_Paint at the end to set.
		If Lockflg = 0 Then
			Lockflg = 1
			comMODE.Text = "全て表示"
			Room(rNO).iLock = Lockflg * 10 + JyuFLG
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			Combo2.Visible = False
			_Text1_0.Visible = False
			_Text1_2.Visible = False
			Text2.Visible = False
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False
			_Label1_4.Visible = False
			_Label1_5.Visible = False
			_Label1_6.Visible = False

		Else
			Lockflg = 0
			comMODE.Text = "上部を隠す"
			Room(rNO).iLock = Lockflg * 10 + JyuFLG
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			Combo2.Visible = True : Combo2.Enabled = True
			_Text1_0.Visible = True
			_Text1_2.Visible = True
			Text2.Visible = True
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
			_Label1_6.Visible = True

		End If

		' The repaint also reapplies the frame visibility for the new Lockflg.
		Call frmRoomS_Paint(Me)

	End Sub


	Public Sub frmRoomS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick

		' Closes the window when its label no longer names a room between 1 and gintRoom.
		rNO = CInt(Val(lblRoom.Text))
		If rNO = 0 Or rNO > gintRoom Then Me.Close()

	End Sub

	''' <summary>
	''' Each RemoveHandler comes before its AddHandler. RemoveHandler of a handler that was never
	''' attached does nothing, so each control ends up with exactly one subscription even if Load
	''' runs again.
	''' </summary>
	Private Sub frmRoomS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		RemoveHandler _Command3_0.Click, AddressOf Command3_Click
		AddHandler _Command3_0.Click, AddressOf Command3_Click
		RemoveHandler _Command3_1.Click, AddressOf Command3_Click
		AddHandler _Command3_1.Click, AddressOf Command3_Click
		RemoveHandler _Command7_3.Click, AddressOf Command7_Click
		RemoveHandler _Command7_4.Click, AddressOf Command7_Click
		RemoveHandler _Command7_5.Click, AddressOf Command7_Click
		RemoveHandler _Command7_6.Click, AddressOf Command7_Click
		AddHandler _Command7_3.Click, AddressOf Command7_Click
		AddHandler _Command7_4.Click, AddressOf Command7_Click
		AddHandler _Command7_5.Click, AddressOf Command7_Click
		AddHandler _Command7_6.Click, AddressOf Command7_Click
		RemoveHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
		RemoveHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
		RemoveHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
		AddHandler _txtName_0.KeyPress, AddressOf txtName_KeyPress
		AddHandler _txtName_1.KeyPress, AddressOf txtName_KeyPress
		AddHandler _txtName_2.KeyPress, AddressOf txtName_KeyPress
		RemoveHandler _txtName_0.Leave, AddressOf txtName_Leave
		RemoveHandler _txtName_1.Leave, AddressOf txtName_Leave
		RemoveHandler _txtName_2.Leave, AddressOf txtName_Leave
		AddHandler _txtName_0.Leave, AddressOf txtName_Leave
		AddHandler _txtName_1.Leave, AddressOf txtName_Leave
		AddHandler _txtName_2.Leave, AddressOf txtName_Leave
		RemoveHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
		RemoveHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
		AddHandler _Text1_0.KeyPress, AddressOf Text1_KeyPress
		AddHandler _Text1_2.KeyPress, AddressOf Text1_KeyPress
		RemoveHandler _Text1_0.Leave, AddressOf Text1_Leave
		RemoveHandler _Text1_2.Leave, AddressOf Text1_Leave
		AddHandler _Text1_0.Leave, AddressOf Text1_Leave
		AddHandler _Text1_2.Leave, AddressOf Text1_Leave

		' The form stays disabled while it is being filled in, and Resize returns early while
		' Enabled is False.
		Me.Enabled = False


		' gintRNO must hold the room index before the form loads.
		rNO = gintRNO
		lblRoom.Text = Str(rNO)
		' 教室の開始時(Form_Load)にカラー設定
        gintUpdateFlg = 1

        Me.iMBDown = 0

		If gintRColorFlg > 0 Then
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)

            Command6.Enabled = True
            If Room(rNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            End If
        Else
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)

        End If

        _txtName_0.Text = Trim(Room(rNO).strName)
		_txtName_1.Text = Trim(Room(rNO).strName1)
		_txtName_2.Text = Trim(Room(rNO).strName2)

        ' Unpacks iLock, e.g. 10 gives Lockflg 1 and JyuFLG 0. Int() floors the Double that /
        ' returns.
        Lockflg = CInt(Int(Room(rNO).iLock / 10))
		JyuFLG = Room(rNO).iLock Mod 10

        Me.Text = "教室(施設)の詳細（" & Trim(Room(rNO).strName) & ")"

        _Text1_0.Text = Trim(Room(rNO).strZoku3)
		_Text1_2.Text = Trim(Room(rNO).strZoku2)

		' Str puts a leading space before positive numbers.
		Me.Text2.Text = Str(Room(rNO).intLEN)


		'文字の大きさ設定
		fonSZ = ((15 * Picture1.Width) / 20) / 4.2 / gintDay
		If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
			fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
		End If
        fonSZW = fonSZ + 1

        'フォーム表示範囲をセット
        If ViewSYPic < 5050 / GSngSysFntHRatio Then ViewSYPic = 5050 / GSngSysFntHRatio
        Me.Height = CInt(1 / 15 * ViewSYPic)
        '幅を５６４０にセット
        If ViewSXPic < 5640 / GSngSysFntHRatio Then ViewSXPic = 5640 / GSngSysFntHRatio
        Me.Width = CInt(1 / 15 * ViewSXPic)

		' The hour band PicJ and day band PicY are given the grid's height and width, so the row
		' and column maths in their MouseUp handlers lines up with Picture1's cells.
		PicJ.Height = Picture1.Height
		PicY.Width = Picture1.Width

		' With no lessons at all, the view switch is disabled and the form opens in setting mode.
		' JyuFLG is forced to 0 only here and is not written back to iLock.
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
			Command2.Enabled = False
			JyuFLG = 0

		End If

		If JyuFLG = 1 Then
            Command2.Text = "設定へ"
			Frame2.Visible = False
			Frame3.Visible = True
		Else
            Command2.Text = "手直しへ"
			Frame3.Visible = False
		End If

		If Lockflg = 1 Then
			comMODE.Text = "全て表示"
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			Combo2.Visible = False
			_Text1_0.Visible = False
			_Text1_2.Visible = False
			Text2.Visible = False
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False
			_Label1_4.Visible = False
			_Label1_5.Visible = False
			_Label1_6.Visible = False
			Frame2.Visible = False
			Frame3.Visible = False

		Else
			comMODE.Text = "上部を隠す"
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			Combo2.Visible = True : Combo2.Enabled = True
			_Text1_0.Visible = True
			_Text1_2.Visible = True
			Text2.Visible = True
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
			_Label1_6.Visible = True

			If JyuFLG = 0 Then
				Frame2.Visible = True
			End If
		End If


		'教室の開始時(Form_Load)にプルダウンをセット
		Call sComb2Set(Combo2, Room(rNO).strZoku1)


		' Draws the two legend swatches. Picture2_Paint takes the colour index from each box's
		' Tag.
		Call Picture2_Paint(_Picture2_0)
		Call Picture2_Paint(_Picture2_1)

		Me.Enabled = True


		' The guide is shown while MESfrmRoomS is 0. A room named "新規" does not set it, so the
		' new-room hint appears again until some other room is opened.
		If MESfrmRoomS = 0 Then
			If Trim(Room(rNO).strName) = "新規" Then
				gstrGuideMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして授業可／不可を変更します。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
				gintGuideFLG = 1
				frmAutoReport.Visible = True
				gintGuideNum = 0
			Else
				If JyuFLG = 1 Then
					gstrGuideMES(1) = "同時収容数までの授業が同じ時間に配置出来ます"
					gintGuideFLG = 1
					frmAutoReport.Visible = True
					gintGuideNum = 0
					MESfrmRoomS = 1
				Else
					gstrGuideMES(1) = "[複写]ボタンで授業可／不可の設定を記憶して、べつの教室で貼り付けて設定できます。" & vbCr & vbCr & "授業不可はこの時限の授業の配置を制限します"
					gintGuideFLG = 1
					frmAutoReport.Visible = True
					gintGuideNum = 0
					MESfrmRoomS = 1
				End If
			End If
		End If

		' From here on, the combo and resize handlers act.
		sFin = True

		' Raises Resize now that sFin is True and the form is enabled. That stores the size,
		' recomputes the font and repaints through frmRoomS_Paint.
		OnResize(New System.EventArgs)

	End Sub

	' 新しい教室を追加したとき rNO を再設定
	Public Sub frmRoomS_Paint(ByVal eventSender As System.Object)

		' Errors anywhere in the repaint are ignored; they are cleared and normal handling is
		' restored at the end.
		On Error Resume Next

		' rNO is taken from the label, not kept from before, so a room renumbered or added
		' elsewhere is picked up. A label of 0 or above gintRoom leaves the form untouched.
		rNO = CInt(Val(lblRoom.Text))
		If rNO = 0 Or rNO > gintRoom Then
			Exit Sub
		End If

		If gintRColorFlg > 0 Then
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)

            Command6.Enabled = True
            If Room(rNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Room(rNO).lngColor)
            End If
        Else
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)

        End If

        _txtName_0.Text = Trim(Room(rNO).strName)
		_txtName_1.Text = Trim(Room(rNO).strName1)
		_txtName_2.Text = Trim(Room(rNO).strName2)

        Lockflg = CInt(Int(Room(rNO).iLock / 10))
		JyuFLG = Room(rNO).iLock Mod 10

        Me.Text = "教室(施設)の詳細（" & Trim(Room(rNO).strName) & ")"

        _Text1_0.Text = Trim(Room(rNO).strZoku3)
		_Text1_2.Text = Trim(Room(rNO).strZoku2)

		Me.Text2.Text = Str(Room(rNO).intLEN)

		' In lesson view Frame3 is shown only while the header is visible. In setting view Frame2
		' is shown even when Lockflg is 1.
		If JyuFLG = 1 Then
            Command2.Text = "設定へ"
			Frame2.Visible = False
			If Lockflg = 0 Then
				Frame3.Visible = True
			End If
		Else
            Command2.Text = "手直しへ"
			Frame2.Visible = True
			Frame3.Visible = False
		End If

		If Lockflg = 1 Then
			comMODE.Text = "全て表示"
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			Combo2.Visible = False
			_Text1_0.Visible = False
			_Text1_2.Visible = False
			Text2.Visible = False
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False
			_Label1_4.Visible = False
			_Label1_5.Visible = False
			_Label1_6.Visible = False

		Else
			comMODE.Text = "上部を隠す"
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			Combo2.Visible = True : Combo2.Enabled = True
			_Text1_0.Visible = True
			_Text1_2.Visible = True
			Text2.Visible = True
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
			_Label1_6.Visible = True
			If JyuFLG = 0 Then
				Frame2.Visible = True
			End If

		End If

		' Command2 is enabled only while any JUGYO or Sentaku lesson exists.
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
			Command2.Enabled = False
        End If


		Call sComb2Set(Combo2, Room(rNO).strZoku1)

		' Picture1_Paint must run before any grid click, because it sets pXX and pYY.
		Call Picture1_Paint(Picture1)
		Call PictJ_Paint(PicJ)
		Call PictY_Paint(PicY)

		' Undo コマンドの処理
        ' カウントの値によって表示変える
        If ItteModosi.ItteCount > 0 Then
            Command9.Enabled = True
        Else
            Command9.Enabled = False
        End If

        ' Undo コマンドの処理

        If ItteModosi.ItteCountMAX = 0 Or ItteModosi.ItteCount = ItteModosi.ItteCountMAX Then
            Command10.Enabled = False
        Else
            Command10.Enabled = True
        End If

		Err.Clear()
		On Error GoTo 0
    End Sub

    Private Sub frmRoomS_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        ' Ignores resizes while Load is still running, while minimized and while the form is
        ' disabled.
        If WindowState = FormWindowState.Minimized Or Enabled = False Then Exit Sub

        ' Only the Normal-state size is stored, in twips, so a maximized window does not overwrite
        ' it. Load applies the same globals.
        If WindowState = FormWindowState.Normal Then
            ViewSXPic = 15 * Width
            SaveSetting("nordaLixT", "SIZE", "ViewSXPic", ViewSXPic)
            ViewSYPic = 15 * Height
            SaveSetting("nordaLixT", "SIZE", "ViewSYPic", ViewSYPic)
        End If


        '文字の大きさ設定
        fonSZ = ((15 * Picture1.Width) / 20) / 4.2 / gintDay
        ' Same width/height limit as in Load; Picture1_Paint then resets the size from the cell
        ' height.
        If fonSZ > ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour Then
            fonSZ = ((15 * Picture1.Height) - 40) / 20 / 2.5 / gintHour
        End If
        fonSZW = fonSZ + 1

        ' A full repaint follows each resize, so the grid is redrawn at the new cell size.
        frmRoomS_Paint(Me)
    End Sub

    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        ' Integer division maps MouseButtons to small codes: Left (&H100000) gives 1, Right
        ' (&H200000) gives 2, Middle (&H400000) gives 4. The MouseUp handlers test these codes.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' 制御用変数の初期化
        If Y >= 0 And Y <= PicJ.Height Then iMBDown = 1

    End Sub

    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        ' Only the press is recorded here; Picture1_MouseUp does the work.
        DwnFlg = 1
    End Sub

    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim iD, iH, iRR, cRR, cRR2, iKK, iT, m As Integer
        Dim ToolTipStTime As String
        Dim cSENT As Integer


        Static isRunning As Boolean

        ' pXX and pYY stay zero until the grid has been painted once, and the division below needs
        ' them. isRunning drops calls that arrive while one is still running.
        If isRunning = True Or pXX = 0 Or pYY = 0 Or pXX = 0 Or pYY = 0 Then Exit Sub
        isRunning = True

        ' Pixel to 1-based cell, e.g. X 130 with pXX 80 gives Int(1.625) + 1 = 2, the second day.
        iD = Int(X / pXX) + 1
        iH = Int(Y / pYY) + 1
        iRR = rNO

        ' isRunning must be cleared before this early exit, or every later move would be dropped.
        If iD > gintDay Or iH > gintHour Or iD <= 0 Or iH <= 0 Then
            isRunning = False : Exit Sub
        End If

        If iRR <= gintRoom Then

            ' intNum(0) holds the number of entries in the cell. With 3 entries the tip ends with
            ' "、ほか" and 2.
            If InRoom(iRR).DDHH(iD, iH).intNum(0) <= 1 Then
                ToolTipStTime = ""
            Else
                ToolTipStTime = "、ほか" & Str(InRoom(iRR).DDHH(iD, iH).intNum(0) - 1)
            End If
            ' intHOPT(1) selects the tooltip: 0 clears it, codes below 29 read a JUGYO entry and
            ' higher codes read a Sentaku entry.
            If InRoom2(iRR).DDHH(iD, iH).intHOPT(1) = 0 Then
                ToolTip1.SetToolTip(Picture1, "")
            ElseIf InRoom2(iRR).DDHH(iD, iH).intHOPT(1) < 29 Then
                '通常授業
                iKK = InRoom(iRR).DDHH(iD, iH).intNum(1)
                cRR = JUGYO(iKK).CRLT.intC
                ' From here iRR holds the lesson's own room number, not rNO. It is used only for
                ' the tooltip.
                iRR = JUGYO(iKK).CRLT.intR    '科目適用場所
                cRR2 = JUGYO(iKK).CRLT.intL
                iT = JUGYO(iKK).CRLT.intT
                cSENT = 0
                ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(iT).strName) & "、ｸﾗｽ:" _
                        & Trim(Class_Renamed(cRR).strName) & "、科目:" & Trim(Lesson(cRR2).strName) & ToolTipStTime)
            Else
                '選択授業
                iKK = InRoom(iRR).DDHH(iD, iH).intNum(1)        '科目番号
                cRR = Sentaku(iKK).CRLT(1).intC
                cRR2 = Sentaku(iKK).CRLT(1).intL                 '科目番号

                iT = Sentaku(iKK).CRLT(1).intT

                cSENT = 0
                ' Member 1 is the default. The loop takes the first member whose jFlg character at
                ' the cell's intKnum(1) is "○" and whose room is this one.
                For m = 1 To Sentaku(iKK).intCRLTMAX
                    If Mid(New String(Sentaku(iKK).CRLT(m).jFlg), (InRoom(iRR).DDHH(iD, iH).intKnum(1)), 1) = "○" And iRR = Sentaku(iKK).CRLT(m).intR Then
                        cRR = Sentaku(iKK).CRLT(m).intC
                        iRR = Sentaku(iKK).CRLT(m).intR
                        cRR2 = Sentaku(iKK).CRLT(m).intL
                        iT = Sentaku(iKK).CRLT(m).intT
                        Exit For
                    End If
                Next m

                ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(iT).strName) & "、ｸﾗｽ:" _
                        & Trim(Class_Renamed(cRR).strName) & "、科目:" & Trim(Sentaku(iKK).strName) _
                        & "(" & Trim(Lesson(cRR2).strName) & ")" & ToolTipStTime)


            End If
        Else
            ToolTip1.SetToolTip(Picture1, "")
        End If

        ' Cleared on every path that reaches the end.
        isRunning = False

    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim iD, iH, iRR, iKKK, iKK, iT, nn, m, nnn As Integer

        ' While the header is hidden in setting mode, clicks do not edit the grid.
        If Lockflg = 1 And JyuFLG = 0 Then
            Exit Sub
        End If

        ' Requires a press on the grid first and a grid that has been painted.
        If DwnFlg = 0 Or pXX = 0 Or pYY = 0 Then
            Exit Sub
        End If
        nnn = 0
        DwnFlg = 0

        ' From here on, errors are ignored; for example an index outside the Room or InRoom arrays
        ' skips that statement.
        On Error Resume Next

        ' Same cell maths as in MouseMove; a click outside the gintDay by gintHour grid does
        ' nothing.
        iD = Int(X / pXX) + 1
        iH = Int(Y / pYY) + 1
        iRR = rNO
        If iD > gintDay Or iH > gintHour Or iD <= 0 Or iH <= 0 Then
            Exit Sub
        End If

        ' Setting mode: a cell at 0 takes gintKihon's value for that day and hour, and any other
        ' value goes back to 0.
        If JyuFLG = 0 Then

            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            ItteModosi.sItteR((iRR))
            If Room(iRR).iOPT.iNM(iD, iH) = 0 Then
                Room(iRR).iOPT.iNM(iD, iH) = gintKihon.iNM(iD, iH)
            Else
                ' An occupied cell asks first. OK sets it to 0 and calls AIgogo.RsjOut with code
                ' 2; Cancel leaves the value as it was.
                If InRoom(iRR).DDHH(iD, iH).intNum(0) > 0 Then
                    Select Case MsgBox("この時間に配置されている授業を残り駒にして変更しますか？", MsgBoxStyle.OkCancel, "確認")
                        Case MsgBoxResult.Ok
                            Room(iRR).iOPT.iNM(iD, iH) = 0
                            AIgogo.RsjOut((iRR), (iD), (iH), (2)) 'リスト表示を更新

                        Case MsgBoxResult.Cancel

                    End Select
                Else
                    Room(iRR).iOPT.iNM(iD, iH) = 0
                End If
            End If

            '描画処理
            Dim GPicture1 As Graphics
            ' Only the changed cell is drawn here, with the same geometry as Picture1_Paint. The
            ' frmRoomS_Paint call at the end redraws the whole grid anyway.
            GPicture1 = Graphics.FromImage(Picture1.Image)

            PRcaMaker(ClsO(Room(iRR).iOPT.iNM(iD, iH)), GPicture1, CSng(pXX * (iD - 1) + pXX * 0.05F), CSng(pYY * (iH - 1) + pYY * 0.05F), pX, pY)
            GPicture1.Dispose()

            iKKK = iRR
            ' Other windows are repainted only while gRoomAFLG is 1.
            If gRoomAFLG = 1 Then
                sfrmPaintALL()    'フォーム全体を再書画

            End If

        Else
            ' Lesson view: unless gintRENDO is 1, the user is asked before teacher windows open
            ' for an occupied cell.
            If InRoom(iRR).DDHH(iD, iH).intNum(0) > 0 Then
                If gintRENDO <> 1 Then
                    If MsgBox("クリックした授業の先生ウインドウを開きますか？", MsgBoxStyle.OkCancel, "表示の連動指定") = MsgBoxResult.Ok Then

                        ' Codes 10-13 and 20-23 open the single JUGYO teacher. Codes 30-33 and
                        ' 40-43 open every member teacher of the Sentaku entry. Other codes open
                        ' nothing.
                        For nn = 1 To InRoom(iRR).DDHH(iD, iH).intNum(0)
                            Select Case InRoom2(iRR).DDHH(iD, iH).intHOPT(nn)
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    iT = JUGYO(InRoom(iRR).DDHH(iD, iH).intNum(nn)).CRLT.intT
                                    Call AIgogo.sTeachShow(iT)

                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    iKK = InRoom(iRR).DDHH(iD, iH).intNum(nn)
                                    ' nnn holds the last Sentaku index opened, so a Sentaku entry
                                    ' repeated in consecutive entries opens its teachers once.
                                    If iKK <> nnn Then
                                        nnn = iKK
                                        For m = 1 To Sentaku(iKK).intCRLTMAX
                                            iT = Sentaku(iKK).CRLT(m).intT
                                            Call AIgogo.sTeachShow(iT)

                                        Next m
                                    End If
                            End Select
                        Next nn
                    End If
                End If
            End If

            '複数の重複先生が見れるようにしておく

            If gintRENDO = 1 Then
                '強制表示 (05/10/09)

                For nn = 1 To InRoom(iRR).DDHH(iD, iH).intNum(0)
                    ' Same opening rule as above, done without asking when gintRENDO is 1.
                    Select Case InRoom2(iRR).DDHH(iD, iH).intHOPT(nn)
                        Case 10, 11, 12, 13, 20, 21, 22, 23
                            iT = JUGYO(InRoom(iRR).DDHH(iD, iH).intNum(nn)).CRLT.intT
                            Call AIgogo.sTeachShow(iT)

                        Case 30, 31, 32, 33, 40, 41, 42, 43
                            iKK = InRoom(iRR).DDHH(iD, iH).intNum(nn)
                            If iKK <> nnn Then
                                nnn = iKK
                                For m = 1 To Sentaku(iKK).intCRLTMAX
                                    iT = Sentaku(iKK).CRLT(m).intT
                                    Call AIgogo.sTeachShow(iT)

                                Next m
                            End If
                    End Select
                Next nn
            End If
        End If
        ' Runs for both modes and for clicks that changed nothing.
        Call frmRoomS_Paint(Me)

        System.Windows.Forms.Application.DoEvents()

    End Sub

	'教室表示部（右）の状態表示
    ' 座席表の描画 (05/03/18)
	Public Sub Picture1_Paint(ByVal eventSender As System.Object)
		' Draws every cell of room rNO from scratch. The result comes from the cell's iOPT.iNM
		' value, or in lesson view from its InRoom2 code, plus mask lines, undo marks and text.
		Dim iD, iH, cRR, cRR2, iKK As Integer
		Dim iNum, nn As Integer
        Dim cX, cY As Single
        Dim Pset1, Pset2 As Single
        Dim pXX2 As Single = 2


        '教室（施設）表示部（右）

        pX = (Picture1.Width / gintDay) * 0.91
        ' pXX comes from ClientSize and pX from the outer Width. Example: both at 400 with 5 days
        ' give pXX 80 and pX about 72.8, and each cell starts 4 pixels (5%) into its slot.
        Me.pXX = Picture1.ClientSize.Width / gintDay
        pY = (Picture1.Height / gintHour) * 0.82
        Me.pYY = Picture1.ClientSize.Height / gintHour

        fonSZ = pY / 2 / 1.333F
        fonSZW = pY / 2

        'btn解除　枠解除
        Call FandS.ClsP(Picture1)

        Dim GPicture1 As Graphics
        GPicture1 = Graphics.FromImage(Picture1.Image)

        ' The font must be set before the loop, because PSTRMaker takes Picture1.Font.
        Picture1.Font = CFontSize(Picture1.Font, fonSZ)

        For iD = 1 To gintDay '教室表示部（右）
            cX = pXX * (iD - 1) + pXX * 0.05F
            For iH = 1 To gintHour '教室表示部（右）
                cRR2 = 0
                cY = pYY * (iH - 1) + pYY * 0.05F
                ' nn starts as the room's setting value. cRR holds the entry count and feeds the
                ' overlap badge.
                nn = Room(rNO).iOPT.iNM(iD, iH)
                cRR = InRoom(rNO).DDHH(iD, iH).intNum(0)
                If JyuFLG = 1 Then

                    ' Lesson view replaces the colour index by status code. Codes 0-9 keep the
                    ' setting value; 10-23 set cRR2 to 1; 30-43 set it to 2; 90, 91 and 99 have
                    ' their own colours.
                    Select Case InRoom2(rNO).DDHH(iD, iH).intHOPT(1)
                        Case 0 '授業不可・授業不可
                        Case 1 '授業不可・授業不可
                        Case 2 '授業不可・授業不可
                        Case 3 '授業不可・授業不可

                        Case 4 '授業不可・授業不可
                        Case 5 '授業不可・授業不可
                        Case 6 '授業不可・授業不可
                        Case 7 '授業不可・授業不可
                        Case 8 '授業不可・授業不可
                        Case 9 '授業不可・授業不可

                        Case 10                   ' 授業可・授業不可
                            nn = 2
                            cRR2 = 1
                        Case 11                   ' 授業可・授業不可
                            nn = 58
                            cRR2 = 1
                        Case 12                   ' 授業可・授業不可
                            nn = 58
                            cRR2 = 1
                        Case 13                  ' 授業可・授業不可
                            nn = 58
                            cRR2 = 1
                        Case 20                   ' 授業可・授業可
                            nn = 6
                            cRR2 = 1
                        Case 21                   ' 授業可・授業可
                            nn = 60
                            cRR2 = 1
                        Case 22                   ' 授業可・授業可
                            nn = 60
                            cRR2 = 1
                        Case 23                   ' 授業可・授業可
                            nn = 60
                            cRR2 = 1
                        Case 30                  '確定授業
                            nn = 3
                            cRR2 = 2
                        Case 31                  '確定授業
                            nn = 59
                            cRR2 = 2
                        Case 32                  '確定授業
                            nn = 59
                            cRR2 = 2
                        Case 33                  '確定授業
                            nn = 59
                            cRR2 = 2
                        Case 40                  '確定授業
                            nn = 4
                            cRR2 = 2
                        Case 41                  '確定授業
                            nn = 60
                            cRR2 = 2
                        Case 42                  '確定授業
                            nn = 60
                            cRR2 = 2
                        Case 43                  '確定授業
                            nn = 60
                            cRR2 = 2
                        Case 90, 91              '駒入れ
                            nn = 41
                        Case 99
                            nn = 49
                    End Select

                End If
                ' ClsO turns nn into the fill used for the cell.
                FandS.PRcaMaker(ClsO(nn), GPicture1, cX, cY, pX, pY)

                If JyuFLG = 1 Then
                    ' Each mask adds a red line. The global mask draws one diagonal, the teacher
                    ' mask the other diagonal, and the class and lesson masks the same horizontal
                    ' line at mid height.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(iD, iH) > 0 Then
                        'マスクの場合
                        Call FandS.POLNMaker(GPicture1, cX, cY, cX + pX + 1, cY + pY + 1, RGB(255, 0, 0), pXX2)



                    End If
                    If fTeachMASKCheck(InRoom(rNO).DDHH(iD, iH).intNum(1), InRoom2(rNO).DDHH(iD, iH).intHOPT(1), InRoom(rNO).DDHH(iD, iH).intKnum(1)) <> 0 Then
                        'マスク
                        Call FandS.POLNMaker(GPicture1, cX + pX + 1, cY, cX, cY + pY + 1, RGB(255, 0, 0), pXX2)

                    End If
                    If fClassMASKCheck(InRoom(rNO).DDHH(iD, iH).intNum(1), InRoom2(rNO).DDHH(iD, iH).intHOPT(1), InRoom(rNO).DDHH(iD, iH).intKnum(1)) <> 0 Then
                        'マスク
                        Call FandS.POLNMaker(GPicture1, cX + pX + 1, cY + pY / 2, cX, cY + pY / 2, RGB(255, 0, 0), pXX2)

                    End If
                    If fLessonMASKCheck(InRoom(rNO).DDHH(iD, iH).intNum(1), InRoom2(rNO).DDHH(iD, iH).intHOPT(1), InRoom(rNO).DDHH(iD, iH).intKnum(1)) <> 0 Then
                        'マスク
                        Call FandS.POLNMaker(GPicture1, cX + pX + 1, cY + pY / 2, cX, cY + pY / 2, RGB(255, 0, 0), pXX2)

                    End If

                End If

                iKK = InRoom(rNO).DDHH(iD, iH).intNum(1)

                ' Cells for which sItteModosiTZN is positive get a blue frame while gintItteView
                ' is on. In setting view cRR2 is 0.
                If sItteModosiTZN(cRR2, iKK, 0, iD, iH) > 0 And gintItteView > 0 Then
                    Call FandS.PRLNMaker(GPicture1, cX, cY - 1.4F, cX + pX + 1, cY + pY + 1, RGB(0, 0, 255), pXX2)
                End If


                If JyuFLG = 1 Then
                    ' Codes above 29 come from a Sentaku entry, drawn as its fstrSSName text with
                    ' member details below. Other codes show the JUGYO lesson name with the
                    ' teacher name on the line under it.
                    If InRoom2(rNO).DDHH(iD, iH).intHOPT(1) > 29 Then

                        iNum = InRoom(rNO).DDHH(iD, iH).intNum(1)

                        '科目
                        If gintSColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(iNum).lngColor)
                        End If
                        Pset1 = pXX * (iD - 1) + pXX * 0.05F
                        Pset2 = pYY * (iH - 1) + pYY * 0.05F
                        Call FandS.PSTRMaker(Pset1, Pset2, Picture1.Font, Picture1.ForeColor, GPicture1, fstrSSName(CShort(iNum), (InRoom2(rNO).DDHH(iD, iH).intJnum(1)), 0, 0, CShort(rNO)))


                        Pset1 = pXX * (iD - 1) + pXX * 0.05F
                        Pset2 = pYY * (iH - 1) + pYY * 0.05F + fonSZW
                        colorSet.picPrnSentakuT(Picture1, iNum, InRoom2(rNO).DDHH(iD, iH).intJnum(1), 2, rNO, InRoom(rNO).DDHH(iD, iH).intKnum(1), Pset1, Pset2, GPicture1)
                    Else

                        iNum = InRoom(rNO).DDHH(iD, iH).intNum(1) ''科目のカレント
                        '科目
                        Pset1 = pXX * (iD - 1) + pXX * 0.05F
                        Pset2 = pYY * (iH - 1) + pYY * 0.05F
                        If gintLColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(JUGYO(iNum).CRLT.intL).lngColor)
                        End If
                        Call FandS.PSTRMaker(Pset1, Pset2, Picture1.Font, Picture1.ForeColor, GPicture1, Trim(Lesson(JUGYO(iNum).CRLT.intL).strName))

                        '先生
                        Pset1 = pXX * (iD - 1) + pXX * 0.05F
                        Pset2 = pYY * (iH - 1) + pYY * 0.05F + fonSZW
                        If gintTColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(iNum).CRLT.intT).lngColor)
                        End If
                        Call FandS.PSTRMaker(Pset1, Pset2, Picture1.Font, Picture1.ForeColor, GPicture1, Trim(Teach(JUGYO(iNum).CRLT.intT).strName))


                    End If

                    Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)


                    ' With gintOPTDBLV 0 the count is drawn at 60% size, right-aligned in two
                    ' characters, e.g. 3 becomes " 3". The font is then put back to fonSZ.
                    If cRR > 1 And gintOPTDBLV = 0 Then
                        '重複数の表示
                        Dim yobi As Object
                        yobi = fonSZ
                        Pset1 = pXX * iD - fonSZW * 2
                        Pset2 = pYY * (iH - 1) + fonSZW
                        Picture1.Font = CFontSize(Picture1.Font, CSng(yobi * 0.6))
                        Call FandS.PSTRMaker(Pset1, Pset2, Picture1.Font, Picture1.ForeColor, GPicture1, Strings.Right("  " & Str(cRR), 2))
                        Picture1.Font = CFontSize(Picture1.Font, CSng(yobi))
                    End If

                    ' With gintOPTDBLV 1 the cell gets black lines along its right and bottom
                    ' edges, and the count is drawn at full size.
                    If cRR > 1 And gintOPTDBLV = 1 Then '重複の場合
                        Call FandS.PRFLMaker(GPicture1, cX + pX, cY, cX + pX + 1, cY + pY + 1, RGB(0, 0, 0))
                        Call FandS.PRFLMaker(GPicture1, cX, cY + pY, cX + pX + 1, cY + pY + 1, RGB(0, 0, 0))


                        Dim CCstr As String
                        ' Str keeps a leading space, e.g. 4 gives " 4". Counts above 9 are drawn
                        ' as "*" so the badge stays one character wide.
                        CCstr = Str(CDbl(Trim(cRR)))

                        If cRR > 9 Then
                            CCstr = "*"
                        End If
                        Pset1 = pXX * iD - fonSZW
                        Pset2 = pYY * (iH - 1) + fonSZW
                        Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Call FandS.PSTRMaker(Pset1, Pset2, Picture1.Font, Picture1.ForeColor, GPicture1, CCstr)
                    End If

                End If


            Next iH
        Next iD
        ' The Graphics came from Picture1.Image and must be disposed once per paint.
        GPicture1.Dispose()
    End Sub

    Private Sub Picture2_Paint(ByVal eventSender As System.Object)
        ' Tag is both the swatch index and the ClsO colour index, so each legend box shows the
        ' fill of the same code.
        Dim Index As Integer = CInt(eventSender.Tag)

        Call FandS.ClsP(eventSender)

        Dim GPicture1 As Graphics
        GPicture1 = Graphics.FromImage(eventSender.Image)

        ' Fills the whole client area with no margin, unlike grid cells.
        Call FandS.PRcaMaker(ClsO(Index), GPicture1, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
        GPicture1.Dispose()


    End Sub

	''' <summary>
	''' Marks a press on the day band; PicY_MouseUp acts only after this.
	''' </summary>
	Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
        ' 制御用変数の初期化
        If X >= 0 And X <= 15 * PicY.Width Then iMBDown = 1


    End Sub

	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		' Index comes from the box's Tag; Load attaches this only to _Text1_0 and _Text1_2.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = CInt(eventSender.Tag)
		' Enter commits through Text1_Leave and then moves on: Tag 0 to Combo2, Tag 2 to Command4.
		If KeyAscii = 13 Then
			Call Text1_Leave(eventSender, New System.EventArgs())
			KeyAscii = 0
			Select Case Index
				Case 0
					Combo2.Focus()
				Case 1
					_Text1_2.Focus()
				Case 2
					Command4.Focus()
			End Select
		ElseIf KeyAscii = 34 Then
			' A typed double quote becomes an apostrophe, and one double-byte code is swapped for
			' another before the key is passed on.
			KeyAscii = 39
		ElseIf KeyAscii = -32408 Then
			KeyAscii = -32410

		End If

		' Chr accepts the negative double-byte codes that Asc returns. Code 0 is marked handled so
		' nothing is inserted.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Tag 0 writes strZoku3 and Tag 2 writes strZoku2. An undo step is taken only when the
		' text differs from the stored value.
		Dim Index As Integer = CInt(eventSender.Tag)

		On Error Resume Next
		Select Case Index

			Case 0

				' The comparison is untrimmed, so a trailing space counts as a change.
				If Room(rNO).strZoku3 <> _Text1_0.Text Then

					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					ItteModosi.sItteR((rNO))

					Room(rNO).strZoku3 = _Text1_0.Text
				End If

			Case 2

				If Room(rNO).strZoku2 <> _Text1_2.Text Then

					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					ItteModosi.sItteR((rNO))

					Room(rNO).strZoku2 = _Text1_2.Text
				End If

		End Select

		' Any error from the update is dropped before the repaint.
		Err.Clear()

		' Other windows are repainted even when nothing changed, e.g. on the second Leave after
		' Enter.
		Call sfrmPaintALL()

        Me.BringToFront()
	End Sub

	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		' Enter commits through Text2_Leave. Focus goes on to _Text1_0 only when the value is from
		' 1 to 10; otherwise it stays in Text2.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		On Error Resume Next
		If KeyAscii = 13 Then

			Call Text2_Leave(Text2, New System.EventArgs())

			KeyAscii = 0

			If Val(Text2.Text) > 0 And Val(Text2.Text) < 11 Then
                _Text1_0.Focus()
            Else
                Text2.Focus()

			End If

		Else

			' Same character swaps as Text1_KeyPress.
			If KeyAscii = 34 Then
				KeyAscii = 39
			Else
                If KeyAscii = -32408 Then KeyAscii = -32410
            End If
		End If

		Err.Clear()
		System.Windows.Forms.Application.DoEvents()

		' Code 0 is marked handled, so Enter inserts nothing.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        ' StrConv Narrow turns full-width digits into half-width ones, so a full-width "３" passes
        ' IsNumeric and Val.
        If Me.Text2.Text <> "" Then
            Me.Text2.Text = StrConv(Me.Text2.Text, VbStrConv.Narrow, 0)
        End If
        If IsNumeric(Me.Text2.Text) = True Then

            ' Accepts values from 1 to 10. On failure Text_Sel is called on the box and nothing is
            ' stored. Val of "2.5" passes and CInt then stores 2.
            If (Val(Me.Text2.Text) > 0 And Val(Me.Text2.Text) < 11) = True Then
                'OK
            Else
                MsgBox("同時収容数は１～１０で指定してください。通常のホームルームでは「１」を指定してください。")
                Call Text_Sel(Text2)
                Exit Sub
            End If
        Else
            MsgBox("同時収容数は数字で入力してください")
            Call Text_Sel(Text2)
            Exit Sub
        End If


        ' Compares the stored Integer with the Double from Val, so "2.5" against a stored 2 counts
        ' as a change.
        If Room(rNO).intLEN <> Val(Me.Text2.Text) Then

			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			ItteModosi.sItteR((rNO))

			Room(rNO).intLEN = CInt(Val(Me.Text2.Text))
        End If

        ' Other windows are repainted even when the value did not change.
        Call sfrmPaintALL()    'フォーム全体を再書画

        Me.BringToFront()

    End Sub

    '教室の詳細
    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        ' Enter commits through txtName_Leave and moves along the name fields: Tag 0 to 1, 1 to 2,
        ' 2 to Text2.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 13 Then
            Call txtName_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            Select Case Index
                Case 0
                    _txtName_1.Focus()
                Case 1
                    _txtName_2.Focus()
                Case 2
                    Text2.Focus()
            End Select
        ElseIf KeyAscii = 34 Then
            ' Same character swaps as the other text boxes.
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Tag picks the field: 0 is strName, 1 is strName1, 2 is strName2. Each is compared and
        ' stored trimmed.
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim txtName0Tmp As String

        ' Does nothing while rNO is not positive.
        If rNO > 0 Then
        Else
            Exit Sub
        End If
        Select Case Index
            Case 0
                If Trim(_txtName_0.Text) <> Trim(Room(rNO).strName) Then

                    ' The old name is kept to recognise abbreviations that were made from it.
                    txtName0Tmp = Trim(Room(rNO).strName)

                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ItteModosi.sItteR((rNO))

                    _txtName_0.Text = Trim(_txtName_0.Text)
                    Room(rNO).strName = Trim(_txtName_0.Text)
                    ' A new name also rewrites the first abbreviation when it is empty, still "新規"
                    ' or still equal to the old name or the one made from it. An abbreviation edited
                    ' by hand is kept.
                    If _txtName_1.Text = "" Or _txtName_1.Text = "新規" _
                    Or _txtName_1.Text = txtName0Tmp Or _txtName_1.Text = Trim(Strings.Left(fsMTrim(txtName0Tmp) & "    ", 4)) Then
                        ' Padding with four spaces lets Left take four characters from a short
                        ' name; Trim then removes the padding.
                        _txtName_1.Text = Trim(Strings.Left(fsMTrim(_txtName_0.Text) & "    ", 4))
                        Room(rNO).strName1 = Trim(_txtName_1.Text)
                        ' The second abbreviation follows only when the first was rewritten, and
                        ' it becomes the half-width form of the first. It is compared with the
                        ' half-width old name and the half-width abbreviation made from it.
                        If _txtName_2.Text = "" Or _txtName_2.Text = "新規" _
                        Or _txtName_2.Text = StrConv(txtName0Tmp, VbStrConv.Narrow) Or _txtName_2.Text = StrConv(Trim(Strings.Left(fsMTrim(txtName0Tmp) & "    ", 4)), VbStrConv.Narrow) Then
                            _txtName_2.Text = StrConv(_txtName_1.Text, VbStrConv.Narrow)
                            Room(rNO).strName2 = Trim(_txtName_2.Text)
                        End If
                    End If
                End If

            Case 1

                ' Editing an abbreviation by hand takes its own undo step and leaves the other
                ' fields alone.
                If Trim(_txtName_1.Text) <> Trim(Room(rNO).strName1) Then

                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ItteModosi.sItteR((rNO))

                    _txtName_1.Text = Trim(_txtName_1.Text)
                    Room(rNO).strName1 = Trim(_txtName_1.Text)

                End If

            Case 2

                If Trim(_txtName_2.Text) <> Trim(Room(rNO).strName2) Then

                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    ItteModosi.sItteR((rNO))

                    _txtName_2.Text = Trim(_txtName_2.Text)
                    Room(rNO).strName2 = Trim(_txtName_2.Text)
                End If
        End Select

        Dim tmp As Integer = rNO
        ' The room list window is repainted only while gRoomAFLG is 1.
        If gRoomAFLG = 1 Then frmRoomA.frmRoomA_Paint(frmRoomA)

    End Sub

	Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		' The right button is ignored and leaves iMBDown set. Any other button ends by resetting
		' iMBDown and repainting.
		If Button = 2 Then
			Exit Sub
		End If
		If Button = 1 Then
			Dim iH As Integer
			Dim jugyoflg As Integer = 0

			' The press must have come first, and the release must fall within the band's height.
			' The undo step is taken before the row is changed.
			If Y >= 0 And Y <= PicJ.Height And iMBDown = 1 Then

				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				ItteModosi.sItteR((rNO))

				' Y to 1-based row, e.g. Y 65 with height 300 and 6 hours gives 50 per row and
				' Int(64/50) + 1 = 2. Y 0 gives Int(-0.02) + 1 = 0.
				iH = Int((Y - 1) / (PicJ.Height / gintHour)) + 1
				' Raises that 0 to row 1.
				If iH < 1 Then iH = 1
				sJyugyoCHGH(rNO, iH)
			End If
		End If
		' Runs for every button except the right one, whatever the outcome.
		iMBDown = 0
		Call sfrmPaintALL()    'フォーム全体を再書画

        Me.BringToFront()

	End Sub

	''' <summary>
	''' Column version of PicJ_MouseUp. X maps to a day, e.g. X 81 with width 400 and 5 days gives
	''' Int(80/80) + 1 = 2.
	''' </summary>
	Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		If Button = 2 Then
			Exit Sub
		End If
		If Button = 1 Then
			Dim iD As Integer
			Dim jugyoflg As Integer = 0
			' The undo step is taken before the column is changed.
			If X >= 0 And X <= PicY.Width And iMBDown = 1 Then

				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				ItteModosi.sItteR((rNO))

				' X of 0 gives day 0, which is raised to 1.
				iD = Int((X - 1) / (PicY.Width / gintDay)) + 1
				If iD < 1 Then iD = 1
				sJyugyoCHGY(rNO, iD)

			End If
		End If
		iMBDown = 0
		Call sfrmPaintALL()    'フォーム全体を再書画

        Me.BringToFront()

	End Sub

	''' <summary>
	''' Toggles one day column of room RR. If every hour still equals gintKihon, the column is
	''' cleared to 0; if any hour differs, the whole column is reset to gintKihon.
	''' </summary>
	Private Sub sJyugyoCHGY(ByRef RR As Integer, ByRef iD As Integer)
		Dim nn As Integer

		Dim jugyoflg As Integer

		jugyoflg = 0

		'SUB 追加で全ての授業を明きにしてという要望があった
		'for文を追加
		For nn = 1 To gintHour
			' One cell that differs from gintKihon is enough to choose the reset branch.
			If Room(RR).iOPT.iNM(iD, nn) <> gintKihon.iNM(iD, nn) Then
				jugyoflg = 1
				Exit For
			End If
		Next nn

		'すべて授業不可
		If jugyoflg = 0 Then
            ' すべて授業可の場合授業不可
            For nn = 1 To gintHour
				' Occupied cells are cleared only for codes 10-13 and 30-33, and RsjOut is called
				' for each. Cells with other codes keep their value; empty cells are always
				' cleared.
				If InRoom(RR).DDHH(iD, nn).intNum(0) > 0 Then
                    Select Case InRoom2(RR).DDHH(iD, nn).intHOPT(1)
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            Room(RR).iOPT.iNM(iD, nn) = 0
                            AIgogo.RsjOut((RR), (iD), (nn), (2)) 'リスト表示を更新
                        Case Else
                    End Select
                Else
                    Room(RR).iOPT.iNM(iD, nn) = 0
                End If
            Next nn

		Else
			'すべて授業可
            For nn = 1 To gintHour
				' The reset branch copies gintKihon back without checking what is placed.
				Room(RR).iOPT.iNM(iD, nn) = gintKihon.iNM(iD, nn)
			Next nn

		End If

	End Sub

	''' <summary>
	''' Row version of sJyugyoCHGY: it toggles one hour across every day with the same
	''' clear-or-reset rule.
	''' </summary>
	Private Sub sJyugyoCHGH(ByRef RR As Integer, ByRef iH As Integer)
		Dim nn As Integer
		Dim jugyoflg As Integer

		jugyoflg = 0
		'SUB 追加で全ての授業を明きにしてという要望があった
		'for文を追加
		For nn = 1 To gintDay
			' One day that differs from gintKihon is enough to choose the reset branch.
			If Room(RR).iOPT.iNM(nn, iH) <> gintKihon.iNM(nn, iH) Then
				jugyoflg = 1
				Exit For
			End If
		Next nn

		If jugyoflg = 0 Then
            '授業不可
            For nn = 1 To gintDay
				' Same rule for occupied cells: codes 10-13 and 30-33 are cleared with RsjOut;
				' other codes are kept.
				If InRoom(RR).DDHH(nn, iH).intNum(0) > 0 Then
                    Select Case InRoom2(RR).DDHH(nn, iH).intHOPT(1)
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            Room(RR).iOPT.iNM(nn, iH) = 0
                            AIgogo.RsjOut((RR), (nn), (iH), (2)) 'リスト表示を更新
                        Case Else
                    End Select
                Else
                    Room(RR).iOPT.iNM(nn, iH) = 0
                End If
            Next nn

		Else
            '授業可
            For nn = 1 To gintDay
				Room(RR).iOPT.iNM(nn, iH) = gintKihon.iNM(nn, iH)
			Next nn

		End If

	End Sub

	''' <summary>
	''' Repaints once the form is on screen, after Load and the first resize have run.
	''' </summary>
	Private Sub frmRoomS_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		frmRoomS_Paint(Me)
    End Sub
End Class
