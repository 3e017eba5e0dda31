' Shows one lesson from the global Lesson array in an MDI child window, with its names, option
' check boxes, school level, room and remark combos, and a day-by-hour grid drawn into Picture1.
' Load fills the controls from Lesson(lNO) and sets sFin; frmLessonS_Paint later reads the lesson
' number back from lblLesson, refreshes every control and redraws the grid and axis pictures.
' Resize recomputes font sizes and repaints only once sFin is True. The buttons step to the next
' or previous lesson, or toggle two display flags that are stored together in Lesson(lNO).iLock.
Option Strict Off
Option Explicit On

Partial Friend Class frmLessonS
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' OLE colour 0 passed to FromOle gives black text.
    ''' </summary>
    Private Const vbBlack As Integer = 0
    ''' <summary>
    ''' 1-based index into Lesson, kept in step with lblLesson.Text, which frmLessonS_Paint reads
    ''' back as the lesson to show.
    ''' </summary>
    Private lNO As Integer
    Private iMBDown As Integer
    Private fonSZ As Single
    Private fonSZW As Single
    ''' <summary>
    ''' Lockflg and JyuFLG are 0/1 flags packed into Lesson(lNO).iLock as Lockflg*10+JyuFLG, e.g.
    ''' Lockflg 1 and JyuFLG 0 give 10, and iLock Mod 10 recovers JyuFLG.
    ''' </summary>
    Private Lockflg As Integer
    Private DwnFlg As Integer
    Private JyuFLG As Integer
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single
    ''' <summary>
    ''' Set to 0 while the school-level option buttons are checked from data, and back to 1
    ''' afterwards.
    ''' </summary>
    Private optGflg As Integer
    ''' <summary>
    ''' True only after Load has finished and outside a frmLessonS_Paint run; frmLessonS_Resize
    ''' returns early while it is False, so no repaint happens before the controls are filled.
    ''' </summary>
    Dim sFin As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form becomes a child of mdi2010 and the parent is shown, so the child has a visible
        ' container.
        Me.MdiParent = mdi2010
        mdi2010.Show()
    End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Close()
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' Toggles JyuFLG, stores it back into iLock and redraws only the grid; the caption "設定へ"
		' marks that JyuFLG is now 1, matching the caption logic in Load and Paint.
		If JyuFLG = 0 Then
			Command2.Text = "設定へ"
			JyuFLG = 1
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			Picture1_Paint()
		Else
			Command2.Text = "手直しへ"
			JyuFLG = 0
			Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
			Picture1_Paint()
		End If
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		
		' Wraps around, so stepping past gintLesson returns to lesson 1.
		lNO = lNO + 1
		If lNO > gintLesson Then
			lNO = 1
		End If
        ' Late-bound search of the other open windows of this form; if one already shows lesson
        ' lNO, it is brought forward and this window closes instead of switching, so no second
        ' window for that lesson is opened from here.
        For Each Form As Object In mdi2010.MdiChildren()
            If Form.Name = "frmLessonS" AndAlso Form IsNot Me Then
                If Val(Form.lblLesson.Text) = lNO Then
                    Form.Show()
                    Form.WindowState = Windows.Forms.FormWindowState.Normal
                    Form.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        ' The label is updated before the repaint because frmLessonS_Paint takes lNO from
        ' lblLesson.Text; the leading space Str adds is ignored by Val.
        lblLesson.Text = Str(lNO)
        frmLessonS_Paint(Me)
    End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		
		' Unlike Command4, the current lesson's iLock is copied onto the previous lesson before
		' switching, so both display flags carry over, e.g. iLock 11 on lesson 3 becomes lesson
		' 2's iLock.
		Dim wkiLock As Integer
		wkiLock = Lesson(lNO).iLock
		
		lNO = lNO - 1
		' Wraps around, so stepping back from lesson 1 goes to lesson gintLesson.
		If lNO <= 0 Then
			lNO = gintLesson
		End If
        ' From here on, any failing statement, including inside the loop, is skipped.
        On Error Resume Next
        Lesson(lNO).iLock = wkiLock
        For Each Form As Object In mdi2010.MdiChildren()
            If Form.Name = "frmLessonS" AndAlso Form IsNot Me Then
                If Val(Form.lblLesson.Text) = lNO Then
                    Form.Show()
                    Form.WindowState = Windows.Forms.FormWindowState.Normal
                    Form.BringToFront()
                    Me.Close()
                    Exit Sub
                End If
            End If
        Next
        lblLesson.Text = Str(lNO)
        frmLessonS_Paint(Me)
    End Sub
	
	Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click
		' Toggles Lockflg and shows or hides the upper group of controls; the repaint that follows
		' applies the same visibility again from Lockflg.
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
        frmLessonS_Paint(Me)
    End Sub
	
	Public Sub frmLessonS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
		' Val returns 0 for non-numeric text, so a label that isn't a number also closes the
		' window.
		lNO = Val(lblLesson.Text)
		If lNO = 0 Or lNO > gintLesson Then
			Me.Close()
		End If
	End Sub

	Private Sub frmLessonS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Disabled while the controls are filled; frmLessonS_Resize returns while Me.Enabled is
		' False.
		Me.Enabled = False 
		gintUpdateFlg = 1
		lNO = gintLNO
		
		lblLesson.Text = Str(lNO)
		iMBDown = 0
		
		' With gintOBIFLG above 0, Check2 gets another caption and Check3 and Check4 are hidden.
		If gintOBIFLG > 0 Then
			Check2.Text = "帯で指定された間隔より短い間隔でも配置"
			Check3.Visible = False
			Check4.Visible = False
		Else
			Check2.Text = "１日に２度授業しない指定でも1日２時限まで配置(２時限可)"
            Check3.Visible = True
            Check4.Visible = True
        End If

		' A lngColor of 0 gives black name text but is treated as having no colour for Picture3,
		' which falls back to the fixed OLE value.
		If gintLColorFlg > 0 Then
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			If Lesson(lNO).lngColor = 0 Then
				Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
			Else
				Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
			End If
		Else
			_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
			_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
			_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
			Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		End If
		
		_txtName_0.Text = Trim(Lesson(lNO).strName)
		_txtName_1.Text = Trim(Lesson(lNO).strName1)
		_txtName_2.Text = Trim(Lesson(lNO).strName2)
		' Only the ones digit of iLock is read back; Lockflg keeps its default of 0 on a new form,
		' so the upper controls start visible.
		JyuFLG = Lesson(lNO).iLock Mod 10
		
		optGflg = 0
		
		' The axis pictures are sized to Picture1 so their rows and columns line up with the grid.
		PicJ.Height = Picture1.Height
		PicY.Width = Picture1.Width
		Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
		
		
		_Text1_2.Text = Trim(Lesson(lNO).strZoku2)
		' Integer fields convert implicitly to CheckState: 0 unchecked, 1 checked, 2
		' indeterminate.
		Check1.CheckState = Lesson(lNO).intNOCount
		Check2.CheckState = Lesson(lNO).int2PerDay
		Check3.CheckState = Lesson(lNO).int2DayRun
		Check4.CheckState = Lesson(lNO).int2NoAFTN
		
		' strsCHOOL is checked position by position in order. The first match sets the level, and
		' anything unmatched falls to 他. 高専 is 高 at position 4, written "高" or "高専".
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
		
		' Takes the smaller of a width-based and a height-based size, e.g. width 400 and gintDay 5
		' give 14.29, height 300 and gintHour 6 give 14.87, so fonSZ is 14.29 and fonSZW is 15.29.
		fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
		If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
			fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
		End If
		fonSZW = fonSZ + 1
		
		' Without gintJyugyo or gintSJyugyo, the JyuFLG mode can't be entered and JyuFLG is forced
		' to 0 on screen only; iLock is not rewritten.
		If gintJyugyo > 0 Or gintSJyugyo > 0 Then
			Command2.Enabled = True
		Else
			Command2.Enabled = False
			JyuFLG = 0
		End If
		
		If JyuFLG = 1 Then
			Command2.Text = "設定へ"
		Else
			Command2.Text = "手直しへ"
		End If
		
		
		'*** 画面の上部表示／不表示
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
		
		
		'*** 教室
		Dim i As Integer
		' "普通教室" sits at index 0 and room i is inserted at index i, so the combo index equals the
		' room number and intRoom must lie between 0 and gintRoom. The list is filled only here,
		' and frmLessonS_Paint only sets SelectedIndex.
		If gintRoom > 0 Then 
			Combo1.Enabled = False
			Combo1.Items.Add("普通教室")
			For i = 1 To gintRoom
				Combo1.Items.Insert(i, Trim(Room(i).strName))
			Next 
			Combo1.SelectedIndex = Lesson(lNO).intRoom
		Else
			Combo1.Items.Add("＊")
			Combo1.Enabled = False
		End If
		
		optGflg = 1
		
		'*** 所見
		
		sComb2Set(Combo2, Lesson(lNO).strZoku1)


        ' Once enabled and flagged as finished, OnResize raises Resize, which now passes both
        ' guards and calls frmLessonS_Paint for the first full draw.
        Me.Enabled = True
        sFin = True

        OnResize(New EventArgs)

    End Sub
	
	''' <summary>
	''' A full refresh from Lesson data rather than a Paint event handler; it is called by the
	''' buttons, Resize and Shown, and takes the lesson number from lblLesson.
	''' </summary>
	Public Sub frmLessonS_Paint(ByVal eventSender As System.Object)
        sFin = False
        ' Any failing step of the refresh is skipped and the rest still runs; the error state is
        ' cleared at the end.
        On Error Resume Next
		lNO = Val(lblLesson.Text)
		' Closes the window when the label holds 0 or a number above gintLesson.
		If lNO = 0 Or lNO > gintLesson Then
			Me.Close()
		Else
			If gintOBIFLG > 0 Then
				Check2.Text = "帯で指定された間隔より短い間隔でも配置"
				Check3.Visible = False
				Check4.Visible = False
			Else
				Check2.Text = "１日に２度授業しない指定でも1日２時限まで配置(２時限可)"
				Check3.Visible = True
				Check4.Visible = True
			End If
			
			If gintLColorFlg > 0 Then
				_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
				_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
				_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
				If Lesson(lNO).lngColor = 0 Then
					Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
				Else
					Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(Lesson(lNO).lngColor)
				End If
			Else
				_txtName_0.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
				_txtName_1.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
				_txtName_2.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
				Picture3.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
			End If
			
			_txtName_0.Text = Trim(Lesson(lNO).strName)
			_txtName_1.Text = Trim(Lesson(lNO).strName1)
			_txtName_2.Text = Trim(Lesson(lNO).strName2)
			Check1.CheckState = Lesson(lNO).intNOCount
			Check2.CheckState = Lesson(lNO).int2PerDay
			Check3.CheckState = Lesson(lNO).int2DayRun
			Check4.CheckState = Lesson(lNO).int2NoAFTN
			JyuFLG = Lesson(lNO).iLock Mod 10
			Me.Text = "科目の詳細（" & Trim(Lesson(lNO).strName) & ")"
			_Text1_2.Text = Trim(Lesson(lNO).strZoku2)
			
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
				JyuFLG = 0
			End If
			
			If JyuFLG = 1 Then
				Command2.Text = "設定へ"
			Else
				Command2.Text = "手直しへ"
			End If
			
			'*** 画面の上部表示／不表示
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
			
			'*** 教室
			If gintRoom > 0 Then 
				' Uses the list built in Load; with no rooms the combo keeps its single "＊" entry.
				Combo1.SelectedIndex = Lesson(lNO).intRoom
			Else 
			End If
			
			'*** 所見
			sComb2Set(Combo2, Lesson(lNO).strZoku1)
			
            ' Grid first, then PicY and PicJ are passed to their own drawing routines.
            Picture1_Paint()
            PictY_Paint(PicY)
            PictJ_Paint(PicJ)

            sFin = True
			
			Err.Clear()
			On Error GoTo 0
		End If

    End Sub

	Private Sub frmLessonS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized _
            Or Me.Enabled = False Then
            Exit Sub
        End If

        ' Same font formula as Load; Picture1_Paint, reached through frmLessonS_Paint, then
        ' overwrites fonSZ and fonSZW from the row height.
        fonSZ = (15 * Picture1.Width) / 20 / 4.2 / gintDay
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
            fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
        End If
        fonSZW = fonSZ + 1

        Call frmLessonS_Paint(Me)

    End Sub


    Public Sub Picture1_Paint()


        pX = Picture1.Width / gintDay * 0.96
        pXX = Picture1.Width / gintDay
        pY = Picture1.Height / gintHour * 0.92
        pYY = Picture1.Height / gintHour

        fonSZ = pY / 2 / 1.333
        fonSZW = pY / 2
        ' Drawing goes into Picture1.Image through a Graphics object, so Picture1 must hold an
        ' image.
        Call ClsP(Picture1)

        '*** 授業を表示する
        Dim i, j, k As Short
        Dim wkNo As Integer

        Dim x, y As Single
        Dim S As Object
        Dim ClsG As Graphics
        ClsG = Graphics.FromImage(Picture1.Image)
        ClsG.InterpolationMode = Drawing2D.InterpolationMode.Low

        Picture1.Font = CFontSize(Picture1.Font, fonSZ)
        Dim Wstr3, wStr As String
        For i = 1 To gintDay
            For k = 1 To gintHour
                ' The cell code from iNM selects the ClsO entry; codes 90 and 99 are mapped to 33
                ' and 49 first.
                j = Lesson(lNO).iOPT.iNM(i, k)
                Select Case j
                    Case 90 : j = 33
                    Case 99 : j = 49
                End Select
                ' In JyuFLG mode, a code from InLesson2 overrides j: the tens digit picks the
                ' option kind, a ones digit of 0 gives one index and 1–3 another, e.g. 21 gives
                ' 62. Codes 0–3 and codes not listed keep j.
                If JyuFLG = 1 Then
                    '*** 予定済授業以外
                    Select Case InLesson2(lNO).DDHH(i, k).intHOPT(1)
                        Case 0, 1, 2, 3
                            '**** 表示オプションなし
                        Case 10
                            '**** 磁石オプション
                            j = 2
                        Case 11, 12, 13
                            '**** 磁石オプション
                            j = 58
                        Case 20
                            '**** 近接オプション
                            j = 6
                        Case 21, 22, 23
                            '**** 近接オプション
                            j = 62
                        Case 30
                            '**** 同期オプション
                            j = 3
                        Case 31, 32, 33
                            '**** 同期オプション
                            j = 59
                        Case 40
                            '**** 非同期オプション
                            j = 4
                        Case 41, 42, 43
                            '**** 非同期オプション
                            j = 60
                        Case 90 : j = 33
                        Case 99 : j = 49
                    End Select
                End If


                ' The cell background for day i and hour k is drawn at (pXX*(i-1), pYY*(k-1)) with
                ' size pX by pY.
                PRcaMaker(ClsO(j), ClsG, pXX * (i - 1), pYY * (k - 1), pX, pY)
                If JyuFLG = 1 Then
                    ' Codes above 29 show a Sentaku name on the first line and picPrnSentakuT
                    ' output on the second. Other codes show the class name, then the teacher name
                    ' fonSZW lower, each coloured when its colour flag is set.
                    If (InLesson2(lNO).DDHH(i, k).intHOPT(1) > 29) Then
                        wkNo = InLesson(lNO).DDHH(i, k).intNum(1)
                        Wstr3 = Trim(Sentaku(wkNo).strName)
                        x = pXX * (i - 1)
                        y = pYY * (k - 1)
                        Call PSTRMaker(x, y, Picture1.Font, Picture1.ForeColor, ClsG, Wstr3)
                        x = pXX * (i - 1)
                        y = pYY * (k - 1) + fonSZW
                        picPrnSentakuT(Picture1, wkNo, InLesson2(lNO).DDHH(i, k).intJnum(1), 3, lNO, x, y, ClsG)
                    Else
                        wkNo = InLesson(lNO).DDHH(i, k).intNum(1)
                        x = pXX * (i - 1)
                        y = pYY * (k - 1)
                        Wstr3 = Trim(Class_Renamed(JUGYO(wkNo).CRLT.intC).strName)
                        If gintCColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(JUGYO(wkNo).CRLT.intC).lngColor)
                        End If
                        PSTRMaker(x, y, Picture1.Font, Picture1.ForeColor, ClsG, Wstr3)


                        x = pXX * (i - 1)
                        y = pYY * (k - 1) + fonSZW

                        Wstr3 = Trim(Teach(JUGYO(wkNo).CRLT.intT).strName)
                        If gintTColorFlg = 0 Then
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(JUGYO(wkNo).CRLT.intT).lngColor)
                        End If
                        PSTRMaker(x, y, Picture1.Font, Picture1.ForeColor, ClsG, Wstr3)
                    End If
                    ' Reset to black so the count below, and the next cell, don't inherit a class
                    ' or teacher colour.
                    Picture1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)

                    ' A count above 1 is printed near the cell's top-right corner at 60% size,
                    ' padded to two characters, e.g. Str(3) = " 3" becomes " 3". The original size
                    ' S is restored afterwards.
                    If InLesson(lNO).DDHH(i, k).intNum(0) > 1 Then
                        S = Picture1.Font.SizeInPoints
                        x = pXX * i - fonSZW
                        y = pYY * (k - 1)
                        Picture1.Font = NFontSize(Picture1.Font, (S * 0.6))
                        PSTRMaker(x, y, Picture1.Font, Picture1.ForeColor, ClsG, Strings.Right("  " & Str(InLesson(lNO).DDHH(i, k).intNum(0)), 2))
                        Picture1.Font = NFontSize(Picture1.Font, S)
                    End If
                End If
            Next
        Next
        ' Releases the Graphics object created from Picture1.Image for this pass.
        ClsG.Dispose()

    End Sub

    Private Sub frmLessonS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Base size 419×357 divided by GSngSysFntHRatio, e.g. a ratio of 1 keeps 419×357; the size
        ' change raises Resize, and the explicit call repaints as well.
        Me.Size = New Size(419 / GSngSysFntHRatio, 357 / GSngSysFntHRatio)
        frmLessonS_Paint(Me)
    End Sub
End Class
