' Lets the user reorder the global Class_Renamed list in two ways: by typing a new position beside
' each name, or by clicking a name while one of four move options is selected. Load copies the
' list into two work arrays, wkClass and wkClass2. It then builds a checkbox and a position text
' box for each item and lays them out in 20-row columns split into pages. Each accepted entry
' passes through txtSenPrin_Leave to gintPrnOptSENR, which moves the item, rebuilds both work
' arrays and redraws through frmCSort_Paint. Closing with closetype 1 copies wkClass back to
' Class_Renamed, while closetype 2, the starting value, discards the work.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmCSort
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 commits on close and 2 discards; because it starts at 2, closing from the title bar acts
	''' like cancel.
	''' </summary>
	Private closetype As Integer = 2
	''' <summary>
	''' Width in units of 15 per pixel: first the upper limit taken from mdi2019, later the final
	''' form width.
	''' </summary>
	Private WidthMax As Integer
	Private PageNow As Integer
	Private PageLow As Integer
	Private PageMax As Integer
	''' <summary>
	''' Items per page, which is PageLow columns of 20 rows each.
	''' </summary>
	Private PagePer As Integer
	Public chkSenPrn3() As System.Windows.Forms.CheckBox
	Public txtSenPrin() As System.Windows.Forms.TextBox
	''' <summary>
	''' Moves item iTD from its position iJUN to the number in its text box and shifts the flagged
	''' items in between by one. Example with 5 items, moving 4 to 2: the items at 2 and 3 become 3
	''' and 4, item 4 becomes 2, and the rebuild gives the order 1,4,2,3,5. Afterwards wkClass2
	''' matches wkClass and each iJUN is reset to its index, so every later move starts from
	''' identity.
	''' </summary>
	Private Sub gintPrnOptSENR(ByVal iTD As Integer)
		Dim wBDN, wTDN As Integer
		Dim wSDN As Integer
		
		If gintPrnOptSen(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
			wTDN = CInt(Val(txtSenPrin(iTD).Text))
			wBDN = gintPrnOptSen(iTD).iJUN
			' Moving up: the items from the new position up to, but not including, the old one
			' each slide down a slot.
			For wSDN = 1 To gintClass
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
			' Moving down: the items after the old position up to the new one each slide up a
			' slot.
			For wSDN = 1 To gintClass
				If gintPrnOptSen(wSDN).FLG = 1 Then
					If gintPrnOptSen(wSDN).iJUN > wBDN And gintPrnOptSen(wSDN).iJUN <= wTDN Then
						gintPrnOptSen(wSDN).iJUN = gintPrnOptSen(wSDN).iJUN - 1
						txtSenPrin(wSDN).Text = Trim(Str(gintPrnOptSen(wSDN).iJUN))
					End If
				End If
			Next 
			gintPrnOptSen(iTD).iJUN = wTDN
		End If
		' Places each slot's item at its new position; wkClass2 still holds the order before this
		' move, so it must be read before the copy back below.
		For wSDN = 1 To gintClass
			wkClass(CInt(gintPrnOptSen(wSDN).iJUN)) = wkClass2(wSDN).Clones
		Next 
		For wSDN = 1 To gintClass
			wkClass2(wSDN) = wkClass(wSDN).Clones
			gintPrnOptSen(wSDN).iJUN = wSDN
		Next 
		' Redraws all labels and resets every text box to its slot number.
		frmCSort_Paint(Me)
	End Sub
	
	''' <summary>
	''' Applies the selected option to the clicked item: option 0 sends it first, 1 up one, 2 down
	''' one, 3 last. Out-of-range results such as 0 or gintClass+1 are clamped by txtSenPrin_Leave.
	''' </summary>
	Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
		' The guard matters because setting CheckState here and in the redraw raises this event
		' again.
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
			txtSenPrin(Index).Text = Str(gintClass)
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
		End If
		' Returns the box to Indeterminate, the state that Load and Paint give every box.
		chkSenPrn3(Index).CheckState = System.Windows.Forms.CheckState.Indeterminate
		EnterFlg = False
    End Sub
	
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
				' Hides the current page's range (page 1 with PagePer 80 is items 1 to 80), then
				' shows the next page, wrapping from the last page back to 1; both loops stop at
				' gintClass.
				fCNT = (PageNow - 1) * PagePer + 1
				TCNT = PageNow * PagePer
				For iCNT = fCNT To TCNT
					If iCNT > gintClass Then Exit For
					chkSenPrn3(iCNT).Visible = False
					txtSenPrin(iCNT).Visible = False
				Next 
				PageNow = PageNow + 1
				If PageMax < PageNow Then PageNow = 1
				fCNT = (PageNow - 1) * PagePer + 1
				TCNT = PageNow * PagePer
				For iCNT = fCNT To TCNT
					If iCNT > gintClass Then Exit For
					chkSenPrn3(iCNT).Visible = True
					txtSenPrin(iCNT).Visible = True
				Next 
		End Select
		
	End Sub
	
	Private Sub frmCSort_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim iCNT2 As Integer
		
		' The arrays get indices 0 to gintClass+1; index 0 is copied below but is not laid out.
		ReDim Preserve gintPrnOptSen(gintClass + 1)
		ReDim Preserve wkClass(gintClass + 1)
		ReDim Preserve wkClass2(gintClass + 1)
		Me.SuspendLayout()
		' Removing before adding keeps a handler from being attached twice.
		RemoveHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		RemoveHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_0.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_1.Click, AddressOf comSenPrn3_Click
		AddHandler _comSenPrn3_4.Click, AddressOf comSenPrn3_Click
		' From here on, errors raised in Load are skipped and execution continues with the next
		' statement.
		On Error Resume Next
		Call CntMake.CheckBoxARM(chkSenPrn3, gintClass)
		Call CntMake.TextBoxARM(txtSenPrin, gintClass)
		
		' Sizes are computed in units 15 times a pixel and then divided by 15; GSngSysFntHRatio
		' scales them for the system font.
		Me.Width = (15 * mdi2019.Width - 300 / GSngSysFntHRatio) / 15
		WidthMax = 15 * Me.Width
		gintPrnTjunMax = gintClass
		' Both work arrays start as copies of the list, and every position equals its index.
		For iCNT2 = 0 To gintClass
			wkClass(iCNT2) = Class_Renamed(iCNT2).Clones '２重設定対策
			wkClass2(iCNT2) = Class_Renamed(iCNT2).Clones
			gintPrnOptSen(iCNT2).iJUN = iCNT2
		Next 
		' More than 20 items need one extra 1700-unit column per 20 items.
		If gintClass > 20 Then
			Me.Width = ((Int(gintClass / 20) + 1) * 1700 + 1268) / 15 / GSngSysFntHRatio
			Me.Height = 8600 / 15 / GSngSysFntHRatio
		Else
			Me.Width = 6868 / 15 / GSngSysFntHRatio
			Me.Height = 5800 / 15 / GSngSysFntHRatio
		End If
		
		'２０項目以上の場合
		If 15 * Me.Width >= WidthMax Then
			' If the form is too wide, trim it to the whole 1300-unit columns that fit and pin it
			' to the top left.
			Me.Width = (Int((WidthMax - 1668) / 1300) * 1300 + 1668) / 15 / GSngSysFntHRatio
			PageMax = Int((gintClass - 1) / PagePer) + 1
			Me.Top = 0
			Me.Left = 0
		Else
			PageMax = 1
		End If
		
		If 15 * Me.Width < 7460 / GSngSysFntHRatio Then
			Me.Width = 7460 / 15 / GSngSysFntHRatio
		End If
		
		WidthMax = 15 * Me.Width
		' Counts the 1700-unit columns that fit; a width of 7460 gives Int(5860/1700)+1 = 4
		' columns, so PagePer is 80.
		PageLow = Int((WidthMax - 1600) / 1700) + 1
		PagePer = PageLow * 20
		'１ページ当たりの表示最大数
		
		PageMax = Int((gintClass - 1) / PagePer) + 1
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
		
		For iCNT = 1 To gintClass
			
			'色変更
			
			Call prnCColorSet(chkSenPrn3(iCNT), iCNT)
			
			' Row is the item's place on its page Mod 20, and column is that place divided by 20.
			' Item 23 with PagePer 80 lands in row 2, column 1, at top 1740 and left 2400 before
			' scaling.
			chkSenPrn3(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Left = ((Int(((iCNT - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Text = Trim(VB.Left(wkClass(iCNT).strName, 12))
			' Shown only when the item's page, Int((i-1)/PagePer)+1, equals PageNow.
			chkSenPrn3(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(iCNT).TabIndex = iCNT
			chkSenPrn3(iCNT).Width = 87
			chkSenPrn3(iCNT).Height = 16
			chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Indeterminate
			RemoveHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			AddHandler chkSenPrn3(iCNT).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
			' Names of 6 or more characters get the base font of chkSenPrn3(0) less 2 points, and
			' names of 9 or more lose a further 1.5.
			If Len(Trim(wkClass(iCNT).strName)) >= 6 Then
				chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
				If Len(Trim(wkClass(iCNT).strName)) >= 9 Then
					chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 1.5)
				End If
			End If
			
			txtSenPrin(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			txtSenPrin(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			txtSenPrin(iCNT).TabIndex = iCNT
			txtSenPrin(iCNT).Height = 16
			txtSenPrin(iCNT).Width = 22 / GSngSysFntHRatio
			' The position box sits immediately left of its checkbox.
			txtSenPrin(iCNT).Left = chkSenPrn3(iCNT).Left - txtSenPrin(iCNT).Width
			
			txtSenPrin(iCNT).Text = Trim(Str(gintPrnOptSen(iCNT).iJUN))
			RemoveHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			RemoveHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			RemoveHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			AddHandler txtSenPrin(iCNT).Enter, AddressOf txtSenPrin_Enter
			AddHandler txtSenPrin(iCNT).KeyPress, AddressOf txtSenPrin_KeyPress
			AddHandler txtSenPrin(iCNT).Leave, AddressOf txtSenPrin_Leave
			' FLG 1 lets gintPrnOptSENR shift this item.
			gintPrnOptSen(iCNT).FLG = 1
		Next 
		
		Me.Controls.AddRange(chkSenPrn3)
		Me.Controls.AddRange(txtSenPrin)
		' Puts each position box in front of the other controls.
		For iCNT2 = 1 To gintClass
			txtSenPrin(iCNT2).BringToFront()
		Next 
		Me.Enabled = True
		Me.ResumeLayout(False)
	End Sub
	''' <summary>
	''' Called after each move, not by the Paint event; it rebuilds every slot from wkClass and
	''' keeps PageNow, so the current page stays shown.
	''' </summary>
	Private Sub frmCSort_Paint(ByVal eventSender As System.Object)
		Dim iCNT As Integer
		
		PageMax = Int((gintClass - 1) / PagePer) + 1
		If PageMax > 1 Then
			_comSenPrn3_4.Visible = True
			_comSenPrn3_4.Enabled = True
			_comSenPrn3_4.Left = ((WidthMax - 200) - 15 * _comSenPrn3_4.Width) / 15
		Else
			_comSenPrn3_4.Visible = False
			_comSenPrn3_4.Enabled = False
		End If
		
		' The colour comes from the intNum of the item now in each slot, whereas Load passes the
		' slot index.
		For iCNT = 1 To gintClass
			
			'色変更
			
			Call prnCColorSet(chkSenPrn3(iCNT), wkClass(iCNT).intNum)
			
			chkSenPrn3(iCNT).Top = ((((iCNT - 1) Mod PagePer) Mod 20 + 1) * 280 + 900) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Left = ((Int(((iCNT - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / 15 / GSngSysFntHRatio
			chkSenPrn3(iCNT).Text = Trim(VB.Left(wkClass(iCNT).strName, 12))
			chkSenPrn3(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			chkSenPrn3(iCNT).TabIndex = iCNT
			chkSenPrn3(iCNT).Height = 16 / GSngSysFntHRatio
			chkSenPrn3(iCNT).CheckState = System.Windows.Forms.CheckState.Indeterminate
			
			If Len(Trim(wkClass(iCNT).strName)) >= 6 Then
				chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(0).Font.SizeInPoints - 2)
				If Len(Trim(wkClass(iCNT).strName)) >= 9 Then
					chkSenPrn3(iCNT).Font = NFontSize(chkSenPrn3(iCNT).Font, chkSenPrn3(iCNT).Font.SizeInPoints - 1.5)
				End If
			End If
			
			txtSenPrin(iCNT).Top = chkSenPrn3(iCNT).Top
			txtSenPrin(iCNT).Left = chkSenPrn3(iCNT).Left - txtSenPrin(iCNT).Width
			txtSenPrin(iCNT).Visible = Int((iCNT - 1) / PagePer) + 1 = PageNow
			txtSenPrin(iCNT).TabIndex = iCNT
			txtSenPrin(iCNT).Height = 16 / GSngSysFntHRatio
			' Positions were reset to identity, so each box shows its slot number again.
			txtSenPrin(iCNT).Text = Trim(Str(gintPrnOptSen(iCNT).iJUN))
			gintPrnOptSen(iCNT).FLG = 1
		Next 
	End Sub
	
	''' <summary>
	''' Records each box's checked state into FLG, then commits only when closetype is not 2:
	''' counters advance, sItteC(0) is called, and every wkClass entry from 0 up is copied into
	''' Class_Renamed.
	''' </summary>
	Private Sub frmCSort_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim i As Integer
		Dim iCNT As Integer
		
		For iCNT = 1 To gintClass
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
			TesuCNT += 1
			ItteCount += 1
			gintUpdateFlg = 1
			Call sItteC(0)
			ItteCountMAX = ItteCount
			
			For i = 0 To gintClass
				Class_Renamed(i) = wkClass(i).Clones
			Next 
		End If
	End Sub
	
	Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static EnterFlg As Boolean
		
		' The static flag stops a nested Enter call while Text_Sel runs.
		If EnterFlg Then Exit Sub
		EnterFlg = True
		Text_Sel(txtSenPrin(Index))
		EnterFlg = False
		Application.DoEvents()
	End Sub
	
	Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		
		' Enter applies the typed position and moves focus to the button that closes with commit.
		' Esc first restores the current position, so the Leave call makes no move.
		If KeyAscii = 13 Then
			'Enter
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn3_0.Focus()
		ElseIf KeyAscii = 27 Then 
			'Esc
			txtSenPrin(Index).Text = Trim(Str(gintPrnOptSen(Index).iJUN))
			KeyAscii = 0
			Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
			_comSenPrn3_0.Focus()
		End If
		' A key zeroed here is marked handled, so the text box does not receive it.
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
		' Narrow conversion turns full-width digits into ones Val can read. Empty text or a value
		' above gintClass becomes gintPrnTjunMax, which Load sets to gintClass; zero, negative or
		' non-numeric text, for which Val gives 0 or less, becomes 1. With 5 items, 7 becomes 5.
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow)
		If txtSenPrin(Index).Text = "" Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) > gintClass Then txtSenPrin(Index).Text = Trim(Str(gintPrnTjunMax))
		If Val(txtSenPrin(Index).Text) <= 0 Then txtSenPrin(Index).Text = "1"
		Call gintPrnOptSENR(Index)
		EnterFlg = False
		Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Disposes the controls built in Load and forces a collection.
	''' </summary>
	Private Sub frmCSort_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Array.ForEach(Me.chkSenPrn3, Sub(cBX) cBX.Dispose())
        Array.ForEach(Me.txtSenPrin, Sub(tBX) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
