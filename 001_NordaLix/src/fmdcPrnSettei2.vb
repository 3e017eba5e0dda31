''' <summary>
''' A dialog that loads shared global output settings into its controls, lets the user change them,
''' and writes them back to those globals, and for some settings to VB registry settings as well.
''' Load builds the control arrays and fills the controls, and sFin keeps the change handlers idle
''' until loading is far enough along. gintPrnBANGO (14, 15 or 20) selects which of three
''' four-checkbox groups is enabled. Each group keeps a running order number per row in gintTPflg,
''' gintCPflg or gintRPflg, where element 0 is the count of numbered rows. On closing, the settings
''' are saved, and if the button tagged 2 closed the form, a follow-up form is shown for the
''' selected gintPrnBANGO.
''' </summary>
Friend Class fmdcPrnSettei2
	Inherits System.Windows.Forms.Form
	
	Dim indexCmbSet1 As Integer
	Dim indexCmbSet2 As Integer
	Dim indexCmbSet3 As Integer
	''' <summary>
	''' While False, every handler returns at once, so Load can assign control states without those
	''' assignments being treated as user edits.
	''' </summary>
	Dim sFin As Boolean = False
    ''' <summary>
    ''' Tag of the button that closed the form; FormClosing reads it to decide whether to open the
    ''' follow-up form.
    ''' </summary>
    Dim intcomPrinSetOK As Integer
	
	
	''' <summary>
	''' First disables all three frames and their checkboxes, then re-enables only the group
	''' matching gintPrnBANGO; any other value leaves all three disabled.
	''' </summary>
	Private Sub sEnblCtrl()
		
		
		   Frame4.Enabled = False
		   Frame4_SET()
		   Frame5.Enabled = False
		   Frame5_SET()
		   Frame8.Enabled = False
		   Frame8_SET()
		
		Select Case gintPrnBANGO
			Case 15
				Frame5.Enabled = True
                Frame5_SET()
				
			Case 14
				Frame4.Enabled = True
                Frame4_SET()
				
            Case 20
                Frame8.Enabled = True
                Frame8_SET()
				
		End Select
		
	End Sub
	
	''' <summary>
	''' Copies the frame's Enabled state to its four checkboxes; the Frame5 and Frame8 helpers do
	''' the same for chkCls and chkRom.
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

    Private Sub Frame8_SET()

        chkRom(0).Enabled = Frame8.Enabled
        chkRom(1).Enabled = Frame8.Enabled
        chkRom(2).Enabled = Frame8.Enabled
        chkRom(3).Enabled = Frame8.Enabled

    End Sub
	
	''' <summary>
	''' When checked and gstrPrintDATE(1) is still empty, the date dialog opens straight away so a
	''' date gets set.
	''' </summary>
	Private Sub CheckDATE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDATE.CheckStateChanged
		
		If sFin = False Then Exit Sub
		
		gintPrintDATE = CheckDATE.CheckState
		If CheckDATE.CheckState = 1 Then
			CommandDate.Enabled = True
			If gstrPrintDATE(1) = "" Then
				CommandDate_Click(CommandDate, New System.EventArgs())
			End If
		Else
			CommandDate.Enabled = False
		End If
		
	End Sub
	
	''' <summary>
	''' SaveSetting writes the flag under the section "Print" plus gstrPrtReg, so each value of
	''' gstrPrtReg keeps its own copy.
	''' </summary>
	Private Sub CheckFRAME_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckFRAME.CheckStateChanged
		
		If sFin = False Then Exit Sub
		
		gintFRAME = CheckFRAME.CheckState
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "FRAME", gintFRAME)
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Gives checked rows order numbers 1..gintCPflg(0) in click order and keeps them gap-free.
	''' Example: rows 0 and 2 numbered 1 and 2 (count 2); checking row 1 gives it 3 (count 3); then
	''' unchecking row 0 frees number 1, count becomes 2, and rows numbered above 1 shift down, so
	''' row 2 becomes 1 and row 1 becomes 2.
	''' </summary>
	Private Sub chkCls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkCls_0.CheckStateChanged, _chkCls_1.CheckStateChanged, _chkCls_2.CheckStateChanged, _chkCls_3.CheckStateChanged
		Dim n As Integer
		Dim w_flg As Integer
		
		If sFin = False Then Exit Sub
		' Tag holds the row index 0..3 and is used to index both chkCls and txtCls.
		Dim Index As Integer = eventSender.Tag
		If chkCls(Index).Enabled = False Then Exit Sub
		
		w_flg = 0
		For n = 0 To 3
			If chkCls(n).CheckState = 1 Then w_flg = w_flg + 1
		Next 
		' Blocks unchecking the last checked row. The box is rechecked while disabled so the
		' nested event returns at the Enabled test; its number and array entry were never cleared,
		' so the state stays consistent.
		If w_flg = 0 Then
			MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "HTML設定")
			chkCls(Index).Enabled = False
			chkCls(Index).CheckState = 1
			chkCls(Index).Enabled = True
			Exit Sub
		End If
		
		If Trim(txtCls(Index).Text) = "" And chkCls(Index).CheckState = 1 Then
			gintCPflg(Index + 1) = gintCPflg(0) + 1
			gintCPflg(0) = gintCPflg(0) + 1
			txtCls(Index).Text = CStr(gintCPflg(0))
		Else
			' Prefixing "0" makes an empty box convert to 0 instead of failing; "3" becomes "03",
			' which is 3.
			w_flg = CShort("0" & txtCls(Index).Text)
			txtCls(Index).Text = ""
			gintCPflg(Index + 1) = 0
			gintCPflg(0) = gintCPflg(0) - 1
			' Every number above the freed one drops by one, and a box whose number falls to 0 is
			' blanked.
			For n = 1 To 4
				If gintCPflg(n) > w_flg Then
					gintCPflg(n) = gintCPflg(n) - 1
					If gintCPflg(n) > 0 Then
						txtCls(n - 1).Text = CStr(gintCPflg(n))
					Else
						txtCls(n - 1).Text = ""
					End If
				End If
			Next 
		End If
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Same numbering scheme as chkCls, using gintRPflg and txtRom; here the add-or-remove choice
	''' rests on the text box alone, not on the check state.
	''' </summary>
	Private Sub chkRom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkRom_0.CheckStateChanged, _chkRom_1.CheckStateChanged, _chkRom_2.CheckStateChanged, _chkRom_3.CheckStateChanged
		Dim n As Integer
		Dim w_flg As Integer
		
		If sFin = False Then Exit Sub
		Dim Index As Integer = eventSender.Tag
		If chkRom(Index).Enabled = False Then Exit Sub
		
		w_flg = 0
		For n = 0 To 3
			If chkRom(n).CheckState = 1 Then w_flg = w_flg + 1
		Next 
        If w_flg = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "印刷設定")
            chkRom(Index).Enabled = False
            chkRom(Index).CheckState = 1
            chkRom(Index).Enabled = True
            Exit Sub
        End If
		
		If Trim(txtRom(Index).Text) = "" Then
			gintRPflg(Index + 1) = gintRPflg(0) + 1
			gintRPflg(0) = gintRPflg(0) + 1
			txtRom(Index).Text = CStr(gintRPflg(0))
		Else
			w_flg = CShort("0" & txtRom(Index).Text)
			txtRom(Index).Text = ""
			gintRPflg(Index + 1) = 0
			gintRPflg(0) = gintRPflg(0) - 1
			For n = 1 To 4
				If gintRPflg(n) > w_flg Then
					gintRPflg(n) = gintRPflg(n) - 1
					If gintRPflg(n) > 0 Then
						txtRom(n - 1).Text = CStr(gintRPflg(n))
					Else
						txtRom(n - 1).Text = ""
					End If
				End If
			Next 
		End If
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Persisted like the other flags, under "SenClsflg".
	''' </summary>
	Private Sub ChkScls_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkScls.CheckStateChanged
		
		If sFin = False Then Exit Sub
		
		gintSenClsflg = ChkScls.CheckState
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "SenClsflg", gintSenClsflg)
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' ChkScls is only usable while this box is checked; Load applies the same rule.
	''' </summary>
	Private Sub chksen_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chksen.CheckStateChanged
		
		If sFin = False Then Exit Sub
		
		gintSenflg = chksen.CheckState
		If chksen.CheckState = 1 Then
			ChkScls.Enabled = True
		Else
			ChkScls.Enabled = False
		End If
        SaveSetting("nordaLixT", "Print" & gstrPrtReg, "Senflg", gintSenflg)
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Same numbering scheme as chkCls, using gintTPflg and txtTea, again choosing on the text box
	''' alone.
	''' </summary>
	Private Sub chkTea_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkTea_0.CheckStateChanged, _chkTea_1.CheckStateChanged, _chkTea_2.CheckStateChanged, _chkTea_3.CheckStateChanged
		Dim n As Integer
		Dim w_flg As Integer
		
		If sFin = False Then Exit Sub
		Dim Index As Integer = eventSender.Tag
		If chkTea(Index).Enabled = False Then Exit Sub
		
		w_flg = 0
		For n = 0 To 3
			If chkTea(n).CheckState = 1 Then w_flg = w_flg + 1
		Next 
        If w_flg = 0 Then
            MsgBox("少なくとも一行の明細行を指定する必要があります。", MsgBoxStyle.OkOnly, "HTML設定")
            chkTea(Index).Enabled = False
            chkTea(Index).CheckState = 1
            chkTea(Index).Enabled = True
            Exit Sub
        End If
		
		If Trim(txtTea(Index).Text) = "" Then
			gintTPflg(Index + 1) = gintTPflg(0) + 1
			gintTPflg(0) = gintTPflg(0) + 1
			txtTea(Index).Text = CStr(gintTPflg(0))
		Else
			w_flg = CShort("0" & txtTea(Index).Text)
			txtTea(Index).Text = ""
			gintTPflg(Index + 1) = 0
			gintTPflg(0) = gintTPflg(0) - 1
			For n = 1 To 4
				If gintTPflg(n) > w_flg Then
					gintTPflg(n) = gintTPflg(n) - 1
					If gintTPflg(n) > 0 Then
						txtTea(n - 1).Text = CStr(gintTPflg(n))
					Else
						txtTea(n - 1).Text = ""
					End If
				End If
			Next 
		End If
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub CommandDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDate.Click
		
		' gintPCDateFlg is reset to 0 before the date dialog is shown modally with mdi2019 as
		' owner.
		gintPCDateFlg = 0
		frmDateSet.ShowDialog(mdi2019)
		
	End Sub
	
	''' <summary>
	''' The tag is stored before closing because FormClosing acts on it. Only buttons 0 and 2 are
	''' wired here, and tag 3 would not close the form.
	''' </summary>
	Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_0.Click, _comPrnSetOK_2.Click
		Dim Index As Integer = eventSender.Tag


        intcomPrinSetOK = Index
        Select Case Index
            Case 0          '閉じるをクリック
                Me.Close()
            Case 1          'プレビューへボタン
                Me.Close()
            Case 2          'HTML出力
                Me.Close()
            Case 3          '印刷
        End Select
		
	End Sub
	
    Private Sub fmdcPrnSettei2_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated

    End Sub

    Private Sub fmdcPrnSettei2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Option2 and optLetter are sized so that each control's index equals its Tag value (14,
		' 15, 20 and 1..6), leaving the other slots empty.
		ReDim Option1(2)
		Option1(0) = _Option1_0
		Option1(1) = _Option1_1
		Option1(2) = _Option1_2
		
		ReDim Option2(20)
		Option2(14) = _Option2_14
		Option2(15) = _Option2_15
		Option2(20) = _Option2_20
		
		ReDim Optsize(6)
		Optsize(0) = _Optsize_0
		Optsize(1) = _Optsize_1
		Optsize(2) = _Optsize_2
		Optsize(3) = _Optsize_3
		Optsize(4) = _Optsize_4
		Optsize(5) = _Optsize_5
		Optsize(6) = _Optsize_6
		
		ReDim chkCls(3)
		chkCls(0) = _chkCls_0
		chkCls(1) = _chkCls_1
		chkCls(2) = _chkCls_2
		chkCls(3) = _chkCls_3
		
		ReDim chkRom(3)
		chkRom(0) = _chkRom_0
		chkRom(1) = _chkRom_1
		chkRom(2) = _chkRom_2
		chkRom(3) = _chkRom_3
		
		ReDim chkTea(3)
		chkTea(0) = _chkTea_0
		chkTea(1) = _chkTea_1
		chkTea(2) = _chkTea_2
		chkTea(3) = _chkTea_3
		
		ReDim comPrnSetOK(2)
		comPrnSetOK(0) = _comPrnSetOK_0
		comPrnSetOK(2) = _comPrnSetOK_2
		
		ReDim optLetter(6)
		optLetter(1) = _optLetter_1
		optLetter(2) = _optLetter_2
		optLetter(3) = _optLetter_3
		optLetter(4) = _optLetter_4
		optLetter(5) = _optLetter_5
		optLetter(6) = _optLetter_6
		
		ReDim txtCls(3)
		txtCls(0) = _txtCls_0
		txtCls(1) = _txtCls_1
		txtCls(2) = _txtCls_2
		txtCls(3) = _txtCls_3
		
		ReDim txtRom(3)
		txtRom(0) = _txtRom_0
		txtRom(1) = _txtRom_1
		txtRom(2) = _txtRom_2
		txtRom(3) = _txtRom_3
		
		ReDim txtTea(3)
		txtTea(0) = _txtTea_0
		txtTea(1) = _txtTea_1
		txtTea(2) = _txtTea_2
		txtTea(3) = _txtTea_3
		
		Dim Index As Integer
		
		Me.Top = 0
		Me.Left = 0
		Me.Width = 567
		Me.Height = 312
		
		' A stored value outside 0..2 falls back to the first choice.
		If gintprnRYAKU >= 0 And gintprnRYAKU <= 2 Then
			Option1(gintprnRYAKU).Checked = True
		Else
			Option1(0).Checked = True
		End If
		
		Text1.Text = gstrHTMLHome
		
		' The size option is matched by its caption text; if no caption equals gstrHTMLSize, none
		' is checked.
		For Index = 0 To 6
			If Optsize(Index).Text = gstrHTMLSize Then
				Optsize(Index).Checked = True
				Exit For
			End If
		Next Index
		
		' Set before the remaining assignments, so those that actually change a control's state do
		' run their handlers. For example, setting chksen re-saves Senflg, and setting CheckDATE
		' to checked can open the date dialog during load.
		sFin = True
		
		' Any gintPrnBANGO other than 20 or 15 selects 14, and via Option2_CheckedChanged that
		' also becomes the new gintPrnBANGO when the radio state changes.
		If gintPrnBANGO = 20 Then
			Option2(20).Checked = True
		ElseIf gintPrnBANGO = 15 Then 
			Option2(15).Checked = True
		Else
			Option2(14).Checked = True
		End If
        intLetters = gintLetters
		
		chksen.CheckState = gintSenflg
		ChkScls.CheckState = gintSenClsflg


        If chksen.CheckState = 1 Then
            ChkScls.Enabled = True
        Else
            ChkScls.Enabled = False
        End If


        CheckFRAME.CheckState = gintFRAME

        CheckDATE.CheckState = gintPrintDATE
		
		If CheckDATE.CheckState = 1 Then
			CommandDate.Enabled = True
		Else
			CommandDate.Enabled = False
		End If
		
		' Each checkbox is disabled while its state is set so its handler exits without
		' renumbering. A nonzero array entry counts as True, and its number is shown.
		For Index = 0 To 3
			chkCls(Index).Enabled = False
			If gintCPflg(Index + 1) Then
				txtCls(Index).Text = CStr(gintCPflg(Index + 1))
				chkCls(Index).CheckState = 1
			Else
				txtCls(Index).Text = ""
				chkCls(Index).CheckState = 0
			End If
			chkCls(Index).Enabled = True
		Next Index
		
		For Index = 0 To 3
			chkTea(Index).Enabled = False
			If gintTPflg(Index + 1) Then
				txtTea(Index).Text = CStr(gintTPflg(Index + 1))
				chkTea(Index).CheckState = 1
			Else
				txtTea(Index).Text = ""
				chkTea(Index).CheckState = 0
			End If
			chkTea(Index).Enabled = True
		Next Index
		
		For Index = 0 To 3
			chkRom(Index).Enabled = False
			If gintRPflg(Index + 1) Then
				txtRom(Index).Text = CStr(gintRPflg(Index + 1))
				chkRom(Index).CheckState = 1
			Else
				txtRom(Index).Text = ""
				chkRom(Index).CheckState = 0
			End If
			chkRom(Index).Enabled = True
		Next Index
		
		' Run after the loops because they re-enabled every checkbox regardless of the selected
		' group.
		Call sEnblCtrl()
		
		' Only 1..6 are valid indexes here; anything else selects 6, which the handler then writes
		' back to gintLetters.
		If gintLetters > 0 And gintLetters < 7 Then
			optLetter(gintLetters).Checked = True
		Else
			optLetter(6).Checked = True
		End If
		
		' The guide texts are loaded only the first time, after which MESfmdcPrinSettei2 stays 1.
		If MESfmdcPrinSettei2 = 0 Then
			gstrGuideMES(1) = "形式を選択し設定を行いってからホームページ形式のＨＴＭＬファイルを書き出します。" & vbCr & vbCr & "はじめに右の出力するHTML出力の形式をクリックして選択します。"
			gstrGuideMES(2) = "必要な項目やオプションを指定します。" & vbCr & vbCr & "「ＨＴＭＬ出力」ボタンをクリックして、出力対象の選択と出力順の設定のあと出力を行って下さい。"
			gintGuideFLG = 2
			gintGuideNum = 0
			MESfmdcPrinSettei2 = 1
		End If
		
	End Sub
	
	''' <summary>
	''' Settings are saved on every close. The follow-up form opens only when the button tagged 2
	''' closed the dialog; closing from the title bar leaves the tag at 0. The tag is reset
	''' afterwards.
	''' </summary>
	Private Sub fmdcPrnSettei2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call subSetHTMLReg()

        Call subSetPrinterReg()

        If intcomPrinSetOK = 2 Then
            Select Case gintPrnBANGO
                Case 14
                    gstrPrnCapName = "先生時間割HTML出力"
                    gstrComCapName = "HTMLへ"
                    fmdcPrnFrm1.Show()
                Case 15
                    gstrPrnCapName = "クラス時間割HTML出力"
                    gstrComCapName = "HTMLへ"
                    fmdcPrnFrm2.Show()
                Case 20
                    gstrPrnCapName = "教室時間割HTML出力"
                    gstrComCapName = "HTMLへ"
                    fmdcPrnFrm5.Show()
            End Select
        End If
        intcomPrinSetOK = 0


	End Sub
	
	''' <summary>
	''' Unchecking also raises this event, so only the newly checked radio's Tag is stored.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged
		If sFin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			gintprnRYAKU = Index
			
		End If
	End Sub
	
	''' <summary>
	''' Re-runs sEnblCtrl so the checkbox group matching the new selection becomes the only enabled
	''' one.
	''' </summary>
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_14.CheckedChanged, _Option2_15.CheckedChanged, _Option2_20.CheckedChanged
		If sFin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			gintPrnBANGO = Index
			Call sEnblCtrl()
			
		End If
	End Sub
	
	''' <summary>
	''' The value is kept both in intLetters and in gintLetters, which Load reads back.
	''' </summary>
	Private Sub optLetter_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optLetter_1.CheckedChanged, _optLetter_2.CheckedChanged, _optLetter_3.CheckedChanged, _optLetter_4.CheckedChanged, _optLetter_5.CheckedChanged, _optLetter_6.CheckedChanged
		If sFin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			intLetters = Index
            gintLetters = Index

		End If
	End Sub
	
	''' <summary>
	''' The size is stored as the option's caption text, which Load later compares against.
	''' </summary>
	Private Sub Optsize_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsize_0.CheckedChanged, _Optsize_1.CheckedChanged, _Optsize_2.CheckedChanged, _Optsize_3.CheckedChanged, _Optsize_4.CheckedChanged, _Optsize_5.CheckedChanged, _Optsize_6.CheckedChanged
		If sFin = False Then Exit Sub
		
		If eventSender.Checked Then
			Dim Index As Integer = eventSender.Tag
			
			gstrHTMLSize = Optsize(Index).Text
			
		End If
	End Sub
	
End Class
