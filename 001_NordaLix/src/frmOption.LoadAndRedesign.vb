' Loads the option dialog: the load handler builds control arrays, restores the selected option
' set from the registry and calls Redesign, which copies module-level integer settings into
' checkboxes, radio buttons, text boxes and the grdABC grid and enables or disables the dependent
' controls. Many settings are signed, with a positive value meaning on and the magnitude kept as
' the remembered number while off, so switching a feature off flips the sign instead of clearing
' the value. Option2 buttons switch between stored option sets through subSetOptReg and
' subGetOptReg. The sFin flag, set only after the first Redesign, keeps load-time CheckedChanged
' events from writing settings back. grdABC edits act on the gintOPTKam table, which
' Picture2_Paint redraws, and Picture1 draws a day-by-hour grid whose cells toggle gintMASK.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmOption
	Inherits System.Windows.Forms.Form
	
	Private Sub frmOption_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Option1 has gaps so that a button sits at indices 2, 6, 10 and 18, which lets
		' Option1(gintSIKO) index it directly once Redesign snaps gintSIKO to one of those values.
		Label1 = New System.Windows.Forms.Label() {_Label1_0, _Label1_1}
		Label2 = New System.Windows.Forms.Label() {_Label2_0, _Label2_1, _Label2_2, _Label2_3, _Label2_4}
		Option1 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, _Option1_2, Nothing, Nothing, Nothing, _Option1_6, Nothing, Nothing, Nothing, _Option1_10, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option1_18}
		Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2, _Option2_3, _Option2_4}

		' From here on, any failure is skipped and loading continues, for example a stored
		' gstrOptReg that is not numeric or lies outside 0 to 4.
		On Error Resume Next
		
		grdABC.IsReadOnly = True
		
		gstrOptReg = GetSetting("nordaLixT", "USER", "gstrOptReg", "0")

		' Setting Checked can raise Option2_CheckedChanged, and its rename prompt stays skipped
		' because sFin is still False at this point.
		Option2(CShort(gstrOptReg)).Checked = True
		
		' Only sets 1 to 3 have names stored in the registry, each in its own OPTION section, with
		' the default label used when no key exists.
		Option2(1).Text = GetSetting("nordaLixT", "OPTION1", "SetteiName", "オプション１")
		Option2(2).Text = GetSetting("nordaLixT", "OPTION2", "SetteiName", "オプション２")
		Option2(3).Text = GetSetting("nordaLixT", "OPTION3", "SetteiName", "オプション３")
		
		Call Redesign()
		' sFin is set after Redesign so the Option1 change Redesign makes is not saved back to the
		' registry.
		sFin = True
		
		
		' Both dimensions are divided by the system font height ratio so the form scales with the
		' font setting.
		Me.Size = New System.Drawing.Size(350.0F / GSngSysFntHRatio, 697.0F / GSngSysFntHRatio)
		
		Call DGVColWidAdjust(grdABC)
	End Sub
	
	''' <summary>
	''' Rebuilds every control's state from the global settings, and is called again after each
	''' option-set switch. Later blocks override earlier enable states, so the order of the blocks
	''' matters.
	''' </summary>
	Sub Redesign()
		Dim i As Integer
		' gintONAJI stays positive while CheckObi is clear and is made negative while it is
		' ticked, so the value survives a suspension: 1 becomes -1 when ticked and returns to 1
		' when cleared.
		If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			TextObi.Enabled = False
			CheckNIDOBI.Enabled = False
			gintONAJI = System.Math.Abs(gintONAJI)
			CheckABC.Enabled = True
			CheckNIDO.Enabled = True
			CheckNIDO.CheckState = gintONAJI
			If gintONAJI > 0 Then 
				CheckNIDOJS.Enabled = True
				CheckNIDOSEN.Enabled = True
			End If
			CheckNoTndm.CheckState = gintNoTndm
			CheckJIKAN.Enabled = True
			TextDAY.Enabled = True
			CheckREN.Enabled = True
			TextRen.Enabled = True
			CheckRENBRK.Enabled = True
			Check1Jikan.Enabled = True
			CheckNoTndm.Enabled = True
			Text1JKN.Enabled = True
			Check1JKin.Enabled = True
			CheckGOZEN.Enabled = True
			CheckCLREN.Enabled = True
			CheckNARABI.Enabled = True
			Label2(0).Enabled = True
			Label2(1).Enabled = True
		Else
			TextObi.Enabled = True
			CheckNIDOBI.Enabled = True
			gintONAJI = -System.Math.Abs(gintONAJI)
			' Unlike gintONAJI, these settings are zeroed in this branch, so they are lost rather
			' than suspended.
			gintTCLSRen = 0
			CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked
			gintNoTndm = 0
			gintABC = 0
			CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckABC.Enabled = False
			CommandABC.Enabled = False
			CheckNIDO.Enabled = False
			CheckNIDOJS.Enabled = False
			CheckNIDOSEN.Enabled = False
			CheckJIKAN.Enabled = False
			CheckNoTndm.Enabled = False
			TextDAY.Enabled = False
			CheckREN.Enabled = False
			TextRen.Enabled = False
			CheckRENBRK.Enabled = False
			Check1Jikan.Enabled = False
			Text1JKN.Enabled = False
			Check1JKin.Enabled = False
			CheckGOZEN.Enabled = False
			CheckCLREN.Enabled = False
			CheckNARABI.Enabled = False
			Label2(0).Enabled = False
			Label2(1).Enabled = False
		End If 

		If gintUsers = 5 Then Command3.Visible = True

		' Rounds gintSIKO up to the next button index: 0 or 2 gives 2, 5 gives 6, 9 gives 10, and
		' 11 or more gives 18.
		If gintSIKO <= 2 Then 
			gintSIKO = 2
		ElseIf gintSIKO <= 6 
			gintSIKO = 6
		ElseIf gintSIKO <= 10 
			gintSIKO = 10
		Else 
			gintSIKO = 18
		End If 
		Option1(gintSIKO).Checked = True
		
		' With Option Strict Off the integer converts to a CheckState, so these settings need to
		' hold 0, 1 or 2.
		CheckABC.CheckState = gintABC
		If gintABC = 1 Then 
			CommandABC.Enabled = True
		Else 
			CommandABC.Enabled = False
		End If 
		CheckNoTndm.CheckState = gintNoTndm
		CheckNIDO.CheckState = System.Math.Abs(gintONAJI)
		CheckNIDOJS.CheckState = gintONAJIJS
		CheckNIDOSEN.CheckState = gintONAJIJSEN
		' This uses the stored gintOBIFLG, while the first block used CheckObi's current state.
		' CheckObi itself is only reset from gintOBIFLG further down.
		If gintOBIFLG > 0 Then 
			gintABC = 0
			CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckABC.Enabled = False
			CommandABC.Enabled = False
			CheckNIDO.Enabled = False
			CheckNIDOJS.Enabled = False
			CheckNIDOSEN.Enabled = False
		Else 
			CheckNIDOBI.Enabled = False
		End If 
		If gintONAJI = 0 Then 
			CheckNIDOJS.Enabled = False
			CheckNIDOSEN.Enabled = False
		End If 
		
		' A gintOPTMAX of 3 gives a ticked box showing "3". A value of -3 gives a cleared box that
		' still shows "3" but is disabled.
		If gintOPTMAX > 0 Then 
			CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
			TextDAY.Text = gintOPTMAX.ToString
			TextDAY.Enabled = True
		Else 
			CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
			TextDAY.Text = System.Math.Abs(gintOPTMAX).ToString
			TextDAY.Enabled = False
		End If 
		
		' Zero is turned into -1 so the cleared state shows "1" instead of "0".
		If gintOPT1JKN = 0 Then gintOPT1JKN = -1
		
		If gintOPT1JKN > 0 Then 
			Check1Jikan.CheckState = System.Windows.Forms.CheckState.Checked
			Check1JKin.CheckState = IntState(gintOPT1JKI)
			' Str puts a leading space before positive numbers, which Trim removes.
			Text1JKN.Text = VB.Strings.Trim(Str(gintOPT1JKN))
			Check1JKin.Enabled = True
			CheckGOZEN.CheckState = gintOPTGOZEN
			CheckGOZEN.Enabled = True
		Else 
			Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked
			Check1JKin.CheckState = IntState(gintOPT1JKI)
			Text1JKN.Text = VB.Strings.Trim(Str(System.Math.Abs(gintOPT1JKN)))
			Check1JKin.Enabled = False
			CheckGOZEN.CheckState = gintOPTGOZEN
			CheckGOZEN.Enabled = False
		End If 
		If gintTCLSRen = 0 Then 
			CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else 
			CheckCLREN.CheckState = System.Windows.Forms.CheckState.Checked
		End If 
		CheckNIDOBI.CheckState = gintNIDOBI
		If gintOBIFLG > 0 Then 
			CheckObi.CheckState = System.Windows.Forms.CheckState.Checked
			TextObi.Text = VB.Strings.Trim(Str(gintOBIFLG))
			TextObi.Enabled = True
			CheckNIDOBI.Enabled = True
		Else 
			CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked
			TextObi.Text = VB.Strings.Trim(CStr(System.Math.Abs(gintOBIFLG)))
			TextObi.Enabled = False
			CheckNIDOBI.Enabled = False
		End If 
		' This flag is inverted: a positive value shows the box cleared.
		If gintOPTRENBRK > 0 Then 
			CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else 
			CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Checked
		End If 
		If gintSMASK > 0 Then 
			CheckSMASK.CheckState = System.Windows.Forms.CheckState.Checked
		Else 
			CheckSMASK.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If 
		If gintOPTREN > 0 Then 
			CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
			TextRen.Text = System.Math.Abs(gintOPTREN).ToString
			TextRen.Enabled = True
			' CheckRENBRK also needs gintHiruyasumi to be positive before it is enabled.
			If gintHiruyasumi > 0 Then 
				CheckRENBRK.Enabled = True
			Else 
				CheckRENBRK.Enabled = False
			End If 
		Else 
			CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckRENBRK.Enabled = False
			TextRen.Text = System.Math.Abs(gintOPTREN).ToString
			TextRen.Enabled = False
			CheckRENBRK.Enabled = False
		End If 
		CheckNARABI.CheckState = gintOPTYOKO
		CheckTEIAN.CheckState = gintTEIAN
		CheckTEIAN.Enabled = True
		CheckChoukou.CheckState = System.Math.Abs(gintOPTCHO)
		' CShort(True) is -1 in VB, so the negation gives 1 (Checked) for a positive limit and 0
		' otherwise.
		CheckTryLIMIT.CheckState = -CShort(0 < gintTryLIMIT)
		
		CheckChoukou.Enabled = True
		CheckTryLIMIT.Enabled = True
		
		TextTRY.Enabled = True
		CheckOSIDASI.CheckState = gintOSIDASI
		CheckOSIDASIRoom.CheckState = gintOSIDASIRoom
		' Element (0,0) acts as the on/off switch for the whole mask. Cells from (1,1) to
		' (gintDay,gintHour) hold the per-slot marks edited through Picture1.
		CheckMASK.CheckState = gintMASK.iNM(0, 0)
		
		CheckMASKT.CheckState = gintTeachMASK
		If gintTeachMASK = 0 Then 
			CommandMASKT.Enabled = False
		Else 
			CommandMASKT.Enabled = True
		End If 
		If gintMASK.iNM(0, 0) = 0 Then 
			CommandMASK.Enabled = False
		Else 
			CommandMASK.Enabled = True
		End If 
		LessonCHG() '先生コントロールの見え方の変更
		' Both panels start hidden and stretched over the form. grdABC stays disabled until
		' Picture2_Paint fills it and enables it.
		Picture5.Enabled = False
		Picture5.Visible = False
		Picture5.Width = Me.Width
		Picture5.Height = 658
		Picture5.Top = 0
		Picture5.Left = 0
		Picture2.Enabled = False
		Picture2.Visible = False
		Picture2.Width = Me.Width
		Picture2.Height = 658
		Picture2.Top = 0
		Picture2.Left = 0
		grdABC.Enabled = False
		' Row 0 is the header, so data row n in the grid matches index n of gintOPTKam.
		grdABC.ColumnCount = 5
		grdABC.RowCount = 2
		Call DGVHead(grdABC)

		grdABC.Columns(0).Width = 39
		grdABC(0, 0).Value = "行削除"
		
		grdABC.Columns(1).Width = 39
		grdABC(1, 0).Value = "無効"
		grdABC.Columns(2).Width = 72
		grdABC(2, 0).Value = "Ａ科目"
		grdABC.Columns(3).Width = 72
		grdABC(3, 0).Value = "Ｂ科目"
		grdABC.Columns(4).Width = 72
		grdABC(4, 0).Value = "Ｃ科目"
		
		Call DGVRowH(grdABC, 15)
		
		Me.Enabled = True
		
		' MESfrmOption limits this guide message to the first time Redesign runs.
		If MESfrmOption = 0 Then 
			gstrGuideMES(1) = "授業を操作する際などのオプション条件を指定します。" & vbCr & vbCr & "オプションはいつでも変更出来、変更後の動作に対して有効になります。既に配置されている授業が残り駒にされることはありません"
			gintGuideFLG = 1
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfrmOption = 1
		End If 
		' Re-evaluated last, because the first block enables these three controls no matter what
		' Check1Jikan shows.
		If Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			Text1JKN.Enabled = False
			CheckGOZEN.Enabled = False
			Check1JKin.Enabled = False
		Else 
			Text1JKN.Enabled = True
			CheckGOZEN.Enabled = True
			Check1JKin.Enabled = True
		End If 
	End Sub
	
	Private Sub frmOption_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' The 全解除 marker is set when Option2 index 4 is chosen.
		If gstrOptionSettei = "全解除" Then 
			frmAutoReport.Text = "カエデのＡＩ時間割  ★全体オプションを解除中★"
		Else 
			frmAutoReport.Text = "カエデのＡＩ時間割"
		End If 
		sfrmPaintALLnMe(Me)
	End Sub
	
	
	''' <summary>
	''' Rowin is the data row, matching the gintOPTKam index. Colin chooses the action: 0 deletes
	''' the row, 1 toggles the invalid sign, and 2 to 4 open ComboL over the cell to pick the
	''' subject stored in gintOPTKam(1 to 3).
	''' </summary>
	Private Sub grdABC_DblClick(ByVal Rowin As Integer, ByVal Colin As Integer)
		
		Call subSetOptReg()

		' L1, L2 and L3 are the ComboL fallback selections for empty cells, and they start at 1
		' once any lesson exists.
		If L1 = 0 And gintLesson > 0 Then L1 = 1
		If L2 = 0 And gintLesson > 0 Then L2 = 1
		If L3 = 0 And gintLesson > 0 Then L3 = 1
		Dim za As Integer
		Dim ze As Integer
		Dim znn As Integer
		znn = 0
		If ComboL.Visible = True Then
			ComboL_Leave(ComboL, New System.EventArgs())
		End If
		
		JNO = Rowin
		jnum = Colin
		' A click below the last data row appends a row, capped at 100.
		If JNO > gintOPTKamMAX Then
			TesuCNT = TesuCNT + 1
			ItteCount = ItteCount + 1
			gintUpdateFlg = 1
			znn = 1
			Call sItteO()
			If JNO > 100 Then JNO = 100
			gintOPTKamMAX = JNO
			ze = Colin
			
			grdABC(0, Rowin).Value = ""
			
			' A True comparison is -1 in VB. JNO=5 gives 7 rows (a header, 5 data rows and one
			' blank row to append into), while JNO=100 gives 101 rows with no blank row.
			grdABC.RowCount = JNO + 2 + (JNO = 100)
			Call DGVRowH(grdABC, 15)
			Call Picture2_Paint(Picture2)
		End If
		Select Case jnum
			Case 0
				' znn keeps the counters from being bumped twice when the same click both appends
				' and deletes.
				If znn = 0 Then
					TesuCNT = TesuCNT + 1
					ItteCount = ItteCount + 1
					znn = 1
				End If
				gintUpdateFlg = 1
				Call sItteO()
				' Deleting shifts the later rows up. With a maximum of 4, deleting row 2 moves
				' rows 3 and 4 up to rows 2 and 3, zeroes row 4 and leaves a maximum of 3.
				If JNO < gintOPTKamMAX Then
					For za = JNO To gintOPTKamMAX - 1
						gintOPTKam(1, za) = gintOPTKam(1, za + 1)
						gintOPTKam(2, za) = gintOPTKam(2, za + 1)
						gintOPTKam(3, za) = gintOPTKam(3, za + 1)
					Next za
				End If
				gintOPTKam(1, gintOPTKamMAX) = 0
				gintOPTKam(2, gintOPTKamMAX) = 0
				gintOPTKam(3, gintOPTKamMAX) = 0
				' Adds -1 only while the maximum is positive, so it never goes below 0.
				gintOPTKamMAX = gintOPTKamMAX + (gintOPTKamMAX > 0)
				Call Picture2_Paint(Picture2)
				
			Case 1
				' A zero or positive value equals its absolute value and is negated to mark the
				' row invalid. A negative value is made positive again.
				If gintOPTKam(1, JNO) = System.Math.Abs(gintOPTKam(1, JNO)) Then
					gintOPTKam(1, JNO) = -System.Math.Abs(gintOPTKam(1, JNO))
					grdABC(Colin, Rowin).Value = "無効"
				Else
					gintOPTKam(1, JNO) = System.Math.Abs(gintOPTKam(1, JNO))
					grdABC(Colin, Rowin).Value = ""
				End If
			Case 2
				' Editing any subject cell clears the invalid mark by forcing column 1 back to
				' positive.
				gintOPTKam(1, JNO) = System.Math.Abs(gintOPTKam(1, JNO))
				
				ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
				ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
				ComboL.Visible = True
				' An empty cell preselects the last-used lesson. Otherwise the current lesson is
				' preselected and recorded in L0 and L1.
				If gintOPTKam(1, JNO) = 0 Then
					ComboL.SelectedIndex = L1
				Else
					ComboL.SelectedIndex = gintOPTKam(1, JNO)
					L0 = gintOPTKam(1, JNO)
					L1 = gintOPTKam(1, JNO)
				End If
				ComboL.Focus()
				
			Case 3
				gintOPTKam(1, JNO) = System.Math.Abs(gintOPTKam(1, JNO))
				ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
				ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
				ComboL.Visible = True
				If gintOPTKam(2, JNO) = 0 Then
					ComboL.SelectedIndex = L2
				Else
					ComboL.SelectedIndex = gintOPTKam(2, JNO)
					L0 = gintOPTKam(2, JNO)
					L2 = gintOPTKam(2, JNO)
				End If
				ComboL.Focus()
				
			Case 4
				gintOPTKam(1, JNO) = System.Math.Abs(gintOPTKam(1, JNO))
				ComboL.Top = grdABC.Top + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Top
				ComboL.Left = grdABC.Left + grdABC.GetCellDisplayRectangle(Colin, Rowin, False).Left
				ComboL.Visible = True
				If gintOPTKam(3, JNO) = 0 Then
					ComboL.SelectedIndex = L3
				Else
					ComboL.SelectedIndex = gintOPTKam(3, JNO)
					L0 = gintOPTKam(3, JNO)
					L3 = gintOPTKam(3, JNO)
				End If
				ComboL.Focus()
		End Select
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_18.CheckedChanged, _Option1_10.CheckedChanged, _Option1_6.CheckedChanged, _Option1_2.CheckedChanged
		
		If Not sFin Then Exit Sub
		If eventSender.Checked Then
			' Redesign later indexes Option1 with this value, so the Tag needs to match one of the
			' filled array slots.
			gintSIKO = eventSender.Tag
			SaveSetting("nordaLixT", "OPTION", "SIKO", gintSIKO)
		End If
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_0.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged, _Option2_4.CheckedChanged
		
		Dim vintNo As Integer
		
		' subSetOptReg runs while gstrOptReg still holds the previous set's number, and gstrOptReg
		' is only changed after it returns.
		If eventSender.Checked Then
			vintNo = eventSender.Tag
			subSetOptReg()
			gstrOptReg = VB.Strings.Trim(vintNo)
			SaveSetting("nordaLixT", "USER", "gstrOptReg", gstrOptReg)
			
			' Index 4 switches every option off through subGetOptOFF and sets the 全解除 marker. Any
			' other index loads that set with subGetOptReg.
			If vintNo = 4 Then 
				subGetOptOFF()
				gstrGuideMES(1) = "全体オプションを一時的にすべて解除します。ダブルクリックで元に戻ります。" & Chr(13) & Chr(13) & "他のオプション設定を選択することもできます。" & Chr(13) & Chr(13) & "通常はオプションを解除した状態では使用しないでください。"
				gintGuideFLG = 1
				frmAutoReport.Visible = True
				gintGuideNum = 0
				gstrOptionSettei = "全解除"
				
			Else 
				subGetOptReg()
			End If 
			' The rename prompt runs only after loading, while the form is visible and no set name
			' or marker is held.
			If sFin And gstrOptionSettei = "" And Me.Visible Then
				Option2_DblClick(vintNo)
			End If
			Call Redesign()
			Call sfrmPaintALL()
		End If
		
	End Sub

	
	Private Sub Option2_DblClick(ByRef Index As Integer)
		Dim vstrTemp As String
		
		' Index 4 restores the set recorded in gstrPRVOptReg, and indices 1 to 3 prompt for a new
		' name. Index 0 does nothing.
		If Index = 4 Then 
			gstrOptReg = GetSetting("nordaLixT", "USER", "gstrPRVOptReg", "0")
			SaveSetting("nordaLixT", "USER", "gstrOptReg", gstrOptReg)
			Call subGetOptReg()
			Call Redesign()
			Call sfrmPaintALL()
		ElseIf Index > 0 
			vstrTemp = VB.InputBox("六文字以下でオプション設定名を入力してください", "オプション設定名変更", gstrOptionSettei)
			
			' An empty reply, which is also what Cancel returns, leaves the name unchanged.
			If vstrTemp = "" Then Exit Sub
			Option2(Index).Text = VB.Strings.Trim(vstrTemp)
			
			' Each comparison adds -1 when true, and the last term is multiplied by 0. A name of 8
			' characters gives size 7, and one of 6 or fewer characters gives 9.
			Option2(Index).Font = CFontSize(Option2(Index).Font, 9 + (VB.Len(Trim(vstrTemp)) > 6) + (VB.Len(Trim(vstrTemp)) > 7) + (VB.Len(Trim(vstrTemp)) > 8) * 0)
			
			gstrOptionSettei = Option2(Index).Text
			' The section uses gstrOptReg rather than Index; when called from
			' Option2_CheckedChanged the two match because gstrOptReg was just set.
			SaveSetting("nordaLixT", "OPTION" & gstrOptReg, "SetteiName", gstrOptionSettei)
		End If 
	End Sub
	
	
	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		Dim Xno As Integer
		Dim Yno As Integer
		' Converts pixels to a 1-based cell using the pitch that Picture1_Paint computed, so
		' Picture1 must have been painted first. With XOsize 40, X=85 gives Int(2.125)+1 = 3.
		Xno = CInt(Int(X / XOsize) + 1)
		Yno = CInt(Int(Y / YOsize) + 1)
		Dim uaa As Integer
		Dim Seihou As Single
		Seihou = 2
		Using grpM As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
			
			' Only the values 0 and 1 are toggled, and any other value is left as it is.
			Select Case gintMASK.iNM(Xno, Yno)
				Case 0
					'＊ＭＡＳＫ
					gintMASK.iNM(Xno, Yno) = 1
				Case 1
					'＊ＭＡＳＫ
					gintMASK.iNM(Xno, Yno) = 0
			End Select
			Picture1_Paint(Picture1)
		End Using
		
		sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim Xno As Integer
		Dim Yno As Integer
		Dim kno As Integer
		Dim Seihou As Single
		Seihou = 2
		On Error Resume Next
		
		ClsP(Picture1)
		
		Dim grp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture1.Image)
			
		' XOsize is the cell pitch, Xsize the box size and XGsize the margin that centres the box.
		' A width of 300 with gintDay 5 gives 50, 60 and 5.
		Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
		XOsize = Picture1.ClientRectangle.Width / (gintDay)
		XGsize = (XOsize - Xsize) / 2
		Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
		YOsize = Picture1.ClientRectangle.Height / (gintHour)
		YGsize = (YOsize - Ysize) / 2
		
		For Xno = 1 To gintDay
			For Yno = 1 To gintHour
				kno = gintKihon.iNM(Xno, Yno)
				' Masked slots are drawn with colour index 24 instead of the gintKihon value and
				' get a red outline.
				If gintMASK.iNM(Xno, Yno) > 0 Then
					'＊ＭＡＳＫ
					kno = 24
				End If
				PRcaMaker(ClsO(kno), grp, XOsize * (Xno - 1) + XGsize, YOsize * (Yno - 1) + YGsize, Xsize, Ysize)
				If kno = 24 Then
					'＊ＭＡＳＫ
					POLNMaker(grp, XOsize * (Xno - 1) + XGsize, YOsize * (Yno - 1) + YGsize, XOsize * (Xno - 1) + XGsize + Xsize, YOsize * (Yno - 1) + YGsize + Ysize, RGB(255, 0, 0), Seihou)
				End If
			Next 
		Next 
		grp.Dispose()
	End Sub
	
	Sub Picture2_Paint(ByVal eventSender As System.Object)
		Dim yno As Integer
		Dim uaa As Integer
		Dim uab As Integer
		
		' The grid holds a header, the data rows and one blank row for appending. At 100 the blank
		' row is dropped, giving 101 rows in total.
		If gintOPTKamMAX < 100 Then
			grdABC.RowCount = gintOPTKamMAX + 2
		Else 
			grdABC.RowCount = 101
			gintOPTKamMAX = 100
		End If 
		
		Call DGVRowH(grdABC, 15)
		
		grdABC.Enabled = False
		grdABC.Visible = False
		For yno = 1 To grdABC.RowCount - 1
			If yno <= gintOPTKamMAX Then
				grdABC(0, yno).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12632256) '背景色を変更
				grdABC(0, yno).Value = ""
				' Column 1 reads 無効 when the index is negative or larger than gintLesson.
				If gintOPTKam(1, yno) >= 0 And gintOPTKam(1, yno) <= gintLesson Then
					grdABC(1, yno).Value = ""
				Else 
					grdABC(1, yno).Value = "無効"
				End If 
				' Indices above gintLesson are reset to 0. Column 1 is read through Abs because a
				' negative sign only marks the row invalid.
				If gintOPTKam(1, yno) > gintLesson Then gintOPTKam(1, yno) = 0
				grdABC(2, yno).Value = Trim(Lesson(System.Math.Abs(gintOPTKam(1, yno))).strName)
				If gintOPTKam(2, yno) > gintLesson Then gintOPTKam(2, yno) = 0
				grdABC(3, yno).Value = Trim(Lesson(gintOPTKam(2, yno)).strName)
				If gintOPTKam(3, yno) > gintLesson Then gintOPTKam(3, yno) = 0
				grdABC(4, yno).Value = Trim(Lesson(gintOPTKam(3, yno)).strName)
			Else 
				grdABC(0, yno).Value = ""
				grdABC(0, yno).Style.BackColor = System.Drawing.ColorTranslator.FromOle(12632256) '背景色を変更
				grdABC(1, yno).Value = ""
				grdABC(2, yno).Value = ""
				grdABC(3, yno).Value = ""
				grdABC(4, yno).Value = ""
			End If 
		Next 
		
		grdABC.Visible = True
		grdABC.Enabled = True
	End Sub
	
	Private Sub Picture5_Paint()
		
		' Picture1 is hidden and disabled while it redraws, then shown again.
		Picture1.Enabled = False
		Picture1.Visible = False
		Picture1_Paint(Picture1)
		Picture1.Visible = True
		Picture1.Enabled = True
	End Sub


    Private Sub Text1JKN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1JKN.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter commits the value through Text1JKN_Leave. Esc restores the magnitude of
        ' gintOPT1JKN and moves focus away.
        If KeyAscii = 13 Then
            Call Text1JKN_Leave(Text1JKN, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then 'ESC(Key)
            Text1JKN.Text = Str(System.Math.Abs(gintOPT1JKN))
            KeyAscii = 0
            Check1Jikan.Focus()
        End If

        ' A KeyAscii of 0 marks the key as handled, so Enter and Esc are not passed on to the text
        ' box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

End Class
