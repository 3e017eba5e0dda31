Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Teacher sort dialog, twin of frmCSort: the teachers are reordered in wkTeach and written back
''' to Teach only on 終了. The caller renumbers the lessons with ReNumTeach.
''' </summary>
Friend Class frmTSort
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Close mode read by frmTSort_FormClosing: 1 writes the new order back to Teach, 2 discards
	''' it. It starts at 2, so closing the window any way other than 終了 counts as a cancel.
	''' </summary>
	Private closetype As Integer = 2
	''' <summary>
	''' Width in twips (15 per pixel). It first holds the main window's width less 300, later the
	''' final dialog width, and columns and the page button are placed against it.
	''' </summary>
	Private WidthMax As Integer
	Private PageNow As Integer
	Private PageLow As Integer
	Private PageMax As Integer
	''' <summary>
	''' Teachers per page: 20 rows times the columns that fit across WidthMax.
	''' </summary>
	Private PagePer As Integer
	Public chkSenPrn3() As System.Windows.Forms.CheckBox
	Public txtSenPrin() As System.Windows.Forms.TextBox
	''' <summary>
	''' The teacher's own colour is used only when teacher colours are on and the number is within
	''' the teacher count; otherwise the text is black.
	''' </summary>
	Private Sub sTColorSet(ByVal prnOBJ As System.Windows.Forms.CheckBox, ByVal TT As Integer)
		If gintTColorFlg = 1 And TT <= gintTeach Then
			prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Teach(TT).lngColor)
		Else
			prnOBJ.ForeColor = System.Drawing.Color.Black
		End If
	End Sub
	''' <summary>
	''' Moves the teacher at position iTD to the number typed in its box, shifting the teachers in
	''' between by one. Example with five teachers, moving 4 to 2: positions 2 and 3 become 3 and 4,
	''' teacher 4 takes 2, and the rebuild below gives wkTeach(2) = old 4, wkTeach(3) = old 2,
	''' wkTeach(4) = old 3.
	''' </summary>
	Private Sub gintPrnOptSENR(ByVal iTD As Integer)
		Dim wBDN, wTDN As Integer
		Dim wSDN As Integer
		
		' Moving toward the top: entries from the new position up to just before the old one each
		' slide one place down the list.
		If gintPrnOptSen(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			wTDN = CInt(Val(txtSenPrin(iTD).Text))
			wBDN = gintPrnOptSen(iTD).iJUN
			For wSDN = 1 To gintTeach
				If gintPrnOptSen(wSDN).FLG = 1 Then
					If gintPrnOptSen(wSDN).iJUN >= wTDN And gintPrnOptSen(wSDN).iJUN < wBDN Then
						gintPrnOptSen(wSDN).iJUN = gintPrnOptSen(wSDN).iJUN + 1
						txtSenPrin(wSDN).Text = Trim(Str(gintPrnOptSen(wSDN).iJUN))
					End If
				End If
			Next 
			gintPrnOptSen(iTD).iJUN = wTDN
		ElseIf gintPrnOptSen(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then 
			wBDN = gintPrnOptSen(iTD).iJUN
			wTDN = CInt(Val(txtSenPrin(iTD).Text))
			For wSDN = 1 To gintTeach
				If gintPrnOptSen(wSDN).FLG = 1 Then
					If gintPrnOptSen(wSDN).iJUN > wBDN And gintPrnOptSen(wSDN).iJUN <= wTDN Then
						gintPrnOptSen(wSDN).iJUN = gintPrnOptSen(wSDN).iJUN - 1
						txtSenPrin(wSDN).Text = Trim(Str(gintPrnOptSen(wSDN).iJUN))
					End If
				End If
			Next 
			gintPrnOptSen(iTD).iJUN = wTDN
		End If
		' wkTeach2 is the order before this move, so each teacher is copied to its new slot. iJUN
		' must hold every number from 1 to gintTeach exactly once for wkTeach to be filled
		' completely.
		For wSDN = 1 To gintTeach
			wkTeach(CInt(gintPrnOptSen(wSDN).iJUN)) = wkTeach2(wSDN).Clones
		Next 
		' The new order becomes the baseline for the next move, and positions return to 1..n, so
		' after the repaint each box again shows its row number.
		For wSDN = 1 To gintTeach
			wkTeach2(wSDN) = wkTeach(wSDN).Clones
			gintPrnOptSen(wSDN).iJUN = wSDN
		Next 
		frmTSort_Paint(Me)
	End Sub
	
	''' <summary>
	''' The check boxes act as buttons. The selected option moves the teacher to the top, up one,
	''' down one or to the bottom, through the same path as typing a number. Up from 1 gives 0,
	''' which the leave handler raises to 1; down from the last gives gintTeach+1, which it lowers
	''' to the last.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
		' Setting CheckState back below raises this event again, and the static flag makes that
		' nested call return at once.
		Static EnterFlg As Boolean
		
		If EnterFlg Then Exit Sub
		EnterFlg = True
		If _Option1_0.Checked = True Then
			txtSenPrin(Index).Text = "1"
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_1.Checked = True Then 
			txtSenPrin(Index).Text = Str(CShort(txtSenPrin(Index).Text) - 1)
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_2.Checked = True Then 
			txtSenPrin(Index).Text = Str(CShort(txtSenPrin(Index).Text) + 1)
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		ElseIf _Option1_3.Checked = True Then 
			txtSenPrin(Index).Text = Str(gintTeach)
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		End If
		chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Indeterminate
		EnterFlg = False
    End Sub
	
	''' <summary>
	''' Index comes from the button's Tag: 0 is 終了, 1 is cancel, and 4 turns the page.
	''' </summary>
	Private Sub comSenPrn3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
		Dim iCNT, fCNT, TCNT As Integer
		
		Select Case Index
			'終了ボタン
			Case 0
				closetype = 1
				Me.Close()
			'キャンセル ボタン
			Case 1
				closetype = 2
				Me.Close()
			'２０を超える場合
			Case 4
				' Hides the current page, advances (wrapping to page 1 after PageMax) and shows
				' the new page. Example: with PagePer 80 and 90 teachers, page 2 is teachers 81 to
				' 90, and the Exit For stops at 91.
				fCNT = (PageNow - 1) * PagePer + 1
				TCNT = PageNow * PagePer
				For iCNT = fCNT To TCNT
					If iCNT > gintTeach Then Exit For
					chkSenPrn3(iCNT).Visible = False
					txtSenPrin(iCNT).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				fCNT = (PageNow - 1) * PagePer + 1
				TCNT = PageNow * PagePer
				For iCNT = fCNT To TCNT
					If iCNT > gintTeach Then Exit For
					chkSenPrn3(iCNT).Visible = True
					txtSenPrin(iCNT).Visible = True
				Next 
		End Select
		
	End Sub
	
	Private Sub frmTSort_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim iCNT2 As Integer
		
		' Slots run from 0 to gintTeach+1. Teachers are indexed from 1, and slot 0 is copied as
		' well.
		ReDim Preserve gintPrnOptSen(gintTeach + 1)
		ReDim Preserve wkTeach(gintTeach + 1)
		ReDim Preserve wkTeach2(gintTeach + 1)
		Me.SuspendLayout()
		' Removing each handler before adding it keeps one handler per button when Load runs again
		' on the same form object.
		RemoveHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click
		On Error Resume Next
		Call CntMake.CheckBoxARM(chkSenPrn3, gintTeach)
		Call CntMake.TextBoxARM(txtSenPrin, gintTeach)
		
		' Sizes are computed in twips and divided by 15 to give pixels; GSngSysFntHRatio scales
		' them for the system font.
		Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
		WidthMax = 15 * Me.Width
		gintPrnTjunMax = gintTeach
		For iCNT2 = 0 To gintTeach
			wkTeach(iCNT2) = Teach(iCNT2).Clones '２重設定対策
			wkTeach2(iCNT2) = Teach(iCNT2).Clones
			gintPrnOptSen(iCNT2).iJUN = iCNT2
		Next 
		If gintTeach > 20 Then
			' Allows one 1700-twip column per 20 teachers, plus margins.
			Me.Width = ((Int(gintTeach / 20) + 1) * 1700 + 1268) / 15 / GSngSysFntHRatio
			Me.Height = 8600 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 6868 / 15 / GSngSysFntHRatio
			Me.Height = 5800 / 15 / GSngSysFntHRatio
		End If
		
		'２０項目以上の場合
		If 15 * Me.Width >= WidthMax Then
			Me.Width = (Int((WidthMax - 1668) / 1300) * 1300 + 1668) / 15 / GSngSysFntHRatio
			PageMax = Int((gintTeach - 1) / PagePer) + 1
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		
		If 15 * Me.Width < 7460 / GSngSysFntHRatio Then
			Me.Width = 7460 / 15 / GSngSysFntHRatio
		End If
		
		WidthMax = 15 * Me.Width
		' Counts the columns that fit across the final width. Example: WidthMax 7455 gives
		' Int(5855/1700)+1 = 4 columns, so PagePer is 80.
		PageLow = Int((WidthMax - 1600) / 1700) + 1
		PagePer = PageLow * 20
		'１ページ当たりの表示最大数
		
		PageMax = Int((gintTeach - 1) / PagePer) + 1
		PageNow = 1
		If PageMax > 1 Then
			_comSenPrn3_4.Visible = True
			_comSenPrn3_4.Enabled = True
			_comSenPrn3_4.Left = (WidthMax - 200 - 15 * _comSenPrn3_4.Width) / 15
		Else
			_comSenPrn3_4.Visible = False
			_comSenPrn3_4.Enabled = False
		End If
		
		'指定最低幅を設定
		If 15 * Me.Width < 8300 / GSngSysFntHRatio Then
			Me.Width = 8300 / 15 / GSngSysFntHRatio
		End If
		
		Dim iCNT As Integer
		
		For iCNT = 1 To gintTeach
			
			'色変更
			
			Call sTColorSet(chkSenPrn3(iCNT), iCNT)
			
			' Row and column within the page: teacher 23 with PagePer 80 is row 2, column 1. Its
			' top is 3*280+900 = 1740 twips and its left is 2*1700-1000 = 2400 twips before
			' scaling, and the number box sits just left of its check box.
			chkSenPrn3(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Left = ((Int(((iCNT - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Text = Trim(VB.Left(wkTeach(iCNT).strName, 12))
			chkSenPrn3(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(iCNT).TabIndex = iCNT
			chkSenPrn3(iCNT).Width = 87
			chkSenPrn3(iCNT).Height = 16
			' Indeterminate is the resting state, so any click changes it and fires the move
			' handler.
			chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Indeterminate
			RemoveHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			If Len(Trim(wkTeach(iCNT).strName)) >= 6 Then
				' Names of six or more characters start from two points below element 0's font,
				' and names of nine or more lose another 1.5. Because each pass starts from
				' element 0, repeated layout passes do not keep shrinking the same box.
				chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
				If Len(Trim(wkTeach(iCNT).strName)) >= 9 Then
					chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 1.5)
				End If
			End If
			
			txtSenPrin(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			txtSenPrin(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			txtSenPrin(iCNT).TabIndex = iCNT
			txtSenPrin(iCNT).Height = 16
			txtSenPrin(iCNT).Width = 22 / GSngSysFntHRatio
			txtSenPrin(iCNT).Left = chkSenPrn3(iCNT).Left - txtSenPrin(iCNT).Width
			
			txtSenPrin(iCNT).Text = Trim(Str(gintPrnOptSen(iCNT).iJUN))
			RemoveHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			gintPrnOptSen(iCNT).FLG = 1
		Next 
		
		Me.Controls.AddRange(chkSenPrn3)
		Me.Controls.AddRange(txtSenPrin)
		For iCNT2 = 1 To gintTeach
			' The number boxes are raised so the check boxes beside them do not cover them.
			txtSenPrin(iCNT2).BringToFront()
		Next 
		Me.Enabled = True
		Me.ResumeLayout(False)
	End Sub
	''' <summary>
	''' Redraws every box after a move: labels and colours follow the reordered wkTeach, and the
	''' number boxes show the reset positions 1 to n.
	''' </summary>
	Private Sub frmTSort_Paint(ByVal eventSender As System.Object)
		Dim iCNT As Integer
		
		PageMax = Int((Int(gintTeach / 20) * 1300 + 1600) / (15 * Me.Width) + 1)
		If PageMax > 1 Then
			_comSenPrn3_4.Visible = True
			_comSenPrn3_4.Enabled = True
			_comSenPrn3_4.Left = ((WidthMax - 200) - 15 * _comSenPrn3_4.Width) / 15
		Else
			_comSenPrn3_4.Visible = False
			_comSenPrn3_4.Enabled = False
		End If
		
		For iCNT = 1 To gintTeach
			
			'色変更
			
			Call sTColorSet(chkSenPrn3(iCNT), wkTeach(iCNT).intNum)
			
			chkSenPrn3(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Left = ((Int(((iCNT - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Text = Trim(VB.Left(wkTeach(iCNT).strName, 12))
			chkSenPrn3(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(iCNT).TabIndex = iCNT
			chkSenPrn3(iCNT).Height = 16 / GSngSysFntHRatio
			chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Indeterminate
			
			If Len(Trim(wkTeach(iCNT).strName)) >= 6 Then
				chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
				If Len(Trim(wkTeach(iCNT).strName)) >= 9 Then
					chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 1.5)
				End If
			End If
			
			txtSenPrin(iCNT).Top = chkSenPrn3(iCNT).Top
			txtSenPrin(iCNT).Left = chkSenPrn3(iCNT).Left - txtSenPrin(iCNT).Width
			txtSenPrin(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			txtSenPrin(iCNT).TabIndex = iCNT
			txtSenPrin(iCNT).Height = 16 / GSngSysFntHRatio
			txtSenPrin(iCNT).Text = Trim(Str(gintPrnOptSen(iCNT).iJUN))
			gintPrnOptSen(iCNT).FLG = 1
		Next 
	End Sub
	
	Private Sub frmTSort_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim i As Integer
		Dim iCNT As Integer
		
		' The check states are read here, while the boxes still exist; FormClosed disposes them.
		For iCNT = 1 To gintTeach
			If chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
				gintPrnOptSen(iCNT).FLG = 1
			Else
				gintPrnOptSen(iCNT).FLG = 0
			End If
		Next 
		'キャンセルボタン
		If closetype = 2 Then
			
            'YESボタン
		Else
			' The undo record from sItteT is taken while Teach still holds the old order, before
			' the copy below overwrites it.
			TesuCNT += 1
			ItteCount += 1
			gintUpdateFlg = 1
			Call sItteT(0)
			ItteCountMAX = ItteCount
			
			' Slot 0 is copied as well, matching the copies made in Load.
			For i = 0 To gintTeach
				Teach(i) = wkTeach(i).Clones
			Next 
		End If
	End Sub
	
	''' <summary>
	''' The static flag stops a nested Enter during Text_Sel from running the selection twice.
	''' </summary>
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static EnterFlg As Boolean
		
		If EnterFlg Then Exit Sub
		EnterFlg = True
		Text_Sel(txtSenPrin(Index))
		EnterFlg = False
		Application.DoEvents()
	End Sub
	
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		
		' Enter commits the number and moves focus to 終了. Esc first puts back the current
		' position, so its commit is a move to the same place. KeyAscii 0 marks the key as handled
		' so no character is typed.
		If KeyAscii = 13 Then
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn3_0.Focus()
		ElseIf KeyAscii = 27 Then 
			txtSenPrin(Index).Text = Trim(Str(gintPrnOptSen(Index).iJUN))
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn3_0.Focus()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static EnterFlg As Boolean
		
		
		If EnterFlg Then Exit Sub
		EnterFlg = True
		' Turns full-width digits to half-width so Val can read them. For example, "１２" becomes
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
		' An empty or too large number becomes the last position (gintPrnTjunMax was set to
		' gintTeach in Load), and zero or a negative number becomes 1.
		If txtSenPrin(Index).Text = "" Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) > gintTeach Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) <= 0 Then txtSenPrin(Index).Text = "1"
		' The move is committed on every Leave, including the calls made from the check boxes and
		' from the Enter and Esc keys.
		Call gintPrnOptSENR(Index)
		EnterFlg = False
		Application.DoEvents()
	End Sub
	
	Private Sub frmTSort_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The per-teacher boxes made for this session are disposed once the form has closed.
        Array.ForEach(Me.chkSenPrn3, Sub(cBX) cBX.Dispose())
        Array.ForEach(Me.txtSenPrin, Sub(tBX) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
