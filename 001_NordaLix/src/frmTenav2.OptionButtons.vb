' Event handlers for the scroll bar and three groups of option buttons, which read and write
' per-profile display settings through SaveSetting and GetSetting. Option2 picks a profile, sets
' sAA to its index and loads that profile's grid size, spacing, window size, check boxes and view
' into form fields. Option1 and Option4 then save into the section that sAA names. Each
' checked-change handler does nothing until SFin is True, and most finish by calling
' frmTenav2_Resize to redraw with the new values.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav2
	Inherits System.Windows.Forms.Form
	
	Private Sub Hbar_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
		' Clears sCC and sTT on TENAOSI.TeDDS when something is dropped on the scroll bar.
		' Option1_DragDrop does the same.
		TENAOSI.TeDDS.sCC = 0
		TENAOSI.TeDDS.sTT = 0
	End Sub
	
	Private Sub Hbar_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
		
	End Sub
	
	Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Escape has code 27. When gintDAME is 1, pressing it sets the gintCHUDAN flag, and the
		' key is not consumed.
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zero key code is marked handled so the control does not process it.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	'UPGRADE_NOTE: Hbar.Scroll はアップグレードされませんでした。
	Private Sub Hbar_Scroll_Renamed(ByVal newScrollValue As Integer)
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged, _Option1_0.CheckedChanged, _Option1_1.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			' Tag holds the button's index. With Option Strict Off it is converted late-bound to
			' Integer.
			Dim Index As Integer = eventSender.Tag
			
			' Switching views resets the start position to 1,1 and the vertical bar to the top.
			Xstart = 1
			Ystart = 1
			If _Option1_0.Checked Then
				Vbar.Value = Vbar.Minimum
				_Check1_0.Text = "クラス名"
				_Check1_3.Text = "教室名"
			End If
			If _Option1_1.Checked Then
				Vbar.Value = Vbar.Minimum
				_Check1_0.Text = "先生名"
				_Check1_3.Text = "教室名"
			End If
			If _Option1_2.Checked Then
				Vbar.Value = Vbar.Minimum
				_Check1_0.Text = "先生名"
				_Check1_3.Text = "クラス名"
			End If
			' Writes the chosen view and all four check states to the current profile's section,
			' "v2SIZE" plus sAA, so Option2 can restore them later.
			SaveSetting("nordaLixT", "v2SIZE" & sAA, "AOption", CStr(Index))
			SaveSetting("nordaLixT", "v2SIZE" & sAA, "Chk10", CStr(_Check1_0.CheckState))
			SaveSetting("nordaLixT", "v2SIZE" & sAA, "Chk11", CStr(_Check1_1.CheckState))
			SaveSetting("nordaLixT", "v2SIZE" & sAA, "Chk12", CStr(_Check1_2.CheckState))
			SaveSetting("nordaLixT", "v2SIZE" & sAA, "Chk13", CStr(_Check1_3.CheckState))

			If Enabled Then
				frmTenav2_Resize(Me, New System.EventArgs())
			End If
		End If
	End Sub
	
	Private Sub Option1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
		TENAOSI.TeDDS.sCC = 0
		TENAOSI.TeDDS.sTT = 0
	End Sub
	
	Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option1_2.KeyPress, _Option1_0.KeyPress, _Option1_1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			' From here on, a failing conversion or index skips only that statement. The variable
			' being assigned keeps its previous value.
			On Error Resume Next
			
			' If the currently selected profile's button is disabled, the switch is ignored.
			If Option2(iSizeSEL).Enabled = False Then Exit Sub
			
			Hbar.Value = Hbar.Minimum
			Vbar.Value = Vbar.Minimum
			
			' sAA now names the profile section used by every later read here and by saves in
			' Option1 and Option4.
			sAA = Trim(CStr(Index))
			
			' Asks for a profile name only when none is stored and the form is showing. The stored
			' name is saved even if the prompt is left blank.
			If gstrItiranSetteiv2(Index) = "" And Me.Visible = True Then
				Dim sHOZONsstr As String
				sHOZONsstr = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSetteiv2(Index))
				If Trim(sHOZONsstr) <> "" Then
					Option2(Index).Text = Trim(sHOZONsstr)
					' CShort(True) is -1, so each length test above the limit subtracts one point.
					' A 3-character name gets size 8, 4 characters get 7, and 5 or more get 6.
					Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + CShort(Len(Trim(sHOZONsstr)) > 3) + CShort(Len(Trim(sHOZONsstr)) > 4) + CShort(Len(Trim(sHOZONsstr)) > 5) * 0)
					gstrItiranSetteiv2(Index) = Option2(Index).Text
				End If
				SaveSetting("nordaLixT", "v2SIZE" & sAA, "SetteiName", gstrItiranSetteiv2(Index))
			End If
			
			If Option2(Index).Enabled Then
				' Each value defaults to its current one. Non-positive results fall back to 8
				' rows, 12 columns and a ratio of 8.
				YMAX = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "YMAX", CStr(YMAX)))
				If YMAX <= 0 Then
					YMAX = 8
				End If
				XMAX = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "XMAX", CStr(XMAX)))
				If XMAX <= 0 Then
					XMAX = 12
				End If
				Hiritu = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Hiritu", CStr(Hiritu)))
				If Hiritu <= 0 Then
					Hiritu = 8
				End If
				' The default Ydiff is ((15*Height - 2320)/(YMAX+2))/15. With Height 600 and YMAX
				' 8 this is (9000-2320)/10/15 ≈ 44.5, which CInt rounds to 45. Xdiff then defaults
				' to 45*8/5 = 72.
				Ydiff = CInt(GetSetting("nordaLixT", "v2SIZE" & sAA, "Ydiff", CStr(((15 * Me.Height - 2320) / (YMAX + 2)) / 15L)))
				Xdiff = CInt(GetSetting("nordaLixT", "v2SIZE" & sAA, "Xdiff", CStr(Ydiff * Hiritu / 5)))
				iYOKOFLG = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG)))
				iNokoriDisp = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "iNokoriDisp", CStr(10)))

				' Font ratio is kept under "SIZE" rather than "v2SIZE", matching where Option4
				' saves it. Only 7, 10 and 12 have a button.
				gintFontRatiov2 = CShort(GetSetting("nordaLixT", "SIZE" & sAA, "FontRatiov2", CStr(gintFontRatiov2)))
				If gintFontRatiov2 = 7 Or gintFontRatiov2 = 10 Or gintFontRatiov2 = 12 Then
					Option4(gintFontRatiov2).Checked = True
				End If
			End If
			
			'文字表示領域の変更時現在の大きさより大きくなると印刷でエラーメッセイ
			'発生するため現在の大きさよりウゾククモトニモドス
			If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
				' Sizes are stored at 15 times the form size and divided back by 15. Abs discards
				' a negative sign.
				Me.Height = 0.06666666666666667 * System.Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))))
				Me.Width = 0.06666666666666667 * System.Math.Abs(CDbl(GetSetting("nordaLixT", "v2SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))))
			End If
			
			_Check1_0.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk10", CStr(1)))
			_Check1_1.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk11", CStr(1)))
			_Check1_2.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk12", CStr(0)))
			_Check1_3.CheckState = CShort(GetSetting("nordaLixT", "v2SIZE" & sAA, "Chk13", CStr(0)))

			' The saved view index selects the Option1 button. If this changes its check,
			' Option1_CheckedChanged runs and writes the options back into the same section.
			Option1(GetSetting("nordaLixT", "v2SIZE" & sAA, "AOption", CStr(1))).Checked = True
			
			If Option2(Index).Enabled Then
				iSizeSEL = Index
				' The selected profile is stored in the plain "v2SIZE" section, so it is shared
				' across all profiles.
				SaveSetting("nordaLixT", "v2SIZE", "iSizeSEL", CStr(iSizeSEL))
				
				gintNokoriDisp = 0
				
				frmTenav2_Resize(Me, New System.EventArgs())
			End If
		End If
	End Sub
	
	Private Sub Option2_DblClick(ByRef Index As Integer)
		' Renames a profile by index. The name is saved even when the prompt is left blank, which
		' rewrites the existing name.
		sAA = Trim(CStr(Index))
		
		Dim sHOZONsstr As String
		sHOZONsstr = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSetteiv2(Index))
		If Trim(sHOZONsstr) <> "" Then
			Option2(Index).Text = Trim(sHOZONsstr)
			Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + CShort(Len(Trim(sHOZONsstr)) > 3) + CShort(Len(Trim(sHOZONsstr)) > 4) + CShort(Len(Trim(sHOZONsstr)) > 5) * 0)
			gstrItiranSetteiv2(Index) = Option2(Index).Text
		End If
		SaveSetting("nordaLixT", "v2SIZE" & sAA, "SetteiName", gstrItiranSetteiv2(Index))
	End Sub
	
	Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option2_4.KeyPress, _Option2_3.KeyPress, _Option2_2.KeyPress, _Option2_1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Index As Integer = eventSender.Tag
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_12.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
		If SFin = False Then Exit Sub
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			' The button's Tag is the font ratio itself, 7, 10 or 12. It is stored per profile and
			' applied by the resize.
			gintFontRatiov2 = Index
			
			SaveSetting("nordaLixT", "SIZE" & sAA, "FontRatiov2", CStr(gintFontRatiov2))
			frmTenav2_Resize(Me, New System.EventArgs())
		End If
	End Sub
End Class
