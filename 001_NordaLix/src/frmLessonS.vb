' Edits one lesson (科目), identified by lNO and shown in lblLesson: its names, room, attributes,
' school level, colour and flags, plus a day-by-hour grid. In setting mode (JyuFLG 0) the grid
' toggles the lesson's prohibited start cells; in adjustment mode (JyuFLG 1) it shows placed
' entries with class, teacher and mask marks. Every edit handler increments TesuCNT and ItteCount
' and calls sItteL(lNO) before it changes Lesson(lNO), and Command9 and Command10 call sItteModosi
' and sItteModosiUndo. frmLessonS_Paint reloads all controls from Lesson(lNO) while sFin is False,
' so change handlers fired by the reload return at once; Load, Resize, Shown and most buttons end
' by calling it. The hide and mode state is stored in Lesson(lNO).iLock as Lockflg * 10 + JyuFLG,
' so it belongs to the lesson rather than to the window.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmLessonS
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Index into Lesson, InLesson and InLesson2; frmLessonS_Paint and DoubleClick reread it from
	''' lblLesson, so that label is what decides which lesson the window shows.
	''' </summary>
	Private lNO As Integer '科目番号
	
	''' <summary>
	''' Set to 1 by a mouse-down inside PicJ or PicY and cleared by their mouse-up handlers; a
	''' header toggle runs only when the press began on a header.
	''' </summary>
	Private iMBDown As Integer
	
	Private fonSZ As Single     '文字のサイズ
    Private fonSZW As Single     '文字のサイズ用の幅
	
	''' <summary>
	''' Tens digit of Lesson(lNO).iLock: 1 hides the upper editing controls and makes grid clicks do
	''' nothing.
	''' </summary>
	Private Lockflg As Integer
	''' <summary>
	''' Set by a mouse-down on Picture1 and cleared on mouse-up; a release on the grid without a
	''' press there is ignored.
	''' </summary>
	Private DwnFlg As Integer '上下にマウスがあったらOFF
	''' <summary>
	''' Ones digit of iLock: 0 is setting mode (grid toggles prohibited cells, Frame2 shown), 1 is
	''' adjustment mode (grid shows placed entries, Frame3 shown).
	''' </summary>
	Private JyuFLG As Integer
	
	''' <summary>
	''' As set in Picture1_Paint, pX and pY are the drawn width and height of one grid cell, 96% and
	''' 92% of the cell pitch.
	''' </summary>
	Private pX As Single            '一つのPICTUREの中心
	Private pY As Single            '一つのPICTUREの中心
	''' <summary>
	''' pXX and pYY are the cell pitch, 98% of the client size divided by days or hours; they place
	''' the drawn cells and map mouse positions back to cells, and while either is zero the mouse
	''' handlers do nothing.
	''' </summary>
	Private pXX As Single           '一つのPICTUREの大きさ
	Private pYY As Single           '一つのPICTUREの大きさ

	''' <summary>
	''' 0 while the school-level option buttons are set from data, so OptGaku_CheckedChanged does
	''' not take those changes as edits.
	''' </summary>
	Private optGflg As Integer
    ''' <summary>
    ''' False until Load finishes and again during each frmLessonS_Paint reload; every change
    ''' handler returns immediately while it is False.
    ''' </summary>
    Private sFin As Boolean = False

	''' <summary>
	''' Stores Check1 into intNOCount. The load code disables the box while assigning CheckState, so
	''' the Enabled test lets only user clicks add an undo step.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If sFin = False Then Exit Sub

        If Check1.Enabled Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
        End If
        ' CheckState is stored as its integer value (0 unchecked, 1 checked, 2 indeterminate) and
        ' assigned back the same way on reload.
        Lesson(lNO).intNOCount = Check1.CheckState
		
		sfrmPaintALL()
		
	End Sub

	''' <summary>
	''' Same pattern as Check1, storing into int2PerDay; the caption changes with gintOBIFLG but the
	''' stored field does not.
	''' </summary>
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If sFin = False Then Exit Sub

        If Check2.Enabled Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
        End If
        Lesson(lNO).int2PerDay = Check2.CheckState
		
		sfrmPaintALL()
		
	End Sub

	''' <summary>
	''' Same pattern for int2DayRun; the box is hidden when gintOBIFLG is positive but is still
	''' reloaded from data.
	''' </summary>
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
        If sFin = False Then Exit Sub

        If Check3.Enabled Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
        End If
        Lesson(lNO).int2DayRun = Check3.CheckState
		
		sfrmPaintALL()
		
	End Sub

	''' <summary>
	''' Same pattern for int2NoAFTN, hidden together with Check3 when gintOBIFLG is positive.
	''' </summary>
	Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
        If sFin = False Then Exit Sub

        If Check4.Enabled Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
        End If
        Lesson(lNO).int2NoAFTN = Check4.CheckState
		
		sfrmPaintALL()
		
	End Sub

	''' <summary>
	''' Changes the lesson's room. Item 0 is the ordinary-classroom entry and item n is Room(n), so
	''' SelectedIndex is stored directly as intRoom. Afterwards the user may also retarget the rooms
	''' of already registered JUGYO and Sentaku entries that belong to this lesson.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        If sFin = False Then Exit Sub

		Dim I As Integer
		Dim J As Integer
		Dim K, Kx As Integer
		Dim L As Integer
		Dim wLESSON As Integer
		Dim C As Integer      '授業のクラス

		' Returns when the selection already equals the stored room, so reselecting the same item
		' or resetting it on reload records no undo step.
		If Lesson(lNO).intRoom = Combo1.SelectedIndex Then Exit Sub

		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		Call sItteL((lNO))
		
		' With no selection (index -1) intRoom is left unchanged and the retargeting below uses
		' the ordinary-classroom rule.
		If Combo1.SelectedIndex >= 0 Then
			Lesson(lNO).intRoom = Combo1.SelectedIndex
			Kx = Combo1.SelectedIndex
		Else
			Kx = 0
		End If
		
		wLESSON = lNO
		
		' When gLessonAFLG is 1, this lesson's cell in frmLessonA is redrawn.
		If gLessonAFLG = 1 Then frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
		
		' The question is asked only when some JUGYO or Sentaku entries exist; answering No leaves
		' registered entries as they are.
		If gintJyugyo + gintSJyugyo > 0 Then
			If MsgBoxResult.Yes = MsgBox("既に登録済みの授業も使用教室を変更しますか？", MsgBoxStyle.YesNo, "使用教室の変更") Then
				
				If gintJyugyo > 0 Then
					For I = 1 To gintJyugyo
						' sItteJ runs only for entries of this lesson, before sJchange alters
						' them.
						If JUGYO(I).CRLT.intL = wLESSON Then
							Call sItteJ(I)
							' For the ordinary classroom (Kx = 0) each entry gets the room whose
							' name equals its class name: class "1A" with Room(3) also named "1A"
							' gives C = 3; with no such room C keeps the class index.
							If Kx = 0 Then
								C = JUGYO(I).CRLT.intC
								For K = 1 To gintRoom
									If Trim(Class_Renamed(JUGYO(I).CRLT.intC).strName) = Trim(Room(K).strName) Then
										C = K
										Exit For
									End If
								Next 
								Call sJchange(I, 2, JUGYO(I).CRLT.intR, C)
							Else
								Call sJchange(I, 2, JUGYO(I).CRLT.intR, Kx)
							End If
						End If
					Next 
				End If
				
				If gintSJyugyo > 0 Then
					For J = 1 To gintSJyugyo
						' sItteS runs for every Sentaku group, matching or not, whereas sItteJ
						' above runs only for matching JUGYO entries.
						Call sItteS(J)
						' Each member row L is tested on its own, so in a group that mixes lessons
						' only this lesson's rows are passed, with L, to sSchange.
						For L = 1 To Sentaku(J).intCRLTMAX
							
							If Sentaku(J).CRLT(L).intL = wLESSON Then
								If Kx = 0 Then
									C = Sentaku(J).CRLT(L).intC
									For K = 1 To gintRoom
										If Trim(Class_Renamed(Sentaku(J).CRLT(L).intC).strName) = Trim(Room(K).strName) Then
											C = K
											Exit For
										End If
									Next 
									Call sSchange(J, 2, Sentaku(J).CRLT(L).intR, C, L)
								Else
									Call sSchange(J, 2, Sentaku(J).CRLT(L).intR, Kx, L)
								End If
							End If
							
						Next 
					Next 
				End If
				' sfrmPaintALL runs only on the Yes path, after the registered entries were
				' rewritten.
				Call sfrmPaintALL()
			End If
		End If
		
	End Sub

	''' <summary>
	''' Enter moves focus to Combo2; setting KeyAscii to 0 and Handled to True keeps the key from
	''' reaching the combo.
	''' </summary>
	Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			KeyAscii = 0
			Combo2.Focus()
		End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
	End Sub

	''' <summary>
	''' Stores Combo2's text as strZoku1 only when it differs, so a reload through sComb2Set that
	''' leaves the same text adds no undo step.
	''' </summary>
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If sFin = False Then Exit Sub

        If Lesson(lNO).strZoku1 <> Combo2.Text Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL(lNO)
            Lesson(lNO).strZoku1 = Combo2.Text
        End If
	End Sub

	''' <summary>
	''' Enter moves on to _Text1_2 and is swallowed, as in Combo1_KeyPress.
	''' </summary>
	Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		If KeyAscii = 13 Then
			KeyAscii = 0
			_Text1_2.Focus()
		End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
	End Sub
	
	''' <summary>
	''' Any error raised while closing is skipped by On Error Resume Next.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Me.Close()
	End Sub
	
	''' <summary>
	''' The static isRunning flag keeps a second click from entering while sItteModosiUndo runs, and
	''' nothing runs while gintDAME is positive.
	''' </summary>
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		
		Static isRunning As Boolean
        If isRunning = True Then Exit Sub

		If gintDAME > 0 Then Exit Sub
		isRunning = True
		
		Call sItteModosiUndo()
		isRunning = False
		
	End Sub

	''' <summary>
	''' Switches between setting mode (JyuFLG 0) and adjustment mode (JyuFLG 1), writes the mode
	''' into iLock together with the current Lockflg, swaps Frame2 and Frame3 and redraws the grid.
	''' The caption names the mode the next click leads to.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		If JyuFLG = 0 Then
			Command2.Text = "設定へ"
			JyuFLG = 1
			' Example: Lockflg 1 and JyuFLG 1 store 11; the load and paint code recover Int(11 /
			' 10) = 1 and 11 Mod 10 = 1.
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			
			Frame2.Visible = False
			Frame3.Visible = True
			
			Call Picture1_Paint(Picture1)
		Else
			Command2.Text = "手直しへ"
			JyuFLG = 0
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			
			Frame2.Visible = True
			Frame3.Visible = False
			
			Call Picture1_Paint(Picture1)
		End If
		' DoEvents lets the frame swap and redrawn grid show before the handler returns.
		System.Windows.Forms.Application.DoEvents()
		
		
	End Sub

	''' <summary>
	''' Shared handler for the _Command3_n buttons wired in Load; the button's Tag picks an action
	''' on this lesson's prohibition grid iOPT.iNM. Each branch that changes the grid records an
	''' undo step first, and every tag ends with a full reload through frmLessonS_Paint.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim I As Integer
        Dim K As Integer
        Dim wLESSON As Integer
		Select Case eventSender.Tag 'Get index of control array element that rai
			Case 0
				' Copy: pL1416FLG and pL1416 are module-wide, so a pattern copied here can be
				' pasted in the window of another lesson. Clone copies the Integer array, so later
				' edits to the source lesson don't reach the copy.
				pL1416FLG = 1
				pL1416.iNM = Lesson(lNO).iOPT.iNM.Clone
				
			Case 1
				' Paste refuses to run until some window has copied (pL1416FLG = 1).
				If pL1416FLG <> 1 Then
					Call MsgBox("複写元の科目で［複写］ボタンをクリックしてから貼付を行ってください", MsgBoxStyle.Information, "複写が行われていません")
				Else
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL(lNO)
						
                    ' Cloning again on paste gives each lesson that receives the pattern its own
                    ' array.
                    Lesson(lNO).iOPT.iNM = pL1416.iNM.Clone

                    Call Picture1_Paint(Picture1)
                    wLESSON = lNO

                    If gLessonAFLG = 1 Then
                        Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
                    End If
					
				End If
			' Tag 2 sets every day and hour cell to 90, the value the grid tooltip reports as a
			' lesson prohibition (科目禁制).
			Case 2
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				Call sItteL(lNO)
				
				For I = 1 To gintDay
					For K = 1 To gintHour
						Lesson(lNO).iOPT.iNM(I, K) = 90
					Next 
				Next 
				
				Call Picture1_Paint(Picture1)
				
				wLESSON = lNO
				
				If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
				
			' Tag 3 restores every cell from the base pattern gintKihon, the same value a
			' single-cell toggle falls back to.
			Case 3
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				Call sItteL(lNO)
				
				For I = 1 To gintDay
					For K = 1 To gintHour
						Lesson(lNO).iOPT.iNM(I, K) = gintKihon.iNM(I, K)
					Next 
				Next 
				
				Call Picture1_Paint(Picture1)
				
				wLESSON = lNO
				
				If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
			' Tag 4 sets hours 2 and 4 of every day to 90 and leaves the other hours as they are.
			Case 4
				TesuCNT = TesuCNT + 1
				ItteCount = ItteCount + 1
				Call sItteL(lNO)
				
				For I = 1 To gintDay
					Lesson(lNO).iOPT.iNM(I, 2) = 90
					Lesson(lNO).iOPT.iNM(I, 4) = 90
				Next 
				
				Call Picture1_Paint(Picture1)
				
				wLESSON = lNO
				
				If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
		End Select
		
		' The reload runs for every tag, including a refused paste.
		Call frmLessonS_Paint(Me)
	End Sub
	
	''' <summary>
	''' Moves to the next lesson number, wrapping to 1 past gintLesson unless the user chooses to
	''' add a new lesson through frmLessonA's Command2_Click. The iLock of the lesson being left is
	''' applied to the target lesson, so the hide and mode state follow the user.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		Dim Lk As Integer
		Dim M As Object
		Dim ct As MsgBoxResult
		Lk = Lesson(lNO).iLock
		
		lNO = lNO + 1
		
		If lNO > gintLesson Then
			' When the user chooses to add, lNO stays one past the old last lesson and the
			' controls are reset to the full setting-mode layout.
			ct = MsgBox("新しい科目を追加しますか", MsgBoxStyle.YesNo, "次の科目")
            If ct <> MsgBoxResult.Yes Then
                lNO = 1
			Else
				Call frmLessonA.Command2_Click(Nothing, New System.EventArgs())
				
				JyuFLG = 0
                Lockflg = 0
                Lesson(lNO).iLock = Lockflg * 10 + JyuFLG

                comMODE.Text = "上部を隠す"
                _txtName_0.Visible = True
                _txtName_1.Visible = True
                _txtName_2.Visible = True
                Combo1.Visible = True
                Combo2.Visible = True
                Combo2.Enabled = True
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                _Text1_2.Visible = True
                Frame1.Visible = True
                Frame2.Visible = True

                _Label1_0.Visible = True
                _Label1_1.Visible = True
                _Label1_2.Visible = True
                _Label1_3.Visible = True
                _Label1_4.Visible = True
                _Label1_5.Visible = True

                _txtName_0.Focus()

            End If
			
		End If
		
		' In every path the saved iLock of the lesson just left is written to the target lesson.
		Lesson(lNO).iLock = Lk
		
		' If another lesson-detail window already shows the target lesson, that window is restored
		' and brought forward and this one closes, so navigation does not open a second window on
		' a lesson that already has one. M is Object, so lblLesson is reached by late binding
		' under Option Strict Off.
		For	Each M In mdi2019.MdiChildren
			If "frmLessonS" = M.Name AndAlso M IsNot Me Then
				If Val(M.lblLesson.Text) = lNO Then
					M.Show()
					M.WindowState = 0
					M.BringToFront()
					Me.Close()
					Exit Sub
				End If
			End If
		Next M
		
		
		' Str puts a leading space before a positive number; Val in frmLessonS_Paint ignores it
		' when lNO is read back.
		lblLesson.Text = Str(lNO)
		Call frmLessonS_Paint(Me)
	End Sub

	''' <summary>
	''' Moves to the previous lesson, wrapping from 1 to gintLesson, with the same iLock carry-over
	''' and duplicate-window check as Command4.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		Dim Lk As Integer
		Dim M As Object
		Lk = Lesson(lNO).iLock
		
		lNO = lNO - 1
		If lNO <= 0 Then
			lNO = gintLesson
		End If
		
		' Errors in the rest of the handler are skipped by On Error Resume Next.
		On Error Resume Next
		Lesson(lNO).iLock = Lk
		
		For	Each M In mdi2019.MdiChildren
			If "frmLessonS" = M.Name AndAlso M IsNot Me Then
				If Val(M.lblLesson.Text) = lNO Then
					M.Show()
					M.WindowState = 0
					M.BringToFront()
					Me.Close()
					Exit Sub
				End If
			End If
		Next M
		
		lblLesson.Text = Str(lNO)
		Call frmLessonS_Paint(Me)
	End Sub

	''' <summary>
	''' Runs the colour picker in colorSet and, when C then differs from the stored lngColor,
	''' records an undo step and stores it. The name boxes take the lesson colour; Picture3 shows
	''' it, or an OLE system colour when the colour is 0.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Dim C As Integer
        Dim J As Integer
        Call colorSet.comColorSetl(C)
		
		If C <> Lesson(lNO).lngColor Then
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			sItteL(lNO)
			Lesson(lNO).lngColor = C
		End If
		
		_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
		_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
		_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
		If Lesson(lNO).lngColor = 0 Then
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		Else
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
		End If
		
		J = lNO
		
		If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
		
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Shared handler for _Command7_3 to _Command7_6; Tag picks a batch action applied to the JUGYO
	''' and Sentaku entries that fJMatch and fSMatch accept for the selection built here, which
	''' flags this lesson in gintSELLesson. Tags 3 and 4 shift the HOPT code of placed slots by 10,
	''' tag 5 unplaces slots, and tag 6 runs fTuduki with a title naming the lesson.
	''' </summary>
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim i, j, l, m, n As Integer
		
		Dim i0 As Integer
		Dim m0 As Integer
		
		'確定、通常
		
		i0 = 0
		' i0 is set when a slot was not removed because of its HOPT code, and m0 when a slot was
		' kept because of a mask; together they choose the message at the end.
		m0 = 0
		
		i = eventSender.Tag 'Get index of control array element that ra
		
		' The selection arrays are released and rebuilt, so indices 0 through count + 1 are valid
		' for each.
		gintSELClass = Nothing
		gintSELRoom = Nothing
		gintSELLesson = Nothing
		gintSELTeach = Nothing
		
		System.Windows.Forms.Application.DoEvents()
		ReDim Preserve gintSELClass(gintClass + 1)
		ReDim Preserve gintSELRoom(gintRoom + 1)
		ReDim Preserve gintSELLesson(gintLesson + 1)
		ReDim Preserve gintSELTeach(gintTeach + 1)

        ' Class, room and teacher selections go to sFILFLG, while the lesson selection is set by
        ' hand: element 0 gets iNum = 1 and only element lNO gets FLG = 1.
        Call sFILFLG(gintSELClass, gintClass)
        Call sFILFLG(gintSELRoom, gintRoom)
        Call sFILFLG(gintSELTeach, gintTeach)

		gintSELLesson(0).iNum = 1
		gintSELLesson((lNO)).FLG = 1
		
		
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		gintUpdateFlg = 1
		
		' Both history calls use index 0 and run before any entry is changed.
		Call sItteS(0)
		Call sItteJ(0)
		
		For n = 0 To gintSJyugyo
			If fSMatch(n) Then
				Select Case i
					' Tag 3 adds 10 to the HOPT of each placed slot (day and hour both nonzero)
					' whose code is below 39: 31 becomes 41, while 40 is left as it is.
					Case 3
						For m = 1 To Sentaku(n).JYU.numMAX
							If Sentaku(n).JYU.intDnum(m) > 0 And Sentaku(n).JYU.intHnum(m) > 0 Then
								If Sentaku(n).JYU.intHOPT(m) < 39 Then
									Sentaku(n).JYU.intHOPT(m) = Sentaku(n).JYU.intHOPT(m) + 10
								End If
							End If
						Next 
					' Tag 4 reverses that shift: codes above 39 drop by 10, so 41 becomes 31. A
					' code of 39 is changed by neither tag.
					Case 4
						For m = 1 To Sentaku(n).JYU.numMAX
							If Sentaku(n).JYU.intDnum(m) > 0 And Sentaku(n).JYU.intHnum(m) > 0 Then
								If Sentaku(n).JYU.intHOPT(m) > 39 Then
									Sentaku(n).JYU.intHOPT(m) = Sentaku(n).JYU.intHOPT(m) - 10
								End If
							End If
						Next 
					' Tag 5 clears a slot's day and hour unless it is masked. A slot counts as
					' masked when the global mask is on (gintMASK.iNM(0, 0) nonzero) and covers
					' that day and hour, or when a member row marked "○" at position m of its jFlg
					' belongs to a teacher, class or lesson whose optMASK is 1 while that mask
					' switch is on.
					Case 5
						For m = 1 To Sentaku(n).JYU.numMAX
							j = 0
							If gintMASK.iNM(0, 0) <> 0 And Sentaku(n).JYU.intDnum(m) > 0 And Sentaku(n).JYU.intHnum(m) > 0 And gintMASK.iNM(Sentaku(n).JYU.intDnum(m), Sentaku(n).JYU.intHnum(m)) > 0 Then j = 1
							
							For l = 1 To Sentaku(n).intCRLTMAX
								
								If gintTeachMASK = 1 Then
									If Teach(Sentaku(n).CRLT(l).intT).optMASK = 1 And Mid(CStr(Sentaku(n).CRLT(l).jFlg), m, 1) = "○" Then j = 1
								End If
								
								If gintClassMASK = 1 Then
									If Class_Renamed(Sentaku(n).CRLT(l).intC).optMASK = 1 And Mid(CStr(Sentaku(n).CRLT(l).jFlg), m, 1) = "○" Then j = 1
								End If
								
								If gintLessonMASK = 1 Then
									If Lesson(Sentaku(n).CRLT(l).intL).optMASK = 1 And Mid(CStr(Sentaku(n).CRLT(l).jFlg), m, 1) = "○" Then j = 1
								End If
								
							Next 
							
							' Unmasked slots with HOPT below 39 are cleared; higher codes stay
							' placed and set i0, and masked slots set m0.
							If j = 0 Then
								If Sentaku(n).JYU.intHOPT(m) < 39 Then
									Sentaku(n).JYU.intDnum(m) = 0
									Sentaku(n).JYU.intHnum(m) = 0
								Else
									i0 = 1
								End If
							Else
								m0 = 1
							End If
							
						Next 
					Case 6
				End Select
			End If
		Next 
		
		' Same three actions for single JUGYO entries, but with 19 (99 - 80) as the threshold: tag
		' 3 turns 11 into 21, tag 4 turns 21 into 11.
		For n = 0 To gintJyugyo
            If fJMatch(n) Then
                Select Case i
                    Case 3
                        For m = 1 To JUGYO(n).JYU.numMAX
                            If JUGYO(n).JYU.intDnum(m) > 0 And JUGYO(n).JYU.intHnum(m) > 0 Then
                                If JUGYO(n).JYU.intHOPT(m) < 99 - 80 Then
                                    JUGYO(n).JYU.intHOPT(m) = JUGYO(n).JYU.intHOPT(m) + 10
                                End If
                            End If
                        Next m
                    Case 4
                        For m = 1 To JUGYO(n).JYU.numMAX
                            If JUGYO(n).JYU.intDnum(m) > 0 And JUGYO(n).JYU.intHnum(m) > 0 Then
                                If JUGYO(n).JYU.intHOPT(m) > 99 - 80 Then
                                    JUGYO(n).JYU.intHOPT(m) = JUGYO(n).JYU.intHOPT(m) - 10
                                End If
                            End If
                        Next m
                    ' For JUGYO entries the masks are tested on the entry's own teacher, class and
                    ' lesson, with no per-slot jFlg test.
                    Case 5
                        For m = 1 To JUGYO(n).JYU.numMAX
                            j = 0
                            If gintMASK.iNM(0, 0) <> 0 And JUGYO(n).JYU.intDnum(m) > 0 And JUGYO(n).JYU.intHnum(m) > 0 And gintMASK.iNM(CInt(JUGYO(n).JYU.intDnum(m)), CInt(JUGYO(n).JYU.intHnum(m))) > 0 Then j = 1
                            If gintTeachMASK = 1 Then
                                If Teach(JUGYO(n).CRLT.intT).optMASK = 1 Then j = 1
                            End If
                            If gintClassMASK = 1 Then
                                If Class_Renamed(JUGYO(n).CRLT.intC).optMASK = 1 Then j = 1
                            End If
                            If gintLessonMASK = 1 Then
                                If Lesson(JUGYO(n).CRLT.intL).optMASK = 1 Then j = 1
                            End If

                            If j = 0 Then
                                If JUGYO(n).JYU.intHOPT(m) < 99 - 80 Then
                                    JUGYO(n).JYU.intDnum(m) = 0
                                    JUGYO(n).JYU.intHnum(m) = 0
                                Else
                                    i0 = 1
                                End If
                            Else
                                m0 = 1
                            End If
                        Next m
                    Case 6
                End Select
            End If
		Next 
		
		' Tag 6 rebuilds the table with TenaTBLMake and runs fTuduki(0) with gstrGoTitle and
		' gintShiteFLG set, then resets both so later calls of fTuduki don't see them.
		If i = 6 Then
			Call TenaTBLMake()
			
			gstrGoTitle = Trim(Lesson(lNO).strName) & "の"
			gintShiteFLG = 1
			Call fTuduki(0)
            gstrGoTitle = ""
			gintShiteFLG = 0
		End If
		
		
		' All tags finish with sJSSETALL(False) and a repaint of every window through
		' sfrmPaintALL.
		Call sJSSETALL(False)
		Call sfrmPaintALL()
		
		' A message is shown only if something was kept: i0 alone for codes that could not be
		' removed, m0 alone for masked slots, both for the combined text.
		If i0 = 1 And m0 = 0 Then
			Call MsgBox("確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "確定授業があります")
		ElseIf i0 = 1 And m0 = 1 Then 
			Call MsgBox("マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい", MsgBoxStyle.Information, "マスクが有効で確定授業があります")
		ElseIf i0 = 0 And m0 = 1 Then 
			Call MsgBox("マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい", MsgBoxStyle.Information, "マスクが有効です")
		End If
		
		' Brings this window back to the front after the batch action.
		Me.BringToFront()
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Same guard as Command10, here around sItteModosi; frmLessonS_Paint enables this button only
	''' while ItteCount is positive.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		
		Static isRunning As Boolean
        If isRunning = True Then Exit Sub

        If gintDAME > 0 Then Exit Sub
		isRunning = True

        Call sItteModosi()
		isRunning = False
	End Sub
	
	''' <summary>
	''' Toggles Lockflg, which hides or shows the upper editing controls, and stores it into iLock
	''' with the current JyuFLG. When showing, Frame2 comes back only in setting mode.
	''' </summary>
	Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click
		If Lockflg = 0 Then
			Lockflg = 1
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			comMODE.Text = "全て表示"
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			Combo1.Visible = False
			Combo2.Visible = False
			Check1.Visible = False
			Check2.Visible = False
			Check3.Visible = False
			Check4.Visible = False
			_Text1_2.Visible = False
			Frame1.Visible = False
			
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False
			_Label1_4.Visible = False
			_Label1_5.Visible = False
		Else
			Lockflg = 0
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			comMODE.Text = "上部を隠す"
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			Combo1.Visible = True
			Combo2.Visible = True
			Combo2.Enabled = True
			Check1.Visible = True
			Check2.Visible = True
			Check3.Visible = True
			Check4.Visible = True
			_Text1_2.Visible = True
			Frame1.Visible = True
			If JyuFLG = 0 Then Frame2.Visible = True '設定モードの時表示
			
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
		End If
		
		' The reload reapplies visibility from iLock, so what is shown afterwards follows the
		' value just stored.
		Call frmLessonS_Paint(Me)
	End Sub
	
	''' <summary>
	''' Rereads the lesson number from the label and closes the window when it is 0 or greater than
	''' gintLesson.
	''' </summary>
	Public Sub frmLessonS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		
		lNO = Val(lblLesson.Text)
		If lNO = 0 Or lNO > gintLesson Then Me.Close()
		
	End Sub
	
	''' <summary>
	''' Setup runs in this order: event wiring, form disabled, lesson number from gintLNO, window
	''' size, controls from Lesson(lNO), modes from iLock, room list, guide message, then sFin =
	''' True and a resize that triggers the first full paint.
	''' </summary>
	Private Sub frmLessonS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Removing each handler before adding it leaves every control with one subscription to its
		' shared handler even if Load runs again; the shared handlers tell the controls apart by
		' Tag.
		RemoveHandler _Command3_0.Click, AddressOf Command3_Click
		AddHandler _Command3_0.Click, AddressOf Command3_Click
		RemoveHandler _Command3_1.Click, AddressOf Command3_Click
		AddHandler _Command3_1.Click, AddressOf Command3_Click
		RemoveHandler _Command3_2.Click, AddressOf Command3_Click
		AddHandler _Command3_2.Click, AddressOf Command3_Click
		RemoveHandler _Command3_3.Click, AddressOf Command3_Click
		AddHandler _Command3_3.Click, AddressOf Command3_Click
		RemoveHandler _Command3_4.Click, AddressOf Command3_Click
		AddHandler _Command3_4.Click, AddressOf Command3_Click
		
		RemoveHandler _Command7_3.Click, AddressOf Command7_Click
		RemoveHandler _Command7_4.Click, AddressOf Command7_Click
		RemoveHandler _Command7_5.Click, AddressOf Command7_Click
		RemoveHandler _Command7_6.Click, AddressOf Command7_Click
		AddHandler _Command7_3.Click, AddressOf Command7_Click
		AddHandler _Command7_4.Click, AddressOf Command7_Click
		AddHandler _Command7_5.Click, AddressOf Command7_Click
		AddHandler _Command7_6.Click, AddressOf Command7_Click
		
		RemoveHandler _OptGaku_0.CheckedChanged, AddressOf OptGaku_CheckedChanged
		RemoveHandler _OptGaku_1.CheckedChanged, AddressOf OptGaku_CheckedChanged
		RemoveHandler _OptGaku_2.CheckedChanged, AddressOf OptGaku_CheckedChanged
		RemoveHandler _OptGaku_3.CheckedChanged, AddressOf OptGaku_CheckedChanged
		RemoveHandler _OptGaku_4.CheckedChanged, AddressOf OptGaku_CheckedChanged
		RemoveHandler _OptGaku_5.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_0.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_1.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_2.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_3.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_4.CheckedChanged, AddressOf OptGaku_CheckedChanged
		AddHandler _OptGaku_5.CheckedChanged, AddressOf OptGaku_CheckedChanged
		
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
		
		
		' The form stays disabled until setup ends; frmLessonS_Resize returns while it is
		' disabled.
		Me.Enabled = False
		
		gintUpdateFlg = 1
		
		' gintLNO names the lesson to open; from here the label carries the number for
		' frmLessonS_Paint and DoubleClick.
		lNO = gintLNO
		lblLesson.Text = Str(lNO)
		
		iMBDown = 0
		
		' With gintOBIFLG positive, Check2 gets a different caption and Check3 and Check4 are
		' hidden; frmLessonS_Paint repeats this choice.
		If gintOBIFLG > 0 Then
			With Check2
				.Text = "帯で指定された間隔より短い間隔でも配置"
			End With
			With Check3
				.Visible = False
			End With
			With Check4
				.Visible = False
			End With
		Else
			With Check2
				.Text = "１日に２度授業しない指定でも1日２時限まで配置(２時限可)"
			End With
			With Check3
				.Visible = True
			End With
			With Check4
				.Visible = True
			End With
		End If
		
		' With gintLColorFlg off, the names are drawn black, the colour button is disabled and
		' Picture3 shows the system colour.
		If gintLColorFlg > 0 Then
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			Command6.Enabled = True
			If Lesson(lNO).lngColor = 0 Then
				Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
			Else
				Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			End If
		Else
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
			Command6.Enabled = False
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		End If
		_txtName_0.Text = Trim(Lesson(lNO).strName)
		_txtName_1.Text = Trim(Lesson(lNO).strName1)
		_txtName_2.Text = Trim(Lesson(lNO).strName2)
		
		' Int(iLock / 10) gives Lockflg and iLock Mod 10 gives JyuFLG; for example 10 means hidden
		' upper part in setting mode.
		Lockflg = Int(Lesson(lNO).iLock / 10)
		JyuFLG = Lesson(lNO).iLock Mod 10
		
		optGflg = 0
		' Sizes are kept at 15 units per pixel, and 0.0666… (1/15) converts back; a stored height
		' below 5050 / GSngSysFntHRatio is raised to it, so with a ratio of 1 the form is
		' CInt(5050 / 15) = 337 pixels high.
		If ViewSYPic < 5050 / GSngSysFntHRatio Then ViewSYPic = CInt(5050 / GSngSysFntHRatio)
        Me.Height = CInt(0.06666666666666667 * ViewSYPic)
		' Width follows the same rule with 6120, giving 408 pixels at a ratio of 1.
		If ViewSXPic < 6120 / GSngSysFntHRatio Then ViewSXPic = CInt(6120 / GSngSysFntHRatio)
		Me.Width = CInt(0.06666666666666667 * ViewSXPic)
		
		
		' The hour header PicJ takes the grid's height and the day header PicY its width, so
		' header clicks map onto the same rows and columns as the grid.
		PicJ.Height = Picture1.Height
		PicY.Width = Picture1.Width
		
		Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
		_Text1_2.Text = Trim(Lesson(lNO).strZoku2)
		' Disabling each check box while its state is loaded keeps the Enabled test in its change
		' handler from counting the load as an edit.
		Check1.Enabled = False
		Check1.CheckState = Lesson(lNO).intNOCount
		Check1.Enabled = True
		
		Check2.Enabled = False
		Check2.CheckState = Lesson(lNO).int2PerDay
		Check2.Enabled = True
		
		Check3.Enabled = False
		Check3.CheckState = Lesson(lNO).int2DayRun
		Check3.Enabled = True
		
		Check4.Enabled = False
		Check4.CheckState = Lesson(lNO).int2NoAFTN
		Check4.Enabled = True
		
		' strsCHOOL marks the level by its character position: position n holds the mark for
		' option n - 1. Anything unrecognised falls back to "他". 高専 is 高 at position 4, as the base
		' settings write it (one character) and this form ("高専").
		If Mid(Lesson(lNO).strsCHOOL, 1, 1) = "小" Then
			_OptGaku_0.Checked = True
		ElseIf Mid(Lesson(lNO).strsCHOOL, 2, 1) = "中" Then 
			_OptGaku_1.Checked = True
		ElseIf Mid(Lesson(lNO).strsCHOOL, 3, 1) = "高" Then 
			_OptGaku_2.Checked = True
		ElseIf Mid(Lesson(lNO).strsCHOOL, 4, 1) = "高" Then 
			_OptGaku_3.Checked = True
		ElseIf Mid(Lesson(lNO).strsCHOOL, 5, 1) = "大" Then 
			_OptGaku_4.Checked = True
		ElseIf Mid(Lesson(lNO).strsCHOOL, 6, 1) = "他" Then 
			_OptGaku_5.Checked = True
		Else
			_OptGaku_5.Checked = True
		End If
		
        ' Initial font size from the grid size: width 420 and 5 days give 420 * 15 / 20 / 4.2 / 5
        ' = 15, and height 300 with 6 hours caps it at (4500 - 40) / 20 / 2.5 / 6 ≈ 14.87.
        ' Picture1_Paint later derives fonSZ and fonSZW from the cell height.
        fonSZ = (Picture1.Width * 15 / 20) / 4.2 / gintDay
        If fonSZ > (Picture1.Height * 15 - 40) / 20 / 2.5 / gintHour Then fonSZ = (Picture1.Height * 15 - 40) / 20 / 2.5 / gintHour
		fonSZW = fonSZ + 1

		' Adjustment mode needs registered entries; with none, the mode button is disabled and
		' JyuFLG is forced to 0 in this window.
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
			Command2.Enabled = True
		Else
			Command2.Enabled = False
			JyuFLG = 0
		End If
		
		
		' In adjustment mode Frame3 is shown only while the upper part is not hidden.
		If JyuFLG = 1 Then
			Command2.Text = "設定へ"
			Frame2.Visible = False
			If Lockflg = 0 Then
				Frame3.Visible = True
			End If
		Else
			Command2.Text = "手直しへ"
			Frame3.Visible = False
		End If
		
		If Lockflg = 1 Then
			comMODE.Text = "全て表示"
			_txtName_0.Visible = False
			_txtName_1.Visible = False
			_txtName_2.Visible = False
			Combo1.Visible = False
			Combo2.Visible = False
			Check1.Visible = False
			Check2.Visible = False
			Check3.Visible = False
			Check4.Visible = False
			_Text1_2.Visible = False
			Frame1.Visible = False
			Frame2.Visible = False
			Frame3.Visible = False
			_Label1_0.Visible = False
			_Label1_1.Visible = False
			_Label1_2.Visible = False
			_Label1_3.Visible = False
			_Label1_4.Visible = False
			_Label1_5.Visible = False
		Else
			comMODE.Text = "上部を隠す"
			_txtName_0.Visible = True
			_txtName_1.Visible = True
			_txtName_2.Visible = True
			Combo1.Visible = True
			Combo2.Visible = True
			Combo2.Enabled = True
			Check1.Visible = True
			Check2.Visible = True
			Check3.Visible = True
			Check4.Visible = True
			_Text1_2.Visible = True
			Frame1.Visible = True
			_Label1_0.Visible = True
			_Label1_1.Visible = True
			_Label1_2.Visible = True
			_Label1_3.Visible = True
			_Label1_4.Visible = True
			_Label1_5.Visible = True
		End If
		
		Dim I As Integer
		' Item 0 is the ordinary classroom and items 1 to gintRoom follow Room order, so the index
		' equals the room number. sFin is still False here, so setting SelectedIndex is not taken
		' as an edit.
		If gintRoom > 0 Then
			With Combo1
				.Enabled = False
				.Items.Add("普通教室")
				For I = 1 To gintRoom
					.Items.Insert(I, Trim(Room(I).strName))
				Next 
				.SelectedIndex = Lesson(lNO).intRoom
				.Enabled = True
			End With
		Else
			' With no rooms the combo holds a single placeholder and stays disabled.
			Combo1.Items.Add("＊")
			Combo1.Enabled = False
		End If
		
		' optGflg returns to 1 only after the level buttons were set from strsCHOOL.
		optGflg = 1
        Call sComb2Set(Combo2, Lesson(lNO).strZoku1)

		' Each Picture2 box draws the ClsO image chosen by its Tag.
		Call Picture2_Paint(_Picture2_1)
		Call Picture2_Paint(_Picture2_41)
		
		Me.Enabled = True
		
		' The guide in frmAutoReport is shown while MESfrmLessonS is 0. For a lesson still named
		' "新規" the flag stays 0, so the guide comes back next time; otherwise the mode-specific
		' guide is shown and the flag set to 1.
		If MESfrmLessonS = 0 Then
			If Trim(Lesson(lNO).strName) = "新規" Then
                gstrGuideMES(1) = "名称や略称を編集します。下の時間割表示部分をクリックして科目禁制の設定／解除を変更します。" & vbCr & vbCr & "[次へ]ボタンをクリックすると一つ先に進みます"
				gintGuideFLG = 1
				frmAutoReport.Visible = True
				gintGuideNum = 0
			Else
				If JyuFLG = 1 Then
                    gstrGuideMES(1) = "全体オプションより、個別オプションが優先されます"
					gintGuideFLG = 1
					frmAutoReport.Visible = True
					gintGuideNum = 0
					
					MESfrmLessonS = 1
				Else
                    gstrGuideMES(1) = "[複写]ボタンで科目禁制の設定を記憶して、べつの科目で貼り付けて設定できます。" & vbCr & vbCr & "科目禁制はこの時限からの授業の開始を制限します"
					gintGuideFLG = 1
					frmAutoReport.Visible = True
					gintGuideNum = 0
					
					MESfrmLessonS = 1
				End If
			End If
		End If
        ' sFin has to be True before OnResize, because the resize handler returns while it is
        ' False; that resize saves the size, sets the font and runs the first frmLessonS_Paint.
        sFin = True

        Call OnResize(New System.EventArgs)
        Exit Sub

	End Sub
	
	''' <summary>
	''' Reloads every control and the three grids from Lesson(lNO), with lNO reread from lblLesson.
	''' sFin is held False so handlers fired by the reload return, and errors are skipped under On
	''' Error Resume Next until the end.
	''' </summary>
	Sub frmLessonS_Paint(ByVal eventSender As System.Object)
		Dim iX As Integer
		Dim iY As Integer
		Dim lngColor As Integer
		Dim i As Object
		Dim M As Object
		
		sFin = False
        On Error Resume Next
        lNO = Val(lblLesson.Text)
        ' A number of 0 or past gintLesson closes the window.
        If lNO = 0 Or lNO > gintLesson Then
            Me.Close()
        End If

        If gintOBIFLG > 0 Then
            With Check2
                .Text = "帯で指定された間隔より短い間隔でも配置"
            End With
            With Check3
                .Visible = False
            End With
            With Check4
                .Visible = False
            End With
        Else
            With Check2
                .Text = "１日に２度授業しない指定でも1日２時限まで配置(２時限可)"
            End With
            With Check3
                .Visible = True
            End With
            With Check4
                .Visible = True
            End With
        End If

        If gintLColorFlg > 0 Then
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            Command6.Enabled = True
            If Lesson(lNO).lngColor = 0 Then
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
            End If
        Else
            _txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
            _txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
            _txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
            Command6.Enabled = False
            Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        End If
        _txtName_0.Text = Trim(Lesson(lNO).strName)
        _txtName_1.Text = Trim(Lesson(lNO).strName1)
        _txtName_2.Text = Trim(Lesson(lNO).strName2)

        Check1.Enabled = False
        Check1.CheckState = (Lesson(lNO).intNOCount)
        Check1.Enabled = True

        Check2.Enabled = False
        Check2.CheckState = (Lesson(lNO).int2PerDay)
        Check2.Enabled = True

        Check3.Enabled = False
        Check3.CheckState = (Lesson(lNO).int2DayRun)
        Check3.Enabled = True

        Check4.Enabled = False
        Check4.CheckState = (Lesson(lNO).int2NoAFTN)
        Check4.Enabled = True
        ' The modes are read from iLock again, so a changed iLock, for example after Command4 or
        ' Command5, takes effect here.
        Lockflg = Int(Lesson(lNO).iLock / 10)
        JyuFLG = Lesson(lNO).iLock Mod 10

        Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
        _Text1_2.Text = Trim(Lesson(lNO).strZoku2)
        ' optGflg is 0 while the level buttons are set, as in Load.
        optGflg = 0
        If Mid(Lesson(lNO).strsCHOOL, 1, 1) = "小" Then
            _OptGaku_0.Checked = True
        ElseIf Mid(Lesson(lNO).strsCHOOL, 2, 1) = "中" Then
            _OptGaku_1.Checked = True
        ElseIf Mid(Lesson(lNO).strsCHOOL, 3, 1) = "高" Then
            _OptGaku_2.Checked = True
        ElseIf Mid(Lesson(lNO).strsCHOOL, 4, 1) = "高" Then
            _OptGaku_3.Checked = True
        ElseIf Mid(Lesson(lNO).strsCHOOL, 5, 1) = "大" Then
            _OptGaku_4.Checked = True
        ElseIf Mid(Lesson(lNO).strsCHOOL, 6, 1) = "他" Then
            _OptGaku_5.Checked = True
        Else
            _OptGaku_5.Checked = True
        End If
        optGflg = 1
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
        End If

        ' Unlike Load, Frame2 and Frame3 follow JyuFLG here whatever Lockflg is.
        If JyuFLG = 1 Then
            Command2.Text = "設定へ"
            Frame2.Visible = False
            Frame3.Visible = True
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
            Combo1.Visible = False
            Combo2.Visible = False
            Check1.Visible = False
            Check2.Visible = False
            Check3.Visible = False
            Check4.Visible = False
            _Text1_2.Visible = False
            Frame1.Visible = False
            _Label1_0.Visible = False
            _Label1_1.Visible = False
            _Label1_2.Visible = False
            _Label1_3.Visible = False
            _Label1_4.Visible = False
            _Label1_5.Visible = False
        Else
            comMODE.Text = "上部を隠す"
            _txtName_0.Visible = True
            _txtName_1.Visible = True
            _txtName_2.Visible = True
            Combo1.Visible = True
            Combo2.Visible = True
            Combo2.Enabled = True
            Check1.Visible = True
            Check2.Visible = True
            ' Check3 and Check4 stay hidden when gintOBIFLG is positive, even with the upper part
            ' shown.
            Check3.Visible = Not (gintOBIFLG > 0)
            Check4.Visible = Not (gintOBIFLG > 0)
            _Text1_2.Visible = True
            Frame1.Visible = True
            _Label1_0.Visible = True
            _Label1_1.Visible = True
            _Label1_2.Visible = True
            _Label1_3.Visible = True
            _Label1_4.Visible = True
            _Label1_5.Visible = True
        End If

        ' Only the selection is reset here; the room list filled in Load is reused.
        If gintRoom > 0 Then
            With Combo1
                .Enabled = False
                .SelectedIndex = Lesson(lNO).intRoom
                .Enabled = True
            End With
        Else
            Combo1.Enabled = False
        End If

        Call sComb2Set(Combo2, Lesson(lNO).strZoku1)

        Call Picture1_Paint(Picture1)
        Call PictY_Paint(PicY)
        Call PictJ_Paint(PicJ)

        ' Command9 is enabled while ItteCount is positive; Command10 is enabled unless
        ' ItteCountMAX is 0 or ItteCount has reached it.
        If ItteCount > 0 Then
            Command9.Enabled = True
        Else
            Command9.Enabled = False
        End If

        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command10.Enabled = False
        Else
            Command10.Enabled = True
        End If

        sFin = True

        ' The error state is cleared and normal error handling restored before returning.
        Err.Clear()
        On Error GoTo 0
	End Sub
	
	''' <summary>
	''' Ignored until setup ends, while minimized, and while the form is disabled. Only in the
	''' normal state is the size kept at 15 units per pixel in ViewSXPic and ViewSYPic, the
	''' variables Load sizes the window from, and written with SaveSetting; a maximized size is not
	''' saved.
	''' </summary>
	Private Sub frmLessonS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		
        If sFin = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Or Me.Enabled = False Then Exit Sub
        If Me.WindowState = FormWindowState.Normal Then
            ViewSXPic = 15 * Me.Width
            Call SaveSetting("nordaLixT", "SIZE", "ViewSXPic", CStr(ViewSXPic))
            ViewSYPic = 15 * Me.Height
            Call SaveSetting("nordaLixT", "SIZE", "ViewSYPic", CStr(ViewSYPic))
        End If
		
        fonSZ = (Picture1.Width * 15 / 20) / 4.2 / gintDay
        If fonSZ > (Picture1.Height * 15 - 40) / 20 / 2.5 / gintHour Then fonSZ = (Picture1.Height * 15 - 40) / 20 / 2.5 / gintHour
		fonSZW = fonSZ + 1

		frmLessonS_Paint(Me)
		
	End Sub
	
	''' <summary>
	''' Shared handler for the six _OptGaku_n buttons. Only the button being checked acts, since
	''' unchecking the previous one also raises CheckedChanged; it records an undo step and writes
	''' strsCHOOL with the level mark at the position for its Tag.
	''' </summary>
	Private Sub OptGaku_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If sFin = False Then Exit Sub

		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			' Returns while the buttons are being set from data.
			If optGflg = 0 Then Exit Sub
			
			Select Case Index
				Case 0
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					' Each level string is a fixed pattern of full-width spaces with the mark at
					' the option's position, read back by the Mid tests in Load and
					' frmLessonS_Paint.
					Lesson(lNO).strsCHOOL = "小　　　　　"
				Case 1
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					Lesson(lNO).strsCHOOL = "　中　　　　"
				Case 2
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					Lesson(lNO).strsCHOOL = "　　高　　　"
				Case 3
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					Lesson(lNO).strsCHOOL = "　　　高専　　"
				Case 4
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					Lesson(lNO).strsCHOOL = "　　　　大　"
				Case 5
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					Call sItteL((lNO))
					
					Lesson(lNO).strsCHOOL = "　　　　　他"
			End Select
			
		End If
		
	End Sub


    ''' <summary>
    ''' Arms an hour-header click when the press is within PicJ's height.
    ''' </summary>
    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        ' MouseButtons values are divided by &H100000, so Left gives 1, Right 2 and Middle 4, the
        ' values the mouse-up handlers test.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        If y >= 0 And y <= PicJ.Height Then
            iMBDown = 1
        End If
    End Sub


    ''' <summary>
    ''' Marks that a press began on the grid; Picture1_MouseUp acts only after it.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

        DwnFlg = 1

    End Sub

    ''' <summary>
    ''' Sets a tooltip for the cell under the pointer: the prohibition notice for an empty
    ''' prohibited cell, or the teacher, class, group and room of the first entry, plus how many
    ''' more entries share the cell.
    ''' </summary>
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

		Static isRunning As Boolean
		Dim iYB As Integer
        Dim iXB As Integer

        Dim i0 As Integer, i1 As Integer, i2 As Integer, i3 As Integer
        Dim i4 As Integer, i12 As Integer, i99 As Integer

        ' The static isRunning flag blocks re-entry, and a zero pitch means Picture1_Paint has not
        ' yet set the cell sizes.
        If isRunning = True Or pXX = 0 Or pYY = 0 Or pXX = 0 Or pYY = 0 Then
            Exit Sub
        End If
		isRunning = True
		
        ' Cell from position: with pXX = 80, X = 170 gives Int(2.125) + 1 = day 3.
        iXB = Int(X / pXX) + 1
        iYB = Int(y / pYY) + 1
		
		If iXB > gintDay Or iYB > gintHour Or iXB <= 0 Or iYB <= 0 Then
			isRunning = False
			Exit Sub
        Else
            i0 = lNO

            ' Cells beyond 12 days or 16 hours get no tooltip.
            If iXB > 12 Or iYB > 16 Then
                isRunning = False
                Exit Sub
            End If

            If i0 > gintLesson Then
                ToolTip1.SetToolTip(Picture1, "")
                isRunning = False
                Exit Sub
            End If

            Dim ToolTip1Str As String
            ' intNum(0) is the number of entries in the cell; with 3 entries the text ends with
            ' "、ほか 2".
            If InLesson(i0).DDHH(iXB, iYB).intNum(0) > 1 Then
                ToolTip1Str = "、ほか" & Str(InLesson(i0).DDHH(iXB, iYB).intNum(0) - 1)
            Else
                ToolTip1Str = ""
            End If

            ' The HOPT of the first entry decides its kind: 0 is an empty cell, values below 29
            ' (99 - 70) are read as a JUGYO index and the rest as a Sentaku group index.
            Select Case InLesson2(i0).DDHH(iXB, iYB).intHOPT(1)

                Case 0
                    If Lesson(i0).iOPT.iNM(iXB, iYB) = 90 Then
                        ToolTip1.SetToolTip(Picture1, "科目禁制：ここから授業を配置できません")
                    Else
                        ToolTip1.SetToolTip(Picture1, "")
                    End If

                Case Is < 99 - 70
                    ' intNum(1) is the index of the cell's first entry; the tooltip names only
                    ' that entry.
                    i3 = InLesson(i0).DDHH(iXB, iYB).intNum(1)
                    i1 = JUGYO(i3).CRLT.intC
                    i2 = JUGYO(i3).CRLT.intR
                    i0 = JUGYO(i3).CRLT.intL
                    i12 = JUGYO(i3).CRLT.intT

                    i99 = 0

                    ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(i12).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(i1).strName) & "、教室:" & Trim(Room(i2).strName) & ToolTip1Str)

                Case Else
                    i99 = InLesson(i0).DDHH(iXB, iYB).intNum(1)
                    ' Member row 1 is the default; the loop takes the first row marked "○" at the
                    ' cell's intKnum(1) position whose lesson is this one.
                    i1 = Sentaku(i99).CRLT(1).intC
                    i2 = Sentaku(i99).CRLT(1).intR
                    i12 = Sentaku(i99).CRLT(1).intT
                    i3 = 0
                    For i4 = 1 To Sentaku(i99).intCRLTMAX
                        If Mid(CStr(Sentaku(i99).CRLT(i4).jFlg), InLesson(i0).DDHH(iXB, iYB).intKnum(1), 1) = "○" And i0 = Sentaku(i99).CRLT(i4).intL Then
                            i1 = Sentaku(i99).CRLT(i4).intC
                            i2 = Sentaku(i99).CRLT(i4).intR
                            i0 = Sentaku(i99).CRLT(i4).intL
                            i12 = Sentaku(i99).CRLT(i4).intT

                            Exit For
                        End If

                    Next i4
                    ToolTip1.SetToolTip(Picture1, "先生:" & Trim(Teach(i12).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(i1).strName) & "、選択:" & Trim(Sentaku(i99).strName) & "、教室:" & Trim(Room(i2).strName) & ToolTip1Str)

            End Select

        End If

        isRunning = False

    End Sub
	
	''' <summary>
	''' Grid click. In setting mode it toggles the clicked cell between prohibited (90) and the base
	''' value and redraws only that cell; in adjustment mode it offers to open the teacher windows
	''' of the entries in the cell. The hidden upper part, a release without a press on the grid, or
	''' a zero pitch makes the click do nothing.
	''' </summary>
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

		
        If Lockflg = 1 Or DwnFlg = 0 Or pXX = 0 Or pYY = 0 Then
            Exit Sub
        End If
		DwnFlg = 0
		
		Dim intY As Integer
        Dim intX As Integer

		On Error Resume Next

        ' Same cell mapping as the tooltip; positions outside 1 to gintDay and 1 to gintHour are
        ' ignored.
        intX = Int(X / pXX) + 1
        intY = Int(y / pYY) + 1
						
		If intX > gintDay Or intY > gintHour Or intX <= 0 Or intY <= 0 Then
			Exit Sub
		End If

        Dim i1, i2, i3, i4 As Integer

        If JyuFLG = 0 Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteL((lNO))

            ' 90 or 91 returns to gintKihon's value and any other value becomes 90. i1 is the ClsO
            ' image drawn for the result: the base value, or 33 for a prohibited cell as in
            ' Picture1_Paint.
            Select Case Lesson(lNO).iOPT.iNM(intX, intY)
                Case 90, 91
                    Lesson(lNO).iOPT.iNM(intX, intY) = gintKihon.iNM(intX, intY)
                    i1 = gintKihon.iNM(intX, intY)
                Case Else
                    Lesson(lNO).iOPT.iNM(intX, intY) = 90
                    i1 = 33
            End Select

            ' Draws straight into Picture1.Image and refreshes instead of repainting the whole
            ' grid; every window is repainted only when gLessonAFLG is 1.
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
            Call PRcaMaker(ClsO(i1), g, pXX * (intX - 1) + pXX * 0.05, pYY * (intY - 1) + pYY * 0.05, pX, pY)
            g.Dispose()

            Picture1.Refresh()

            i2 = lNO

            If gLessonAFLG = 1 Then
                Call sfrmPaintALL()
            End If

        Else
            ' A cell with no entries does nothing in adjustment mode.
            If InLesson(lNO).DDHH(intX, intY).intNum(0) > 0 Then
                ' Unless gintRENDO is 1 the user is asked first; with gintRENDO = 1 the windows
                ' open without asking.
                If gintRENDO <> 1 Then
                    If MsgBox("クリックした授業の先生ウインドウを開きますか？", MsgBoxStyle.OkCancel, "表示の連動指定") = MsgBoxResult.Ok Then

                        ' Each entry in the cell is handled: HOPT 10-13 and 20-23 open the JUGYO
                        ' entry's teacher, 30-33 and 40-43 every member teacher of the Sentaku
                        ' group, and other codes open nothing.
                        For i2 = 1 To InLesson(lNO).DDHH(intX, intY).intNum(0)
                            Select Case InLesson2(lNO).DDHH(intX, intY).intHOPT(i2)
                                Case 10 To 13, 20 To 23 '確定授業
                                    i1 = JUGYO(InLesson(lNO).DDHH(intX, intY).intNum(i2)).CRLT.intT
                                    Call sTeachShow(i1)
                                Case 30 To 33, 40 To 43 '通常授業
                                    i3 = InLesson(lNO).DDHH(intX, intY).intNum(i2)
                                    For i4 = 1 To Sentaku(i3).intCRLTMAX
                                        i1 = Sentaku(i3).CRLT(i4).intT
                                        Call sTeachShow(i1)
                                    Next i4
                            End Select
                        Next i2

                    End If
                End If

                If gintRENDO = 1 Then
                    For i2 = 1 To InLesson(lNO).DDHH(intX, intY).intNum(0)
                        Select Case InLesson2(lNO).DDHH(intX, intY).intHOPT(i2)
                            Case 10 To 13, 20 To 23 '確定授業
                                i1 = JUGYO(InLesson(lNO).DDHH(intX, intY).intNum(i2)).CRLT.intT
                                Call sTeachShow(i1)
                            Case 30 To 33, 40 To 43 '通常授業
                                i3 = InLesson(lNO).DDHH(intX, intY).intNum(i2)
                                For i4 = 1 To Sentaku(i3).intCRLTMAX
                                    i1 = Sentaku(i3).CRLT(i4).intT
                                    Call sTeachShow(i1)
                                Next i4
                        End Select
                    Next i2
                End If
            End If
        End If
		
		System.Windows.Forms.Application.DoEvents()
    End Sub
	
	''' <summary>
	''' Draws this lesson's day-by-hour grid into Picture1.Image and sets the pitch and font fields
	''' that the mouse handlers read. Each cell gets a ClsO image chosen by its prohibition value
	''' or, in adjustment mode, by its first entry's HOPT, then mask marks, an outline for cells
	''' sItteModosiTZN reports, entry names and an entry count.
	''' </summary>
	Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim iX, iY As Single
		Dim i, k, JJ As Integer
		Dim i0 As Integer
		Dim i3 As Integer
		Dim fonSC As Object
		Dim K99 As Integer
		
        Dim stTeach As String
		Dim C, J As Integer
		
		Dim ssX, ssY As Single
		
		Dim ssX0 As Single = 2 'パレットの線の太さ
		
		' Example: client width 500 and 5 days give pitch pXX = 98 and drawn width pX = 96; cell 2
		' starts at 98 + 4.9 = 102.9, which leaves a gap between cells.
		pX = Picture1.ClientRectangle.Width / gintDay * 0.96
		pXX = Picture1.ClientSize.Width / gintDay * 0.98
		pY = Picture1.ClientRectangle.Height / gintHour * 0.92
		pYY = Picture1.ClientSize.Height / gintHour * 0.98
		
        ' The font follows the drawn cell height; fonSZW, half that height, is the offset of the
        ' second text line and of the count badge.
        fonSZ = (pY / 2) / 1.333
        fonSZW = pY / 2
		
        Call ClsP(Picture1)
		
        ' One Graphics object draws every cell and is disposed at the end.
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)

        Picture1.Font = CFontSize((Picture1.Font), fonSZ)
		
		For i = 1 To gintDay
			iX = pXX * (i - 1) + pXX * 0.05
			For k = 1 To gintHour
				iY = pYY * (k - 1) + pYY * 0.05
				
				' The prohibition value selects the image: 90 and 91 draw ClsO(33), 99 draws
				' ClsO(49), other values draw their own index.
				JJ = Lesson(lNO).iOPT.iNM(i, k)
				C = 0
				K99 = InLesson(lNO).DDHH(i, k).intNum(0)
				Select Case JJ
					Case 90, 91
						JJ = 33
					Case 99
                        JJ = 49
				End Select
				
				' In adjustment mode the first entry's HOPT overrides the image and sets C to 1 or
				' 2 for sItteModosiTZN; codes 0 to 3 keep the prohibition image.
				If JyuFLG = 1 Then
					Select Case InLesson2(lNO).DDHH(i, k).intHOPT(1)
						Case 0, 1, 2, 3
						Case 10 ' 奇数確定
							JJ = 2
							C = 1 '奇数隔週
						Case 11, 12, 13
							JJ = 58
							C = 1 '奇数隔週
						Case 20
							JJ = 6
							C = 1 '日付
						Case 21, 22, 23
							JJ = 62
							C = 1 '日付
						Case 30 ' 偶数確定
							JJ = 3
							C = 2
						Case 31, 32, 33
							JJ = 59
							C = 2
						Case 40 ' 全部確定
							JJ = 4
							C = 2
						Case 41, 42, 43
							JJ = 60
							C = 2
						Case 90 To 91
                            JJ = 33
						Case 99
                            JJ = 49
					End Select
				End If

                Call PRcaMaker(ClsO(JJ), g, iX, iY, pX, pY)
				
				If JyuFLG = 1 Then
					' Red marks: the global mask draws one diagonal, a teacher mask the other
					' diagonal, and a class or lesson mask a horizontal line through the middle.
					If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(i, k) > 0 Then
                        Call POLNMaker(g, iX, iY, iX + pX, iY + pY, VB.RGB(255, 0, 0), ssX0)
                    End If
                    If fTeachMASKCheck(InLesson(lNO).DDHH(i, k).intNum(1), InLesson2(lNO).DDHH(i, k).intHOPT(1), InLesson(lNO).DDHH(i, k).intKnum(1)) Then
                        Call POLNMaker(g, iX + pX, iY, iX, iY + pY, VB.RGB(255, 0, 0), ssX0)
                    End If
                    If fClassMASKCheck(InLesson(lNO).DDHH(i, k).intNum(1), InLesson2(lNO).DDHH(i, k).intHOPT(1), InLesson(lNO).DDHH(i, k).intKnum(1)) Then
                        Call POLNMaker(g, iX + pX, iY + pY / 2, iX, iY + pY / 2, VB.RGB(255, 0, 0), ssX0)
                    End If
                    ' And binds tighter than Or, so this reads (gintLessonMASK > 0 And
                    ' Lesson(lNO).optMASK > 0) Or fLessonMASKCheck(...).
                    If gintLessonMASK > 0 And Lesson(lNO).optMASK > 0 Or fLessonMASKCheck(InLesson(lNO).DDHH(i, k).intNum(1), InLesson2(lNO).DDHH(i, k).intHOPT(1), InLesson(lNO).DDHH(i, k).intKnum(1)) Then
                        Call POLNMaker(g, iX + pX, iY + pY / 2, iX, iY + pY / 2, VB.RGB(255, 0, 0), ssX0)
                    End If
                End If
				
				i0 = InLesson(lNO).DDHH(i, k).intNum(1)
                ' sItteModosiTZN is called for every cell in either mode; a positive result draws
                ' a blue outline when gintItteView is on.
                J = sItteModosiTZN((C), i0, 0, i, k)
				
				If gintItteView > 0 And J > 0 Then
                    Call PRLNMaker(g, iX, iY, iX + pX + 0, iY + pY, VB.RGB(0, 0, 255), ssX0)
                End If
                
                If JyuFLG = 1 Then
                    ' Codes above 29 print the Sentaku group name and, one line lower, its members
                    ' through picPrnSentakuT; lower codes print the JUGYO entry's class and
                    ' teacher.
                    If InLesson2(lNO).DDHH(i, k).intHOPT(1) > 99 - 70 Then
                        i3 = InLesson(lNO).DDHH(i, k).intNum(1)
                        If gintSColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(i3).lngColor)
                        End If
                        stTeach = Trim(Sentaku(i3).strName)
                        ssX = pXX * (i - 1) + pXX * 0.05
                        ssY = pYY * (k - 1) + pYY * 0.05
                        Call PSTRMaker(ssX, ssY, Picture1.Font, Picture1.ForeColor, g, stTeach)

                        ssX = pXX * (i - 1) + pXX * 0.05
                        ssY = pYY * (k - 1) + 0 + fonSZW + pYY * 0.05
                        Call picPrnSentakuT(Picture1, i3, InLesson2(lNO).DDHH(i, k).intJnum(1), 3, lNO, InLesson(lNO).DDHH(i, k).intKnum(1), (ssX), (ssY), g)
                    Else
                        i3 = InLesson(lNO).DDHH(i, k).intNum(1)
                        ssX = pXX * (i - 1) + pXX * 0.05
                        ssY = pYY * (k - 1) + pYY * 0.05

                        ' For a JUGYO entry the class name is on the first line and the teacher
                        ' name fonSZW lower, each in its own colour when the matching colour flag
                        ' is on.
                        stTeach = Trim(Class_Renamed(JUGYO(i3).CRLT.intC).strName)
                        If gintCColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(JUGYO(i3).CRLT.intC).lngColor)
                        End If
                        Call PSTRMaker(ssX, ssY, Picture1.Font, Picture1.ForeColor, g, stTeach)

                        ssX = pXX * (i - 1) + pXX * 0.05
                        ssY = pYY * (k - 1) + 0 + fonSZW
                        stTeach = Trim(Teach(JUGYO(i3).CRLT.intT).strName)
                        If gintTColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(i3).CRLT.intT).lngColor)
                        End If
                        Call PSTRMaker(ssX, ssY, Picture1.Font, Picture1.ForeColor, g, stTeach)
                    End If
                    ' ForeColor goes back to black before the count badge and for the next cell.
                    Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                    ' With gintOPTDBLV 0 a count above 1 is printed small at the top right: Str(3)
                    ' is " 3", so Right("   3", 2) gives " 3". The font is restored afterwards
                    ' because Picture1.Font is reused for the later cells.
                    If K99 > 1 And gintOPTDBLV = 0 Then
                        fonSC = fonSZ
                        ssX = pXX * i - fonSZW
                        ssY = pYY * (k - 1) + fonSZW
                        Picture1.Font = CFontSize((Picture1.Font), CSng(fonSC * 0.6))
                        Call PSTRMaker(ssX, ssY, Picture1.Font, Picture1.ForeColor, g, VB.Right("  " & Str(K99), 2))
                        Picture1.Font = CFontSize((Picture1.Font), CSng(fonSC))
                    End If
                    ' With gintOPTDBLV 1 the cell gets lines on its right and bottom edges and the
                    ' count, or "*" when it is above 9.
                    If K99 > 1 And gintOPTDBLV = 1 Then
                        Call PRFLMaker(g, iX + pX, iY, iX + pX, iY + pY, VB.RGB(0, 0, 0))
                        Call PRFLMaker(g, iX, iY + pY, iX + pX, iY + pY, VB.RGB(0, 0, 0))
                        stTeach = CStr(Val(Trim(CStr(K99))))
                        If K99 > 9 Then stTeach = "*"

                        ssX = pXX * i - fonSZW
                        ssY = pYY * (k - 1) + fonSZW
                        Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                        Call PSTRMaker(ssX, ssY, Picture1.Font, Picture1.ForeColor, g, stTeach)

                    End If

                End If
			Next 
		Next 
		g.Dispose()

	End Sub
	
	''' <summary>
	''' Clears a Picture2 box and fills it with the ClsO image whose index is the box's Tag.
	''' </summary>
	Private Sub Picture2_Paint(ByVal eventSender As System.Object)
		Dim i As Integer
        Dim g As System.Drawing.Graphics
		i = eventSender.Tag 'Get index of control array element that rai


        Call ClsP(eventSender)
        g = System.Drawing.Graphics.FromImage(eventSender.Image)
        Call PRcaMaker(ClsO(i), g, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
        g.Dispose()
	End Sub
	
	''' <summary>
	''' Arms a day-header click when the press is within PicY's width.
	''' </summary>
	Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

        If X >= 0 And X <= PicY.ClientRectangle.Width Then
            iMBDown = 1
        End If
    End Sub
	
	''' <summary>
	''' i is fixed at 2, so Enter commits the text through Text1_Leave and moves focus to Command4;
	''' a double quote is replaced by a single quote and one further key code is remapped.
	''' </summary>
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim i As Integer
        i = 2
		
		If KeyAscii = 13 Then
			
			Call Text1_Leave(_Text1_2, New System.EventArgs())
			KeyAscii = 0
			
			Select Case i
				Case 0
					Combo2.Focus()
				Case 1
					_Text1_2.Focus()
				Case 2
					Command4.Focus()
			End Select
		ElseIf KeyAscii = 34 Then 
			KeyAscii = 39
		ElseIf KeyAscii = -32408 Then 
			KeyAscii = -32410
		End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores _Text1_2 into strZoku2 when it differs, recording an undo step first; with MojFLGL 1
    ''' and gLessonAFLG 1 this lesson's cell in frmLessonA is redrawn.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text1_2.Leave
        Dim I As Integer
        I = 2
        Select Case I
            Case 0
            Case 1
            Case 2
                If Lesson(lNO).strZoku2 <> _Text1_2.Text Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    sItteL((lNO))

                    Lesson(lNO).strZoku2 = _Text1_2.Text
                End If
        End Select
        If MojFLGL = 1 Then
            Dim W As Integer
            W = lNO
            If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
        End If

    End Sub

    ''' <summary>
    ''' Shared KeyPress for the three name boxes: Enter commits through txtName_Leave and moves from
    ''' box 0 to 1 to 2 to Combo1, and double quotes become single quotes.
    ''' </summary>
    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        If KeyAscii = 13 Then
            Call txtName_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0

            Select Case Index
                Case 0
                    _txtName_1.Focus()
                Case 1
                    _txtName_2.Focus()
                Case 2
                    Combo1.Focus()
            End Select
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    ''' <summary>
    ''' Commits the name box given by Tag when its trimmed text differs from the stored name,
    ''' recording an undo step first. A change of the full name can also regenerate the two shorter
    ''' names.
    ''' </summary>
    Private Sub txtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim stTMP As String
        Dim I As Integer
        Select Case eventSender.Tag 'Get index of control array element that r

            Case 0
                If Trim(_txtName_0.Text) <> Trim(Lesson(lNO).strName) Then
                    stTMP = Trim(Lesson(lNO).strName)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteL((lNO))

                    _txtName_0.Text = Trim(_txtName_0.Text)
                    Lesson(lNO).strName = Trim(_txtName_0.Text)

                    '自動的に作成

                    If _txtName_1.Text = "" Or _txtName_1.Text = "新規" Or _txtName_1.Text = stTMP Or _txtName_1.Text = Trim(VB.Left(fsMTrim(stTMP) & "    ", 4)) Then

                        ' Reached only while the short name still looks automatic: empty, "新規",
                        ' the old full name, or the abbreviation the old name would have produced.
                        ' Padding with four spaces lets short names through: a value "数学" from
                        ' fsMTrim becomes "数学    ", Left gives "数学  " and Trim "数学".
                        _txtName_1.Text = Trim(VB.Left(fsMTrim(_txtName_0.Text) & "    ", 4))
                        Lesson(lNO).strName1 = Trim(_txtName_1.Text)

                        ' The narrow name is regenerated only together with the short name, and
                        ' only if it is empty, "新規", or the narrow form of the old name or old
                        ' abbreviation; it becomes the half-width (vbNarrow) form of the new short
                        ' name.
                        If _txtName_2.Text = "" Or _txtName_2.Text = "新規" Or _txtName_2.Text = StrConv(stTMP, vbNarrow) Or _txtName_2.Text = StrConv(Trim(VB.Left(fsMTrim(stTMP) & "    ", 4)), vbNarrow) Then
                            _txtName_2.Text = StrConv(_txtName_1.Text, vbNarrow)
                            Lesson(lNO).strName2 = Trim(_txtName_2.Text)

                        End If

                    End If

                End If


            Case 1
                If Trim(_txtName_1.Text) <> Trim(Lesson(lNO).strName1) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteL((lNO))

                    _txtName_1.Text = Trim(_txtName_1.Text)
                    Lesson(lNO).strName1 = Trim(_txtName_1.Text)


                End If


            Case 2
                If Trim(_txtName_2.Text) <> Trim(Lesson(lNO).strName2) Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call sItteL((lNO))

                    _txtName_2.Text = Trim(_txtName_2.Text)
                    Lesson(lNO).strName2 = Trim(_txtName_2.Text)

                End If

        End Select
        I = lNO
        ' Runs for every Tag, changed or not, whenever gLessonAFLG is 1.
        If gLessonAFLG = 1 Then Call frmLessonA.Picture1_Paint(frmLessonA.Picture1(lNO))
    End Sub
	
    ''' <summary>
    ''' Hour-header click: toggles a whole hour row for this lesson through sKinseiCHGH, provided
    ''' PicJ_MouseDown armed it. A right click does nothing at all; any other release clears iMBDown
    ''' and repaints every window.
    ''' </summary>
    Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim i As Integer
        Dim j As Integer
        If Button = 2 Then Exit Sub
        If Button = 1 Then
            j = 0
            If (y >= 0 And y <= PicJ.Height) And (iMBDown = 1) Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Call sItteL((lNO))
                ' Row from y: with height 300 and 6 hours each row is 50, so y = 120 gives
                ' Int(2.38) + 1 = 3, and y = 0 gives Int(-0.02) + 1 = 0, raised to 1. The y <=
                ' Height test keeps the row at or below gintHour.
                i = Int(((y - 1) / (PicJ.Height / gintHour))) + 1
                If i < 1 Then i = 1
                Call sKinseiCHGH(lNO, i)
            End If

        End If
        iMBDown = 0
        Call sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Day-header counterpart: maps X to a day column the same way and toggles it through
    ''' sKinseiCHGY.
    ''' </summary>
    Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
		Dim i As Integer
		Dim j As Integer
		If Button = 2 Then Exit Sub
		If Button = 1 Then
			j = 0
            If (X >= 0 And X <= PicY.ClientRectangle.Width) And (iMBDown = 1) Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Call sItteL((lNO))
                i = Int(((X - 1) / (PicY.ClientRectangle.Width() / gintDay))) + 1
                If i < 1 Then i = 1

                Call sKinseiCHGY(lNO, i)
            End If
			
		End If
		iMBDown = 0
		Call sfrmPaintALL()
	End Sub
	
	''' <summary>
	''' Toggles prohibition for a whole day column of lesson LL. If any hour in the column is 90,
	''' every hour is restored from gintKihon; otherwise 90 goes to each empty hour and to hours
	''' whose first entry has HOPT 10-13 or 30-33. Example: empty hours 1-3 and hour 4 holding HOPT
	''' 20 become 90, 90, 90 and unchanged.
	''' </summary>
	Private Sub sKinseiCHGY(ByRef LL As Integer, ByRef iD As Integer)
		Dim KLVan As Integer
		Dim i As Integer
        '禁制または授業の全体処理
		
		KLVan = 0
		For i = 1 To gintHour
			If Lesson(LL).iOPT.iNM(iD, i) = 90 Then
				KLVan = 1
				Exit For
			End If
		Next 
		If KLVan = 0 Then
			For i = 1 To gintHour
                ' An empty hour (intNum(0) = 0) is always set; an occupied one only for the listed
                ' HOPT ranges.
                If InLesson(LL).DDHH(iD, i).intNum(0) > 0 Then
                    Select Case InLesson2(LL).DDHH(iD, i).intHOPT(1)
                        Case 10 To 13, 30 To 33
                            Lesson(LL).iOPT.iNM(iD, i) = 90
                    End Select
                Else
                    Lesson(LL).iOPT.iNM(iD, i) = 90
                End If
			Next 
		Else
			' The restore covers the whole column, including hours that were not 90.
			For i = 1 To gintHour
				Lesson(LL).iOPT.iNM(iD, i) = gintKihon.iNM(iD, i)
			Next 
		End If
		
	End Sub
	
    ''' <summary>
    ''' Same toggle for one hour row across all days, used by the hour header.
    ''' </summary>
    Private Sub sKinseiCHGH(ByRef LL As Integer, ByRef iH As Integer)
        Dim KLVan As Integer
        Dim i As Integer

        KLVan = 0
        For i = 1 To gintDay
            If Lesson(LL).iOPT.iNM(i, iH) = 90 Then
                KLVan = 1
                Exit For
            End If
        Next
        If KLVan = 0 Then
            For i = 1 To gintDay
                If InLesson(LL).DDHH(i, iH).intNum(0) > 0 Then
                    Select Case InLesson2(LL).DDHH(i, iH).intHOPT(1)
                        Case 10 To 13, 30 To 33
                            Lesson(LL).iOPT.iNM(i, iH) = 90
                    End Select
                Else
                    Lesson(LL).iOPT.iNM(i, iH) = 90
                End If
            Next
        Else
            For i = 1 To gintDay
                Lesson(LL).iOPT.iNM(i, iH) = gintKihon.iNM(i, iH)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reloads once the form is shown, so the controls and grids reflect the current data.
    ''' </summary>
    Private Sub frmLessonS_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Call frmLessonS_Paint(Me)
    End Sub
End Class
