' Handles the option window's check boxes and command buttons. Each check box handler ignores
' events while sFin is 0, copies its state into a shared global option, enables or disables the
' controls that depend on it, and writes the value with SaveSetting. Most handlers then call
' sfrmPaintALLnMe. Several options keep their number and use only its sign as the on/off flag.
' CheckObi acts as a master switch: setting other boxes' CheckState from it raises their own
' handlers, which save those values too. The buttons open the Picture2 and Picture5 panels or
' other option forms, and in Picture2 ComboL edits gintOPTKam cells shown in grdABC.
Partial Friend Class frmOption
	Inherits System.Windows.Forms.Form

#Region "CONTROL"
#End Region

	''' <summary>
	''' Rebuilds ComboL so that each item's index equals its lesson number. Index 0 is a blank entry
	''' and lessons 1 to gintLesson follow, so with gintLesson = 3 the list has four items.
	''' ComboL_Leave relies on this to store SelectedIndex directly as a lesson number.
	''' </summary>
	Public Sub LessonCHG()
		Dim N As Integer
		
		' The list is rebuilt while disabled, and the combo ends hidden but enabled.
		ComboL.Enabled = False
		ComboL.Items.Clear()
		ComboL.Items.Insert(0, " ")
		
		For N = 1 To gintLesson
			ComboL.Items.Insert(N, Trim(Lesson(N).strName))
		Next 
		
		ComboL.Visible = False
		ComboL.Enabled = True
		
	End Sub
	
	''' <summary>
	''' gintOPT1JKN keeps its magnitude across toggles: 2 becomes -2 when unchecked, and checking
	''' restores 2. The change test compares with 0 and 1, so it repaints unless the old value was
	''' exactly 0 on uncheck or exactly 1 on check.
	''' </summary>
	Private Sub Check1Jikan_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1Jikan.CheckStateChanged
		Dim jc As Integer
		' Nothing is stored, saved or repainted while sFin is 0, so check states assigned at that
		' time leave the globals untouched. Every handler here starts with this guard.
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintOPT1JKN = 0 Then jc = 1
			gintOPT1JKN = -Math.Abs(gintOPT1JKN)
			Text1JKN.Enabled = False
			CheckGOZEN.Enabled = False
			Check1JKin.Enabled = False
		Else
			If Not gintOPT1JKN = 1 Then jc = 1
			gintOPT1JKN = Math.Abs(gintOPT1JKN)
			Text1JKN.Enabled = True
			CheckGOZEN.Enabled = True
			Check1JKin.Enabled = True
		End If
		' SaveSetting writes to the VB per-user settings store under application "nordaLixT",
		' section "OPTION". Each handler in this file uses that section with its own key.
		Call SaveSetting("nordaLixT", "OPTION", "OPT1JKN", CStr(gintOPT1JKN))
		' jc is 1 only when the stored value changed, so re-applying the same state does not call
		' sfrmPaintALLnMe.
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub Check1JKin_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1JKin.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If Check1JKin.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintOPT1JKI = 0 Then jc = 1
			gintOPT1JKI = 0
		Else
			If Not gintOPT1JKI = 1 Then jc = 1
			gintOPT1JKI = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPT1JKI", CStr(gintOPT1JKI))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub

	
	''' <summary>
	''' While this option is off, CommandABC is disabled, so the Picture2 lesson panel can only be
	''' opened while it is on.
	''' </summary>
	Private Sub CheckABC_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckABC.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintABC = 0 Then jc = 1
			gintABC = 0
			CommandABC.Enabled = False
		Else
			If Not gintABC = 1 Then jc = 1
			gintABC = 1
			CommandABC.Enabled = True
		End If
		Call SaveSetting("nordaLixT", "OPTION", "ABC", CStr(gintABC))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckChoukou_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckChoukou.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckChoukou.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintOPTCHO = 0
		Else
			gintOPTCHO = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTCHOU", CStr(gintOPTCHO))
		' Unlike the change-tracking handlers, this one calls sfrmPaintALLnMe on every state
		' change.
		Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckCLREN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckCLREN.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintTCLSRen = 0
		Else
			gintTCLSRen = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTTCLSREN", CStr(gintTCLSRen))
		Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckGOZEN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckGOZEN.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintOPTGOZEN = 0
		Else
			gintOPTGOZEN = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTGOZEN", CStr(gintOPTGOZEN))
		Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckJIKAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckJIKAN.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			jc = 1
			' Unchecking always requests a repaint. Checking repaints only if the value was
			' negative, for example -7 becoming 7. TextDAY follows the check box.
			gintOPTMAX = -Math.Abs(gintOPTMAX)
			TextDAY.Enabled = False
		Else
			If Not gintOPTMAX = Math.Abs(gintOPTMAX) Then jc = 1
			gintOPTMAX = Math.Abs(gintOPTMAX)
			TextDAY.Enabled = True
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTMAX", CStr(gintOPTMAX))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckMASK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASK.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckMASK.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			' iNM(0,0) and iNM(0,1) are always set to the same 0/1 value, but only iNM(0,0) is
			' tested for change.
			If Not gintMASK.iNM(0, 0) = 0 Then jc = 1
			gintMASK.iNM(0, 0) = 0
			gintMASK.iNM(0, 1) = 0
			CommandMASK.Enabled = False
		Else
			If Not gintMASK.iNM(0, 0) = 1 Then jc = 1
			gintMASK.iNM(0, 0) = 1
			gintMASK.iNM(0, 1) = 1
			CommandMASK.Enabled = True
		End If
		' The whole gintMASK structure is saved as the string fstriNMComp builds from it, not as a
		' single number.
		Call SaveSetting("nordaLixT", "OPTION", "OPTMASK", fstriNMComp(gintMASK))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckMASKT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASKT.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckMASKT.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintTeachMASK = 0 Then jc = 1
			gintTeachMASK = 0
			CommandMASKT.Enabled = False
		Else
			If Not gintTeachMASK = 1 Then jc = 1
			gintTeachMASK = 1
			CommandMASKT.Enabled = True
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTMASKT", CStr(gintTeachMASK))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckNARABI_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNARABI.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckNARABI.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintOPTYOKO = 0
		Else
			gintOPTYOKO = 1
		End If
		' This option is saved without any repaint, as are OSIDASI, OSIDASIR, TEIAN and
		' OPTTRYLIMIT below.
		Call SaveSetting("nordaLixT", "OPTION", "OPTYOKO", CStr(gintOPTYOKO))
	End Sub
	
	
	Private Sub CheckNIDO_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNIDO.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckNIDO.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintONAJI = 0 Then jc = 1
			gintONAJI = 0
			' The two sub-options are disabled along with this one, but their own stored values
			' are left as they are.
			CheckNIDOJS.Enabled = False
			CheckNIDOSEN.Enabled = False
		Else
			If Not gintONAJI = 1 Then jc = 1
			gintONAJI = 1
			CheckNIDOJS.Enabled = True
			CheckNIDOSEN.Enabled = True
		End If
		Call SaveSetting("nordaLixT", "OPTION", "ONAJI", CStr(gintONAJI))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckNIDOBI_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNIDOBI.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckNIDOBI.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintNIDOBI = 0 Then jc = 1
			gintNIDOBI = 0
		Else
			If Not gintNIDOBI = 1 Then jc = 1
			gintNIDOBI = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "NIDOBI", CStr(gintNIDOBI))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckNIDOJS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNIDOJS.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckNIDOJS.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintONAJIJS = 0 Then jc = 1
			gintONAJIJS = 0
		Else
			If Not gintONAJIJS = 1 Then jc = 1
			gintONAJIJS = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "ONAJIJS", CStr(gintONAJIJS))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckNIDOSEN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNIDOSEN.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckNIDOSEN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintONAJIJSEN = 0 Then jc = 1
			gintONAJIJSEN = 0
		Else
			If Not gintONAJIJSEN = 1 Then jc = 1
			gintONAJIJSEN = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "ONAJIJSEN", CStr(gintONAJIJSEN))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckNoTndm_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNoTndm.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintNoTndm = 0 Then jc = 1
			gintNoTndm = 0
		Else
			If Not gintNoTndm = 1 Then jc = 1
			gintNoTndm = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "NOTNDM", CStr(gintNoTndm))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckObi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckObi.CheckStateChanged
		Dim jc As Integer
		jc = 0
		If sFin = 0 Then Exit Sub
		
		' Unchecking makes gintOBIFLG negative and re-enables the whole group that checking locks.
		' gintONAJI becomes positive again and is pushed back into CheckNIDO.
		If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			jc = 1
			gintOBIFLG = -Math.Abs(gintOBIFLG)
			TextObi.Enabled = False
			CheckNIDOBI.Enabled = False
			gintONAJI = Math.Abs(gintONAJI)
			CheckABC.Enabled = True
			CheckNIDO.Enabled = True
			' gintONAJI and gintNoTndm are cast straight to CheckState, so they must be 0, 1 or 2
			' here. Assigning a different state raises that box's own handler, which saves the
			' value.
			CheckNIDO.CheckState = CType(gintONAJI, System.Windows.Forms.CheckState)
			' The two sub-options are re-enabled only when the restored gintONAJI is on.
			If gintONAJI > 0 Then 
				CheckNIDOJS.Enabled = True
				CheckNIDOSEN.Enabled = True
			End If
			
			CheckNoTndm.CheckState = CType(gintNoTndm, System.Windows.Forms.CheckState)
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
			' When checked, a repaint is requested only if the flag was negative before.
			If Not gintOBIFLG = Math.Abs(gintOBIFLG) Then jc = 1
			gintOBIFLG = Math.Abs(gintOBIFLG)
			TextObi.Enabled = True
			CheckNIDOBI.Enabled = True
			' gintONAJI is negated rather than zeroed, so its choice returns when CheckObi is
			' unchecked. It is not saved here because CheckNIDO's state is not touched.
			gintONAJI = -Math.Abs(gintONAJI)
			gintTCLSRen = 0
			
			' Unchecking CheckCLREN and CheckNoTndm raises their handlers, which save 0 under
			' their own keys. CheckCLREN's handler also always calls sfrmPaintALLnMe.
			CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
			CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked
			gintNoTndm = 0
			' gintABC is zeroed before its box is unchecked, so the raised CheckABC handler finds
			' no change and skips its repaint while still saving 0.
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
		' Only OBIFLG is saved directly here. The other options changed above are saved by the
		' handlers their CheckState assignments raised.
		Call SaveSetting("nordaLixT", "OPTION", "OBIFLG", CStr(gintOBIFLG))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckOSIDASI_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckOSIDASI.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckOSIDASI.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintOSIDASI = 0
		Else
			gintOSIDASI = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OSIDASI", CStr(gintOSIDASI))
	End Sub
	
	
	Private Sub CheckOSIDASIRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckOSIDASIRoom.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckOSIDASIRoom.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintOSIDASIRoom = 0
		Else
			gintOSIDASIRoom = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OSIDASIR", CStr(gintOSIDASIRoom))
	End Sub
	
	
	Private Sub CheckREN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckREN.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		If CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			jc = 1
			' Unchecking always repaints and keeps the count as a negative number.
			gintOPTREN = -Math.Abs(gintOPTREN)
			TextRen.Enabled = False
			CheckRENBRK.Enabled = False
		Else
			If Not gintOPTREN = Math.Abs(gintOPTREN) Then jc = 1
			gintOPTREN = Math.Abs(gintOPTREN)
			' A stored 0 has no magnitude to restore, so checking falls back to 3 and shows it in
			' TextRen.
			If gintOPTREN = 0 Then
				gintOPTREN = 3
				TextRen.Text = "3"
			End If
			TextRen.Enabled = True
			' CheckRENBRK is enabled only when gintHiruyasumi is positive, even with this option
			' on.
			If gintHiruyasumi > 0 Then
				CheckRENBRK.Enabled = True
			Else
				CheckRENBRK.Enabled = False
			End If
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTREN", CStr(gintOPTREN))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub CheckRENBRK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRENBRK.CheckStateChanged
		Dim jc As Integer
		If sFin = 0 Then Exit Sub
		jc = 0
		
		' The saved value is inverted relative to the box: unchecked saves 1 and checked saves 0.
		If CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			If Not gintOPTRENBRK = 1 Then jc = 1
			gintOPTRENBRK = 1
		Else
			If Not gintOPTRENBRK = 0 Then jc = 1
			gintOPTRENBRK = 0
		End If
		Call SaveSetting("nordaLixT", "OPTION", "OPTRENBRK", CStr(gintOPTRENBRK))
		If jc = 1 Then Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckSMASK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSMASK.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckSMASK.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintSMASK = 0
		Else
			gintSMASK = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "SMASK", CStr(gintSMASK))
		Call sfrmPaintALLnMe(Me)
	End Sub
	
	
	Private Sub CheckTEIAN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTEIAN.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckTEIAN.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			gintTEIAN = 0
		Else
			gintTEIAN = 1
		End If
		Call SaveSetting("nordaLixT", "OPTION", "TEIAN", CStr(gintTEIAN))
	End Sub
	
	
	Private Sub CheckTryLIMIT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTryLIMIT.CheckStateChanged
		If sFin = 0 Then Exit Sub
		If CheckTryLIMIT.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			' The sign keeps the limit while the option is off.
			gintTryLIMIT = -Math.Abs(gintTryLIMIT)
		Else
			gintTryLIMIT = Math.Abs(gintTryLIMIT)
			' Checking with a magnitude of 5 or less replaces it with 30. For example, -3 becomes
			' 3 and then 30, while -40 becomes 40.
			If gintTryLIMIT <= 5 Then
				gintTryLIMIT = 30
			End If
		End If
		' TextTRY always shows the magnitude, never the minus sign.
		TextTRY.Text = CStr(Math.Abs(gintTryLIMIT))
		Call SaveSetting("nordaLixT", "OPTION", "OPTTRYLIMIT", CStr(gintTryLIMIT))
	End Sub

	Private Sub ComboL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ComboL.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter commits the current selection. Esc first resets SelectedIndex to L0 and then runs
        ' the same commit through ComboL_Leave.
        Select Case KeyAscii
            Case 13
                KeyAscii = 0
                Call ComboL_Leave(ComboL, New System.EventArgs())
            Case 27
                ComboL.SelectedIndex = L0
                KeyAscii = 0
                Call ComboL_Leave(ComboL, New System.EventArgs())
        End Select
        ' Both keys are replaced by Chr(0) and marked Handled, so the combo never receives them.
        ' Other keys pass through unchanged.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
	End Sub

    ''' <summary>
    ''' Commits the ComboL selection to grdABC cell (jnum, JNO) and to gintOPTKam(jnum - 1, JNO);
    ''' the grid column is one ahead of the array's first index. Column 1 is never written.
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboL.Leave
        If jnum > 1 Then
            ' A new, non-negative selection counts as an edit: TesuCNT and ItteCount increase and
            ' gintUpdateFlg is set. sItteO runs before gintOPTKam is overwritten, so it sees the
            ' old value.
            If ComboL.SelectedIndex <> gintOPTKam(jnum - 1, JNO) And ComboL.SelectedIndex >= 0 Then
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                Call sItteO()

                ' gintOPTKamMAX tracks the highest row number edited so far.
                If JNO > gintOPTKamMAX Then gintOPTKamMAX = JNO
                If ComboL.SelectedIndex >= 0 Then
                    gintOPTKam(jnum - 1, JNO) = ComboL.SelectedIndex
                    ' Because combo index equals lesson number (see LessonCHG), the index is
                    ' stored as is and the cell shows the trimmed lesson name. Choosing the blank
                    ' entry stores 0.
                    grdABC.Item(jnum, JNO).Value = Trim(Lesson(gintOPTKam(jnum - 1, JNO)).strName)
                End If
            Else
                ' With no new selection, the cell is rewritten from the stored value, discarding
                ' whatever the combo showed.
                grdABC.Item(jnum, JNO).Value = Trim(Lesson(gintOPTKam(jnum - 1, JNO)).strName)
            End If
        ElseIf jnum = 1 Then
        End If
        ' The combo is hidden on every path, including column 1.
        ComboL.Visible = False

    End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' On Error Resume Next keeps an error raised while closing from leaving the click handler.
		On Error Resume Next
		Me.Close()
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' Hides the lesson panel that CommandABC opens.
		Picture2.Visible = False
		Call sfrmPaintALLnMe(Me)
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		
		On Error Resume Next
		' Show, BringToFront and restoring the window state together bring frmOptionSP forward
		' whether it was hidden, behind other windows or minimised.
		Call frmOptionSP.Show()
		Call frmOptionSP.BringToFront()
		frmOptionSP.WindowState = System.Windows.Forms.FormWindowState.Normal
		
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' Hides the mask panel that CommandMASK opens.
		Picture5.Visible = False
		Call sfrmPaintALLnMe(Me)
	End Sub

	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Call frmOptionV.Show()
        Call frmOptionV.BringToFront()
        frmOptionV.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
	
	Private Sub CommandABC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandABC.Click
		Picture2.Visible = True
		Picture2.Enabled = True
		
		' The lesson list is rebuilt before painting, so ComboL reflects the current lessons
		' whenever the panel opens.
		Call LessonCHG()
		Call Picture2_Paint(Picture2)
		
	End Sub
	
	Private Sub CommandMASK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASK.Click
		Picture5.Visible = True
		Picture5.Enabled = True
		
		Call Picture5_Paint()
	End Sub
	
	Private Sub CommandMASKT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKT.Click
		
		' The dialog is modal with mdi2019 as owner, so sfrmPaintALLnMe runs only after it closes.
		Call frmMTeachSEL.ShowDialog(mdi2019)
		Call sfrmPaintALLnMe(Me)
		
		
	End Sub
End Class
