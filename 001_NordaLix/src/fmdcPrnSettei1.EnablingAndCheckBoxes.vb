' Enables and orders the options of a print-settings form and records each change in fields of
' prin. sEnblCtrl first disables every option, then re-enables groups according to
' prin.gintPrnBANGO and prin.gintCSVSenflg. Each FrameN_SET copies its frame's Enabled value onto
' that frame's child controls, so it must run after the frame itself changes. The check-box
' handlers copy their state into prin and, while sFin is True, refresh TextBox1 with
' fileinout.FunTempWrite(). The four ordered groups (Cls, Tea, Rom, Lsn) each keep a selection
' count in element 0 of a prin array and each box's order number in elements 1 to 4, shown in the
' matching text box; the Paint routines then move the rows to match that order.
Option Strict Off
Option Explicit On

Partial Friend Class fmdcPrnSettei1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Forwards a double-click on any of the six Option2 buttons to Option2_DblClick, using the
	''' button's Tag as the index; with Option Strict Off, Tag is converted to Integer at run time.
	''' </summary>
	Private Sub Option2_MouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseDoubleClick, _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick, _Option2_0.MouseDoubleClick
		Dim Index As Integer = eventSender.Tag
		Option2_DblClick(Index)
	End Sub

	''' <summary>
	''' A click counts as a double-click when e.Clicks is 2, or when the static flag is already set;
	''' the flag is True only during the DoEvents call, so a second click handled inside that
	''' DoEvents re-enters this handler and is passed on as a double-click.
	''' </summary>
	Private Sub Option2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseClick, _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick, _Option2_0.MouseClick
		
		System.Windows.Forms.Application.DoEvents()
		Static clicked As Boolean = False
        If clicked Or e.Clicks = 2 Then
			Option2_MouseDoubleClick(sender, e)
			clicked = False
		Else
			clicked = True
			System.Windows.Forms.Application.DoEvents()
			clicked = False
		End If
	End Sub
	
	''' <summary>
	''' Same pattern as Option2_MouseClick, with its own static flag.
	''' </summary>
	Private Sub Option2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseDown, _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown, _Option2_0.MouseDown
		
		System.Windows.Forms.Application.DoEvents()
		Static selected As Boolean = False
        If selected Or e.Clicks = 2 Then
			Option2_MouseDoubleClick(sender, e)
			selected = False
		Else
			selected = True
			System.Windows.Forms.Application.DoEvents()
			selected = False
		End If
	End Sub
	
	''' <summary>
	''' Same pattern as Option2_MouseClick, with its own static flag.
	''' </summary>
	Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_5.MouseUp, _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp, _Option2_0.MouseUp
		
		System.Windows.Forms.Application.DoEvents()
		Static Released As Boolean = False
        If Released Or e.Clicks = 2 Then
			Option2_MouseDoubleClick(sender, e)
			Released = False
		Else
			Released = True
			System.Windows.Forms.Application.DoEvents()
			Released = False
		End If
	End Sub
	
	''' <summary>
	''' Sets which print options can be used for the current prin.gintPrnBANGO and
	''' prin.gintCSVSenflg, and keeps CommandDate tied to the CheckDATE state.
	''' </summary>
	Private Sub sEnblCtrl()
		Dim ko As Integer
		
		' Every option starts disabled, so any control that no case below enables stays off.
		OptSen(0).Enabled = False
		OptSen(1).Enabled = False
		ChkScls.Enabled = False
		CheckSuchi.Enabled = False
		OptsenM(0).Enabled = False
		OptsenM(1).Enabled = False
		ChkTate.Enabled = False
		CheckPrnALL.Enabled = False
		CheckMoji.Enabled = False
		OptionMoji(0).Enabled = False
		OptionMoji(1).Enabled = False
		OptionMoji(2).Enabled = False
		ChkNaname.Enabled = False
		CheckDATE.Enabled = False
		CommandDate.Enabled = False
		comPrnSetOK(4).Enabled = False
		
		' Each frame's Enabled is set before its FrameN_SET call, because that call reads the
		' frame's value and copies it to the child controls.
		Frame4.Enabled = False
		Frame4_SET()
		Frame5.Enabled = False
        Frame5_SET()
        Frame6.Enabled = False
        Frame6_SET()
        Frame7.Enabled = False
        Frame7_SET()
        Frame8.Enabled = False
        Frame8_SET()
        Frame9.Enabled = False
        Frame9_SET()

        ' Enables at most one of Frame4, Frame5, Frame8 or Frame9; for example, 7 enables Frame4
        ' and its chkTea boxes, while values matching no case leave all four frames disabled.
        Select Case prin.gintPrnBANGO
        '2019.4.11 Field　追加
            Case 1, 2, 3, 6, 32 To 37

            Case 5, 8
                Frame5.Enabled = True
                Frame5_SET()
            Case 4, 7
                Frame4.Enabled = True
                Frame4_SET()
            Case 10, 11
                Frame8.Enabled = True
                Frame8_SET()
            Case 12
                Frame9.Enabled = True
                Frame9_SET()
        End Select
        'end 2019.4.11
		
        If prin.gintCSVSenflg = 1 Then
            ChkScls.Enabled = True
            OptsenM(0).Enabled = True
            OptsenM(1).Enabled = True
            CheckSuchi.Enabled = False
        Else
            ChkScls.Enabled = False
            OptsenM(0).Enabled = True
            OptsenM(1).Enabled = True
            CheckSuchi.Enabled = True
        End If
		
		
		' This second pass uses the same value, but here 37 has its own case; OptSen, Frame6 and
		' Frame7 are enabled only for 4, 5, 7, 8, 10, 11 and 12.
		Select Case prin.gintPrnBANGO
            Case 1, 2, 3, 6, 32 To 36

            Case 4, 5, 10
                OptSen(0).Enabled = True
                OptSen(1).Enabled = True

                If prin.gintCSVSenflg = 1 Then
                    ChkScls.Enabled = True
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                    CheckSuchi.Enabled = False
                Else
                    ChkScls.Enabled = False
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                    CheckSuchi.Enabled = True
                End If
                CheckMoji.Enabled = True
                OptionMoji(0).Enabled = True
                OptionMoji(1).Enabled = True
                OptionMoji(2).Enabled = True
                ChkNaname.Enabled = True
                CheckDATE.Enabled = True
                ' CheckState 1 means Checked, so the date button becomes usable only when the date
                ' box is already ticked.
                If CheckDATE.CheckState = 1 Then
                    CommandDate.Enabled = True
                End If
                Frame6.Enabled = True
                Frame6_SET()
                Frame7.Enabled = True
                Frame7_SET()

            Case 7, 8, 11, 12
                OptSen(0).Enabled = True
                OptSen(1).Enabled = True
                ' A checked OptSen(0) overrides the earlier prin.gintCSVSenflg block: CheckSuchi
                ' is enabled and both OptsenM buttons are disabled, even when prin.gintCSVSenflg
                ' is 1.
                If OptSen(0).Checked = True Then
                    CheckSuchi.Enabled = True
                    OptsenM(0).Enabled = False
                    OptsenM(1).Enabled = False
                Else
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                End If
                ' ChkTate and CheckPrnALL are enabled only in this case.
                ChkTate.Enabled = True
                CheckPrnALL.Enabled = True
                CheckMoji.Enabled = True
                OptionMoji(0).Enabled = True
                OptionMoji(1).Enabled = True
                OptionMoji(2).Enabled = True
                ChkNaname.Enabled = True
                CheckDATE.Enabled = True
                If CheckDATE.CheckState = 1 Then
                    CommandDate.Enabled = True
                End If
                Frame6.Enabled = True
                Frame6_SET()
                Frame7.Enabled = True
                Frame7_SET()

            ' For 37, comPrnSetOK(4) is the only control enabled.
            Case 37
                comPrnSetOK(4).Enabled = True

            Case Else
                ko = ko
				
		End Select
	End Sub
	
	''' <summary>
	''' Copies Frame4's Enabled value onto its four chkTea boxes; the other FrameN_SET routines do
	''' the same for their own controls, covering optLetter 1 to 6 for Frame6 and Option1 0 to 2 for
	''' Frame7.
	''' </summary>
	Private Sub Frame4_SET()
        chkTea(0).Enabled = Frame4.Enabled
        chkTea(1).Enabled = Frame4.Enabled
        chkTea(2).Enabled = Frame4.Enabled
        chkTea(3).Enabled = Frame4.Enabled
	End Sub
	
	Private Sub Frame5_SET()
        chkCls(0).Enabled = Frame5.Enabled
        chkCls(1).Enabled = Frame5.Enabled
        chkCls(2).Enabled = Frame5.Enabled
        chkCls(3).Enabled = Frame5.Enabled
	End Sub
	
	Private Sub Frame6_SET()
        optLetter(1).Enabled = Frame6.Enabled
        optLetter(2).Enabled = Frame6.Enabled
        optLetter(3).Enabled = Frame6.Enabled
        optLetter(4).Enabled = Frame6.Enabled
        optLetter(5).Enabled = Frame6.Enabled
        optLetter(6).Enabled = Frame6.Enabled
	End Sub
	
	Private Sub Frame7_SET()
        Option1(0).Enabled = Frame7.Enabled
        Option1(1).Enabled = Frame7.Enabled
        Option1(2).Enabled = Frame7.Enabled
	End Sub
	
	Private Sub Frame8_SET()
        chkRom(0).Enabled = Frame8.Enabled
        chkRom(1).Enabled = Frame8.Enabled
        chkRom(2).Enabled = Frame8.Enabled
        chkRom(3).Enabled = Frame8.Enabled
	End Sub
	
	Private Sub Frame9_SET()
        chkLsn(0).Enabled = Frame9.Enabled
        chkLsn(1).Enabled = Frame9.Enabled
        chkLsn(2).Enabled = Frame9.Enabled
        '2019.4.11 tag
        chkLsn(3).Enabled = Frame9.Enabled
	End Sub
	
	''' <summary>
	''' Moves each txtCls/chkCls pair to a row position: a checked box goes to the row given by its
	''' order number, and the unchecked boxes follow in index order after the checked ones. Each row
	''' is 240 / 15 = 16 units divided by 定義.GSngSysFntHRatio; for example, order 2 with a ratio of
	''' 1 gives Top 32.
	''' </summary>
	Private Sub ClsPaint()
		Dim gi_Renamed As Integer
		Dim ko As Integer
		
		gi_Renamed = 0
		For ko = 0 To 3
			If chkCls(ko).CheckState = 1 Then
				' Prefixing "0" turns empty text into 0, which puts that row at Top 0; non-numeric
				' text, or a number beyond the Short range, makes CShort throw.
				txtCls(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtCls(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				chkCls(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtCls(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				gi_Renamed = gi_Renamed + 1
			End If
		Next ko
		
		' gi_Renamed still holds the checked count, so with 2 boxes checked the first unchecked
		' box goes to row 3 (Top 48 at ratio 1).
		For ko = 0 To 3
			If chkCls(ko).CheckState <> 1 Then
				gi_Renamed = gi_Renamed + 1
				txtCls(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
				chkCls(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
			End If
		Next ko
	End Sub
	
	''' <summary>
	''' Applies the same layout rule as ClsPaint to txtTea and chkTea.
	''' </summary>
	Private Sub TeaPaint()
		Dim gi_Renamed As Integer
		Dim ko As Integer
		gi_Renamed = 0
		For ko = 0 To 3
			If chkTea(ko).CheckState = 1 Then
				txtTea(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtTea(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				chkTea(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtTea(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				gi_Renamed = gi_Renamed + 1
			End If
		Next ko
		
		For ko = 0 To 3
			If chkTea(ko).CheckState <> 1 Then
				gi_Renamed = gi_Renamed + 1
				txtTea(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
				chkTea(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
			End If
		Next ko
	End Sub
	
	''' <summary>
	''' Applies the same layout rule as ClsPaint to txtRom and chkRom.
	''' </summary>
	Private Sub RomPaint()
		Dim gi_Renamed As Integer
		Dim ko As Integer
		gi_Renamed = 0
		For ko = 0 To 3
			If chkRom(ko).CheckState = 1 Then
				txtRom(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtRom(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				chkRom(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtRom(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				gi_Renamed = gi_Renamed + 1
			End If
		Next ko
		
		For ko = 0 To 3
			If chkRom(ko).CheckState <> 1 Then
				gi_Renamed = gi_Renamed + 1
				txtRom(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
				chkRom(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
			End If
		Next ko
	End Sub
	
	''' <summary>
	''' Applies the same layout rule as ClsPaint to txtLsn and chkLsn.
	''' </summary>
	Private Sub LsnPaint()
		Dim gi_Renamed As Integer
		Dim ko As Integer
		gi_Renamed = 0
		For ko = 0 To 3
			If chkLsn(ko).CheckState = 1 Then
				txtLsn(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtLsn(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				chkLsn(ko).Top = CInt(1 / 15 * (CShort("0" & Trim(txtLsn(ko).Text)) * 240) / 定義.GSngSysFntHRatio)
				gi_Renamed = gi_Renamed + 1
			End If
		Next ko
		
		For ko = 0 To 3
			If chkLsn(ko).CheckState <> 1 Then
				gi_Renamed = gi_Renamed + 1
				txtLsn(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
				chkLsn(ko).Top = CInt(1 / 15 * (gi_Renamed * 240) / 定義.GSngSysFntHRatio)
			End If
		Next ko
	End Sub
	
	Private Sub CheckDATE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDATE.CheckStateChanged
		
		' The state is stored before the sFin test, so it is recorded even while sFin is False; in
		' that case nothing is enabled or disabled and TextBox1 is not refreshed.
		prin.gintCSVDATE = CheckDATE.CheckState
		If sFin = False Then Exit Sub
		If CheckDATE.CheckState = 1 Then
			CommandDate.Enabled = True
			' When prin.gstrCSVDATE(1) is empty, ticking the box opens the date dialog at once
			' through CommandDate_Click.
			If prin.gstrCSVDATE(1) = "" Then
				CommandDate_Click(CommandDate, New System.EventArgs())
			End If
		Else
			CommandDate.Enabled = False
		End If
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
		
	End Sub
	
	Private Sub CheckMoji_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMoji.CheckStateChanged
		
		prin.gintFileMoji = CheckMoji.CheckState
		If sFin = False Then Exit Sub
		' Any nonzero state, including Indeterminate (2), enables the three OptionMoji buttons.
		If prin.gintFileMoji > 0 Then
			OptionMoji(0).Enabled = True
			OptionMoji(1).Enabled = True
			OptionMoji(2).Enabled = True
		Else
			OptionMoji(0).Enabled = False
			OptionMoji(1).Enabled = False
			OptionMoji(2).Enabled = False
		End If
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
		
	End Sub
	
	Private Sub CheckPrnALL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckPrnALL.CheckStateChanged
		' Only the stored flag changes here; which controls are enabled is left to sEnblCtrl and
		' ChkTate.
		prin.gintCSVALLFLG = CheckPrnALL.CheckState
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
	End Sub
	
	Private Sub CheckSuchi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSuchi.CheckStateChanged
		
		prin.gintCSVSenUchiflg = CheckSuchi.CheckState
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
		
	End Sub
	
	''' <summary>
	''' Keeps the chkCls boxes numbered 1..n in the order they were checked, stores that numbering
	''' in prin.gintCCflg, refuses to uncheck the last box, then relays out the rows and refreshes
	''' TextBox1.
	''' </summary>
	Private Sub chkCls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkCls_3.CheckStateChanged, _chkCls_2.CheckStateChanged, _chkCls_1.CheckStateChanged, _chkCls_0.CheckStateChanged
		Dim Index As Integer = eventSender.Tag
		
		' This test lets the revert below (disable, re-check, enable) restore the box without
		' running this logic a second time for the change it causes.
		If chkCls(Index).Enabled = False Then
			Exit Sub
		End If
		
		If sFin = False Then
			Exit Sub
		End If
		
		Dim ko As Integer
		Dim w_Renamed As Integer
		
		w_Renamed = 0
		For ko = 0 To 3
			If chkCls(ko).CheckState = 1 Then
				w_Renamed = w_Renamed + 1
			End If
		Next ko
		' When the change left no box checked, a message box says at least one detail row is
		' required, and the box is checked again.
		If w_Renamed = 0 Then
			MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "出力設定")
			chkCls(Index).Enabled = False
			chkCls(Index).CheckState = 1
			chkCls(Index).Enabled = True
		Else
			
                ' A newly checked box with empty text gets the next number; for example, with a
                ' count of 2 it gets 3, and the count becomes 3.
                If Trim(txtCls(Index).Text) = "" And chkCls(Index).CheckState = 1 Then
                    prin.gintCCflg(Index + 1) = prin.gintCCflg(0) + 1
                    prin.gintCCflg(0) = prin.gintCCflg(0) + 1
                    txtCls(Index).Text = CStr(prin.gintCCflg(0))
                Else
                    ' Removal example: boxes 0, 1 and 2 hold 1, 2 and 3. Unchecking box 1 removes
                    ' 2 and lowers the count to 3 - 1 = 2; the loop then changes box 2's number
                    ' from 3 to 2, which leaves 1, blank, 2.
                    w_Renamed = CShort("0" & txtCls(Index).Text)
                    txtCls(Index).Text = ""
                    prin.gintCCflg(Index + 1) = 0
                    prin.gintCCflg(0) = prin.gintCCflg(0) - 1
                    ' ko runs from 1 to 4 to cover array elements 1 to 4, which belong to boxes 0
                    ' to 3 (ko - 1); every number above the removed one drops by one, so the
                    ' numbering stays without gaps.
                    For ko = 1 To 4 ' 2019.4.3 対象範囲増やします
                        If prin.gintCCflg(ko) > w_Renamed Then
                            prin.gintCCflg(ko) = prin.gintCCflg(ko) - 1
                            If prin.gintCCflg(ko) > 0 Then
                                txtCls(ko - 1).Text = CStr(prin.gintCCflg(ko))
                            Else
                                txtCls(ko - 1).Text = ""
                            End If
                        End If
                    Next ko
                End If
                ClsPaint()
                If sFin = True Then
                    TextBox1.Text = fileinout.FunTempWrite()
                End If
            End If
	End Sub
	
	''' <summary>
	''' Uses the same numbering scheme as chkCls_CheckStateChanged, on prin.gintLCflg and txtLsn;
	''' here the branch taken depends only on whether txtLsn is empty, not on the new check state.
	''' </summary>
	Private Sub chkLsn_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkLsn_3.CheckStateChanged, _chkLsn_2.CheckStateChanged, _chkLsn_1.CheckStateChanged, _chkLsn_0.CheckStateChanged
		Dim Index As Integer = eventSender.Tag
		
		If chkLsn(Index).Enabled = False Then
			Exit Sub
		End If
		
		If sFin = False Then
			Exit Sub
		End If
		
		Dim ko As Integer
		Dim w_Renamed As Integer
		
		w_Renamed = 0
        For ko = 0 To 3
            If chkLsn(ko).CheckState = 1 Then
                w_Renamed = w_Renamed + 1
            End If
        Next ko
		If w_Renamed = 0 Then
			MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "出力設定")
			chkLsn(Index).Enabled = False
			chkLsn(Index).CheckState = 1
			chkLsn(Index).Enabled = True
		Else
			If Trim(txtLsn(Index).Text) = "" Then
                prin.gintLCflg(Index + 1) = prin.gintLCflg(0) + 1
                prin.gintLCflg(0) = prin.gintLCflg(0) + 1
                txtLsn(Index).Text = CStr(prin.gintLCflg(0))
			Else
                w_Renamed = CShort("0" & txtLsn(Index).Text)
                txtLsn(Index).Text = ""
                prin.gintLCflg(Index + 1) = 0
                prin.gintLCflg(0) = prin.gintLCflg(0) - 1
                For ko = 1 To 4 ' 2019.4.3 対象範囲を増やす
                    If prin.gintLCflg(ko) > w_Renamed Then
                        prin.gintLCflg(ko) = prin.gintLCflg(ko) - 1
                        If prin.gintLCflg(ko) > 0 Then
                            txtLsn(ko - 1).Text = CStr(prin.gintLCflg(ko))
                        Else
                            txtLsn(ko - 1).Text = ""
                        End If
                    End If
                Next ko
            End If
            ' Relays out the rows only after the numbers are final, because LsnPaint reads them
            ' from the text boxes.
            LsnPaint()
            If sFin = True Then
                TextBox1.Text = fileinout.FunTempWrite()
            End If
        End If
	End Sub
	
	Private Sub ChkNaname_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkNaname.CheckStateChanged
		
		' Stores the state on every change; TextBox1 is refreshed only while sFin is True.
		prin.gintCSVKome = ChkNaname.CheckState
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the same numbering scheme on prin.gintRCflg and txtRom; sFin is tested before Enabled,
	''' and, as with chkLsn, only empty text selects the add branch.
	''' </summary>
	Private Sub chkRom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkRom_3.CheckStateChanged, _chkRom_2.CheckStateChanged, _chkRom_1.CheckStateChanged, _chkRom_0.CheckStateChanged
		Dim Index As Integer = eventSender.Tag
		
		If sFin = False Then
			Exit Sub
		End If
		If chkRom(Index).Enabled = False Then
			Exit Sub
		End If
		
		Dim ko As Integer
		Dim w_Renamed As Integer
		
		w_Renamed = 0
        For ko = 0 To 3
            If chkRom(ko).CheckState = 1 Then
                w_Renamed = w_Renamed + 1
            End If
        Next ko
		If w_Renamed = 0 Then
			MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "出力設定")
			chkRom(Index).Enabled = False
			chkRom(Index).CheckState = 1
			chkRom(Index).Enabled = True
		Else
			If Trim(txtRom(Index).Text) = "" Then
                prin.gintRCflg(Index + 1) = prin.gintRCflg(0) + 1
                prin.gintRCflg(0) = prin.gintRCflg(0) + 1
                txtRom(Index).Text = CStr(prin.gintRCflg(0))
			Else
                w_Renamed = CShort("0" & txtRom(Index).Text)
                txtRom(Index).Text = ""
                prin.gintRCflg(Index + 1) = 0
                prin.gintRCflg(0) = prin.gintRCflg(0) - 1
                For ko = 1 To 4 '2019.4.3対象範囲増やす

                    If prin.gintRCflg(ko) > w_Renamed Then
                        prin.gintRCflg(ko) = prin.gintRCflg(ko) - 1
                        If prin.gintRCflg(ko) > 0 Then
                            txtRom(ko - 1).Text = CStr(prin.gintRCflg(ko))
                        Else
                            txtRom(ko - 1).Text = ""
                        End If
                    End If
                Next ko
            End If
            RomPaint()
            If sFin = True Then
                TextBox1.Text = fileinout.FunTempWrite()
            End If
        End If
	End Sub
	
	Private Sub ChkScls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkScls.CheckStateChanged
		' Stores the state on every change; TextBox1 is refreshed only while sFin is True.
		prin.gintCSVSenClsflg = ChkScls.CheckState
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
	End Sub
	
	Private Sub ChkTate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTate.CheckStateChanged
		
		' CheckPrnALL can be used only while ChkTate is unchecked (state 0); this rule applies
		' even while sFin is False.
		prin.gintCSVTateFlg = ChkTate.CheckState
		If ChkTate.CheckState = 0 Then
			CheckPrnALL.Enabled = True
		Else
			CheckPrnALL.Enabled = False
		End If
		If sFin = True Then
			TextBox1.Text = fileinout.FunTempWrite()
		End If
	End Sub
	
	''' <summary>
	''' Uses the same numbering scheme on prin.gintTCflg and txtTea, with the same empty-text test
	''' as chkLsn.
	''' </summary>
	Private Sub chkTea_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkTea_3.CheckStateChanged, _chkTea_2.CheckStateChanged, _chkTea_1.CheckStateChanged, _chkTea_0.CheckStateChanged
		Dim Index As Integer = eventSender.Tag
		
		If sFin = False Then
			Exit Sub
		End If
		If chkTea(Index).Enabled = False Then
			Exit Sub
		End If
		
		Dim ko As Integer
		Dim w_Renamed As Integer
		
		w_Renamed = 0
        For ko = 0 To 3
            If chkTea(ko).CheckState = 1 Then
                w_Renamed = w_Renamed + 1
            End If
        Next ko
		If w_Renamed = 0 Then
			MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "出力設定")
			chkTea(Index).Enabled = False
			chkTea(Index).CheckState = 1
			chkTea(Index).Enabled = True
		Else
			If Trim(txtTea(Index).Text) = "" Then
                prin.gintTCflg(Index + 1) = prin.gintTCflg(0) + 1
                prin.gintTCflg(0) = prin.gintTCflg(0) + 1
                txtTea(Index).Text = CStr(prin.gintTCflg(0))
			Else
                w_Renamed = CShort("0" & txtTea(Index).Text)
                txtTea(Index).Text = ""
                prin.gintTCflg(Index + 1) = 0
                prin.gintTCflg(0) = prin.gintTCflg(0) - 1
                For ko = 1 To 4 '2019.4.3 対象範囲が増えます
                    If prin.gintTCflg(ko) > w_Renamed Then
                        prin.gintTCflg(ko) = prin.gintTCflg(ko) - 1
                        If prin.gintTCflg(ko) > 0 Then
                            txtTea(ko - 1).Text = CStr(prin.gintTCflg(ko))
                        Else
                            txtTea(ko - 1).Text = ""
                        End If
                    End If
                Next ko
            End If
            ' TeaPaint reads the order numbers back from txtTea, so it runs after the renumbering.
            TeaPaint()
            If sFin = True Then
                TextBox1.Text = fileinout.FunTempWrite()
            End If
        End If
	End Sub
	
	Private Sub Command1_Click()
		
	End Sub
	
	''' <summary>
	''' Sets prin.gintPCDateFlg to 1 and then shows frmDateSet modally with mdi2019 as owner, so the
	''' caller, including CheckDATE_CheckStateChanged, continues only after the dialog closes.
	''' </summary>
	Private Sub CommandDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDate.Click
		
		prin.gintPCDateFlg = 1
		frmDateSet.ShowDialog(mdi2019)
		
	End Sub
End Class
