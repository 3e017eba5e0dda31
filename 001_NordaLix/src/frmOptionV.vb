' Lets the user view and change display and behaviour options, each held in a shared global and
' written with SaveSetting under the OPTION section. Load copies the globals into the controls.
' That fires the change handler of any control whose state differs, so those values are written
' back unchanged. After that, each handler updates its global, saves it and, for options that
' affect drawing, calls sfrmPaintALLnMe. Several options pack a switch and a choice into one
' integer: the sign says whether the option is on and the magnitude says which radio button is
' chosen, so turning the option off keeps the choice.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' This is the display and other options window. Each control writes its value straight into a
''' global and into the nordaLixT/OPTION user settings as it changes, and there is no separate
''' apply step.
''' </summary>
Friend Class frmOptionV
	Inherits System.Windows.Forms.Form
    Private L2 As Integer '2011/03/20
    Private l0 As Integer
    Private L1 As Integer, L3 As Integer, JNO As Integer, Jnum As Integer '2011/06/02
    Private Xsize As Single, Ysize As Single, XOsize As Single, YOsize As Single, XGsize As Single, YGsize As Single
    ''' <summary>
    ''' Probes write access by creating and then deleting a file named FileName plus "aaaa". Any
    ''' failure only shows a warning; no stored value is reset.
    ''' </summary>
    Public Sub filechk(ByRef FileName As String) '2007/05/08 BAKUP
        ' FreeFile picks an unused file number, opening for Output creates the probe file (or
        ' empties one of that name), and Kill removes it, so success leaves nothing behind. The
        ' probe name is the path with "aaaa" appended directly, so "C:\bak\" probes "C:\bak\aaaa"
        ' inside the folder while "C:\bak" probes "C:\bakaaaa" in its parent.
        Try
            Dim L6 As Integer
            L6 = FreeFile()
            FileOpen(L6, FileName & "aaaa", OpenMode.Output, OpenAccess.Default, OpenShare.Default) '2010/10/06 SAVEPATH
            FileClose(L6)
            Kill(FileName & "aaaa")
        Catch ex As Exception
            Dim ER As Exception = ex
            ' VB Catch blocks fill the Err object; clearing it keeps this handled failure out of
            ' Err afterwards.
            Err.Clear()
            MsgBox("指定された保存先にはバックアップファイルを書き出せません。権限なども確認して保存できる先を設定して下さい。", MsgBoxStyle.Critical, "保存先指定エラー")
            Exit Sub
        End Try
    End Sub
	''' <summary>
	''' Each sender's Tag, read late-bound under Option Strict Off, gives its index 0 to 3, and each
	''' index maps to its own flag and setting key. The raw CheckState is stored, so an
	''' indeterminate box would store 2; Load assigns these flags straight back to CheckState.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        Dim index As Integer = eventSender.Tag
        Select Case index
            Case 0
                TenaVFLGT = _Check1_0.CheckState
                Call SaveSetting("nordaLixT", "OPTION", "TenaVFLGT", CStr(TenaVFLGT))
            Case 1
                TenaVFLGC = _Check1_1.CheckState
                Call SaveSetting("nordaLixT", "OPTION", "TenaVFLGC", CStr(TenaVFLGC))
            Case 2
                TenaVFLGR = _Check1_2.CheckState
                Call SaveSetting("nordaLixT", "OPTION", "TenaVFLGR", CStr(TenaVFLGR))
            Case 3
                TenaVFLGL = _Check1_3.CheckState
                Call SaveSetting("nordaLixT", "OPTION", "TenaVFLGL", CStr(TenaVFLGL))
        End Select
    End Sub
	
	Private Sub CheckAutoNum_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAutoNum.CheckStateChanged
        If CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintAutoNUM = 0
        Else
            gintAutoNUM = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "AUTONUM", CStr(gintAutoNUM))
	End Sub
	
	Private Sub CheckColor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckColor.CheckStateChanged
        If CheckColor.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintTEIANColor = 0
        Else
            gintTEIANColor = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "OPTTEICOLOR", CStr(gintTEIANColor))
	End Sub
	
	Private Sub CheckDBL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDBL.CheckStateChanged
        If CheckDBL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintOPTDBLV = 0
        Else
            gintOPTDBLV = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "OPTDBLV", CStr(gintOPTDBLV))
        Call sfrmPaintALLnMe((Me))
	End Sub
	
	''' <summary>
	''' CheckGuide and CheckGuideB are mutually exclusive. Checking this box unchecks the other,
	''' whose handler then runs with Unchecked and also writes 0, so checking B ends with
	''' GUIDEMSGB=1 and GUIDEMSG=0. Unchecking this box leaves the other alone, so both can be off.
	''' </summary>
	Private Sub CheckGuideB_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckGuideB.CheckStateChanged
        If CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintGuideMSGB = 0
        Else
            gintGuideMSGB = 1
            CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
            gintGuideMSG = 0
            Call SaveSetting("nordaLixT", "OPTION", "GUIDEMSG", CStr(gintGuideMSG))
        End If
        Call SaveSetting("nordaLixT", "OPTION", "GUIDEMSGB", CStr(gintGuideMSGB))
	End Sub
	
	''' <summary>
	''' Mirror of the CheckGuideB handler with the roles swapped; the other box's handler runs when
	''' it is unchecked here.
	''' </summary>
	Private Sub CheckGuide_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckGuide.CheckStateChanged
        If CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintGuideMSG = 0
        Else
            gintGuideMSG = 1
            CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked
            gintGuideMSGB = 0
            Call SaveSetting("nordaLixT", "OPTION", "GUIDEMSGB", CStr(gintGuideMSGB))
        End If
        Call SaveSetting("nordaLixT", "OPTION", "GUIDEMSG", CStr(gintGuideMSG))
	End Sub
	
	''' <summary>
	''' gintItteView has three values: 0 when CheckItteVA is unchecked, 1 when this box is checked
	''' and 2 when it is unchecked; this box is only enabled while CheckItteVA is checked. intReDraw
	''' records whether the value actually changed, so going from 1 to 1 saves the setting but skips
	''' the repaint.
	''' </summary>
	Private Sub CheckItteV_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckItteV.CheckStateChanged
        Dim intReDraw As Integer
        intReDraw = 0
        ' Any failing statement below, such as a menu update, is skipped and the rest still runs,
        ' so the setting is still saved.
        On Error Resume Next
        If CheckItteV.CheckState = System.Windows.Forms.CheckState.Checked Then
            If gintItteView <> 1 Then
                intReDraw = 1
            End If
            gintItteView = 1
        Else
            If gintItteView <> 2 Then
                intReDraw = 1
            End If
            gintItteView = 2
        End If
        ' Keeps the menuItteViewAll and menuItteView check marks on mdi2019 in step with the mode:
        ' 2 checks only the first, 1 only the second, and 0 neither.
        If gintItteView = 2 Then '最全駒表示モードなら
            mdi2019.menuItteViewAll.Checked = True
            mdi2019.menuItteView.Checked = False
        ElseIf gintItteView = 1 Then
            mdi2019.menuItteViewAll.Checked = False
            mdi2019.menuItteView.Checked = True
        Else
            mdi2019.menuItteViewAll.Checked = False
            mdi2019.menuItteView.Checked = False
        End If
        Call SaveSetting("nordaLixT", "OPTION", "ITTEVIEW", CStr(gintItteView))
        If intReDraw = 1 Then
            Call sfrmPaintALLnMe((Me))
        End If
	End Sub
	
	''' <summary>
	''' Master switch for the same mode. Checking it derives 1 or 2 from CheckItteV's current state
	''' and enables that box. Unchecking it forces 0 and disables CheckItteV without changing its
	''' check, so turning the switch back on restores the previous 1 or 2.
	''' </summary>
	Private Sub CheckItteVA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckItteVA.CheckStateChanged
        Dim intReDraw As Integer
        intReDraw = 0
        On Error Resume Next
        If CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckItteV.Enabled = True
            If CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If gintItteView <> 2 Then
                    intReDraw = 1
                End If
                gintItteView = 2
            Else
                If gintItteView <> 1 Then
                    intReDraw = 1
                End If
                gintItteView = 1
            End If
        Else
            If gintItteView <> 0 Then
                intReDraw = 1
            End If
            gintItteView = 0
            CheckItteV.Enabled = False
        End If
        If gintItteView = 2 Then '最全駒表示モードなら
            mdi2019.menuItteViewAll.Checked = True
            mdi2019.menuItteView.Checked = False
        ElseIf gintItteView = 1 Then
            mdi2019.menuItteViewAll.Checked = False
            mdi2019.menuItteView.Checked = True
        Else
            mdi2019.menuItteViewAll.Checked = False
            mdi2019.menuItteView.Checked = False
        End If
        Call SaveSetting("nordaLixT", "OPTION", "ITTEVIEW", CStr(gintItteView))
        If intReDraw = 1 Then
            Call sfrmPaintALLnMe((Me))
        End If
	End Sub
	
	Private Sub CheckLCNT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckLCNT.CheckStateChanged
        If CheckLCNT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintLCNT = 0
        Else
            gintLCNT = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "OPTLCNT", CStr(gintLCNT))
        Call sfrmPaintALLnMe((Me))
	End Sub
	
	Private Sub CheckRENDO_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRENDO.CheckStateChanged
        If CheckRENDO.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintRENDO = 0
        Else
            gintRENDO = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "RENDO", CStr(gintRENDO))
	End Sub
	
	Private Sub CheckRY_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRY.CheckStateChanged
        If CheckRY.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintJOHOV = 0
        Else
            gintJOHOV = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "JOHOV", CStr(gintJOHOV))
        Call sfrmPaintALLnMe((Me))
	End Sub
	
	Private Sub CheckSINTYOK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSINTYOK.CheckStateChanged
        ' An unset or out-of-range value is first set to 1. The sign then records on or off and
        ' the magnitude (1 or 2) the chosen radio: checking turns -2 into 2 with _Option2_0
        ' selected, and unchecking turns 2 into -2, so the choice survives.
        If gintSINTYOK = 0 Or Math.Abs(gintSINTYOK) > 2 Then
            gintSINTYOK = 1
        End If
        If CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSINTYOK = System.Math.Abs(gintSINTYOK)
            _Option2_0.Enabled = True
            _Option2_1.Enabled = True
            If gintSINTYOK = 1 Then
                ' Setting Checked on a radio fires Option2_CheckedChanged, which rewrites the same
                ' positive value.
                _Option2_1.Checked = True
            Else
                _Option2_0.Checked = True
            End If
        Else
            gintSINTYOK = System.Math.Abs(gintSINTYOK) * -1
            _Option2_0.Enabled = False
            _Option2_1.Enabled = False
        End If
        Call SaveSetting("nordaLixT", "OPTION", "SINTYOK", CStr(gintSINTYOK))
	End Sub

    Private Sub CheckSSName_CheckStateChanged(sender As System.Object, e As System.EventArgs) Handles CheckSSName.CheckStateChanged

        ' Same sign scheme with magnitudes 1 to 3. Unchecking keeps the magnitude, so 3 becomes
        ' -3. A value of 0 has no choice yet, so checking picks 1 and selects _Option3_1, whose
        ' handler also saves 1.
        If CheckSSName.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintSSName = System.Math.Abs(gintSSName) * -1
            _Option3_1.Enabled = False
            _Option3_2.Enabled = False
            _Option3_3.Enabled = False
        Else
            gintSSName = System.Math.Abs(gintSSName)
            If gintSSName = 0 Then
                gintSSName = 1
                _Option3_1.Checked = True
            End If
            _Option3_1.Enabled = True
            _Option3_2.Enabled = True
            _Option3_3.Enabled = True
        End If
        Call SaveSetting("nordaLixT", "OPTION", "SSName", CStr(gintSSName))
        Call sfrmPaintALLnMe((Me))

    End Sub
	
	
	''' <summary>
	''' The four Check1 boxes can only be edited while this option is on; their stored flags are
	''' kept either way.
	''' </summary>
	Private Sub CheckTEIANV_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTEIANV.CheckStateChanged
        If CheckTEIANV.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintTEIANV = 0
            _Check1_0.Enabled = False
            _Check1_1.Enabled = False
            _Check1_2.Enabled = False
            _Check1_3.Enabled = False
        Else
            gintTEIANV = 1
            _Check1_0.Enabled = True
            _Check1_1.Enabled = True
            _Check1_2.Enabled = True
            _Check1_3.Enabled = True
        End If
        Call SaveSetting("nordaLixT", "OPTION", "TEIANV", CStr(gintTEIANV))
	End Sub

	Private Sub CheckTenAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTenAll.CheckStateChanged
        If CheckTenAll.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintAIRENDO = 0
        Else
            gintAIRENDO = 1
        End If
        Call SaveSetting("nordaLixT", "OPTION", "AIRENDO", CStr(gintAIRENDO))
	End Sub
	
	''' <summary>
	''' Hides instead of closing, so the form instance and its control states remain for the next
	''' Show.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Me.Visible = False
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim storage As String
        storage = gstrSavePath
        ' fstrGetPathName receives the current box text and its result replaces the global; an
        ' empty result counts as no choice, and the previous path is restored from storage.
        gstrSavePath = fstrGetPathName(-2, (TextSavePath.Text))
        If gstrSavePath <> "" Then
            ' Assigning Text fires TextSavePath_TextChanged. The box is normally not focused after
            ' a button click, so the Leave logic runs, finds the text equal to the new global,
            ' skips its own check and saves the same value.
            TextSavePath.Text = gstrSavePath
            Call SaveSetting("nordaLixT", "OPTION", "SAVEPATH", gstrSavePath)
            ' The write check runs after the path is stored, so a folder that fails the check is
            ' still kept and only a warning appears.
            filechk(gstrSavePath)
        Else
            gstrSavePath = storage
        End If
	End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' Command3 is only made visible by Load when gintUsers is 5. On Error Resume Next lets a
        ' failing Show or state change pass silently.
        frmOptionSP.Show()
        frmOptionSP.BringToFront()
        frmOptionSP.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        frmOption.Show()
        frmOption.BringToFront()
        frmOption.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

	Private Sub frmOptionV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The fixed design size 352 by 604 is divided by the font ratio, so a ratio of 1.25 gives
        ' CInt(281.6)=282 by CInt(483.2)=483.
        Me.Width = CInt(352 / GSngSysFntHRatio)
        Me.Height = CInt(604 / GSngSysFntHRatio)
        If gintUsers = 5 Then
            Command3.Visible = True
        End If

        ' Setting a CheckState fires that control's change handler only when the state actually
        ' differs, and the handler then saves the same value and may repaint, so these assignments
        ' can also write settings back.
        If gintAutoNUM > 0 Then
            CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If gintGuideMSG > 0 Then
            CheckGuide.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If gintGuideMSGB > 0 Then
            CheckGuideB.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' These integers go straight into CheckState, so they must be 0, 1 or 2; any other value
        ' makes the assignment throw.
        CheckDBL.CheckState = gintOPTDBLV
        CheckColor.CheckState = gintTEIANColor
        CheckLCNT.CheckState = gintLCNT
        CheckRENDO.CheckState = gintRENDO
        CheckTenAll.CheckState = gintAIRENDO
        CheckTEIANV.CheckState = gintTEIANV
        _Check1_0.CheckState = TenaVFLGT
        _Check1_1.CheckState = TenaVFLGC
        _Check1_2.CheckState = TenaVFLGR
        _Check1_3.CheckState = TenaVFLGL
        'changed 2011/06/16
        If CheckTEIANV.CheckState = System.Windows.Forms.CheckState.Checked Then
            _Check1_0.Enabled = True
            _Check1_1.Enabled = True
            _Check1_2.Enabled = True
            _Check1_3.Enabled = True
        Else
            _Check1_0.Enabled = False
            _Check1_1.Enabled = False
            _Check1_2.Enabled = False
            _Check1_3.Enabled = False
        End If
        ' A positive value means on; zero or negative leaves the option off with both radios
        ' disabled and neither selected here.
        If gintSINTYOK > 0 Then
            CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Checked
            _Option2_0.Enabled = True
            _Option2_1.Enabled = True
            If gintSINTYOK = 1 Then
                _Option2_1.Checked = True
            Else
                _Option2_0.Checked = True
            End If
        Else
            CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Unchecked
            _Option2_0.Enabled = False
            _Option2_1.Enabled = False
        End If
        CheckRY.CheckState = gintJOHOV
        ' Maps the three-valued mode onto the two boxes: 2 is master on with CheckItteV unchecked,
        ' 1 is both checked, and anything else is master off.
        If gintItteView = 2 Then '最全駒表示モードなら
            CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked
            CheckItteV.Enabled = True
            CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked
        ElseIf gintItteView = 1 Then
            CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked
            CheckItteV.Enabled = True
            CheckItteV.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckItteVA.CheckState = System.Windows.Forms.CheckState.Unchecked
            CheckItteV.Enabled = False
            CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' For a negative value the remembered choice is still selected, so it reappears when the
        ' option is turned back on. Selecting a radio fires Option3_CheckedChanged, which keeps
        ' the negative sign and saves the same value.
        If gintSSName <= 0 Then
            CheckSSName.CheckState = System.Windows.Forms.CheckState.Unchecked
            If gintSSName < 0 Then
                Select Case System.Math.Abs(gintSSName)
                    Case 1
                        _Option3_1.Checked = True
                    Case 2
                        _Option3_2.Checked = True
                    Case 3
                        _Option3_3.Checked = True
                End Select
            End If
            _Option3_1.Enabled = False
            _Option3_2.Enabled = False
            _Option3_3.Enabled = False
        Else
            CheckSSName.CheckState = System.Windows.Forms.CheckState.Checked
            _Option3_1.Enabled = True
            _Option3_2.Enabled = True
            _Option3_3.Enabled = True
            ' A positive value outside 1 to 3 selects no radio.
            Select Case System.Math.Abs(gintSSName)
                Case 1
                    _Option3_1.Checked = True
                Case 2
                    _Option3_2.Checked = True
                Case 3
                    _Option3_3.Checked = True
            End Select
        End If

        TextSavePath.Text = gstrSavePath

        Me.Enabled = True
        ' The introductory guide text goes to frmAutoReport only while MESfrmOptionV is 0; setting
        ' it to 1 stops it showing on later loads.
        If MESfrmOptionV = 0 Then
            gstrGuideMES(1) = "表示などの動作についてのオプション条件を指定します。" & vbCr & vbCr & _
                "オプションはいつでも変更でき、変更後の操作に対して有効になります"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmOptionV = 1
        End If
	End Sub
	
	Private Sub frmOptionV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any resize in the normal state snaps back to the size computed in Load; minimized and
        ' maximized states are left alone.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.Width = CInt(352 / GSngSysFntHRatio)
            Me.Height = CInt(604 / GSngSysFntHRatio)
        End If
	End Sub
	
    Private Sub frmOptionV_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        
    End Sub

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_0.CheckedChanged, _Option2_1.CheckedChanged
        ' Only the radio that became checked acts, because unchecking its partner fires this
        ' handler too. Tag 1 maps to 1 and the other radio to 2; while the option is off (value
        ' not positive), the choice is not stored.
        If eventSender.Checked Then
            Dim index As Integer
            index = eventSender.Tag
            If gintSINTYOK > 0 Then
                If index = 1 Then
                    gintSINTYOK = 1
                Else
                    gintSINTYOK = 2
                End If
                Call SaveSetting("nordaLixT", "OPTION", "SINTYOK", CStr(gintSINTYOK))
            End If
        End If
    End Sub

    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_1.CheckedChanged, _Option3_2.CheckedChanged, _Option3_3.CheckedChanged
        Dim index As Integer
        If eventSender.Checked Then
            ' The Tag gives the magnitude 1 to 3, and a tag that does not parse changes nothing.
            ' The existing sign is kept, so a radio selected in code while the option is off stays
            ' negative: -1 with Tag 3 becomes -3.
            If Integer.TryParse(eventSender.Tag(), index) Then
                If gintSSName < 0 Then
                    gintSSName = -index
                Else
                    gintSSName = index
                End If
                Call SaveSetting("nordaLixT", "OPTION", "SSName", CStr(gintSSName))
                Call sfrmPaintALLnMe((Me))
            End If
        End If
    End Sub

	Private Sub TextSavePath_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextSavePath.TextChanged
        ' The check and save run on changes made while the box is not focused; typed edits are handled when focus leaves the box.
        If Not TextSavePath.Focused Then
            ' Passes the box itself as sender so the shared Leave logic runs as it does for a real
            ' leave.
            TextSavePath_Leave(TextSavePath, New System.EventArgs())
        End If
	End Sub
	
    Private Sub TextSavePath_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextSavePath.Leave
        ' The write check runs only when the trimmed text differs from the current path, and a
        ' failed check does not stop the save below.
        If Trim(TextSavePath.Text) <> gstrSavePath Then
            Call filechk(Trim(TextSavePath.Text))
        End If
        ' Blank text leaves the previous path in place and unsaved; any other text becomes the
        ' path, trimmed.
        If Trim(TextSavePath.Text) <> "" Then
            gstrSavePath = Trim(TextSavePath.Text)
            Call SaveSetting("nordaLixT", "OPTION", "SAVEPATH", gstrSavePath)
        End If
    End Sub
End Class
