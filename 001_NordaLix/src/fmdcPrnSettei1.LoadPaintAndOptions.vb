' Lets the user pick one of six saved CSV output setting slots (Option2) and one output format
' (Option3), and edit that format's options, with TextBox1 showing a preview built by
' FunTempWrite. Load wraps the designer controls into index-addressed arrays, reads the stored
' settings, normalises the slot and format, and then calls fmdcPrnSettei1_Paint, which copies the
' shared globals into the controls. The option handlers write user changes back into those globals
' and, for the slot and format, into the registry through SaveSetting. They refresh the preview
' only after Load has set sFin to True. Closing always saves through subSetPrinterReg, and when
' button 2 raised the close it opens the output form that matches gintPrnBANGO.
Option Strict Off
Option Explicit On
Partial Friend Class fmdcPrnSettei1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button index 0 saves and closes, 2 opens the output form for the current format while this
    ''' form stays open, and 4 closes and then opens fmdcPrnSettei3.
    ''' </summary>
    Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_4.Click, _comPrnSetOK_2.Click, _comPrnSetOK_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Stored before any close because fmdcPrnSettei1_FormClosing reads it to choose between
        ' opening an output form and re-enabling forms.
        intcomPrinSetOK = Index

        Select Case Index
            Case 0
                subSetPrinterReg()
                Me.Close()
            Case 1
                Me.Close()
            Case 2
                ' The handler is called directly with CloseReason.None while intcomPrinSetOK is 2,
                ' which is the pairing the closing handler needs to open an output form; the form
                ' is not closed.
                Call fmdcPrnSettei1_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.None, False))
            Case 3
            Case 4

                ' Me.Close raises FormClosing, which already calls subSetPrinterReg, so on this
                ' path the save runs twice, and FormClosing takes its else branch because
                ' intcomPrinSetOK is 4.
                Me.Close()

                subSetPrinterReg()
                Call fmdcPrnSettei3.Show()
                Call fmdcPrnSettei3.BringToFront()


        End Select

    End Sub

	Private Sub fmdcPrnSettei1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Index As Integer
		' Nothing fills the indexes that have no designer control, so each array index equals the
		' Tag the handlers read; Option3's index is the format number itself, with holes at 0, 9
		' and 13 to 31.
		Me.OptSen = New System.Windows.Forms.RadioButton(){_OptSen_0, _OptSen_1}
		Me.Option1 = New System.Windows.Forms.RadioButton(){_Option1_0, _Option1_1, _Option1_2}
		Me.Option2 = New System.Windows.Forms.RadioButton(){_Option2_0, _Option2_1, _Option2_2, _Option2_3, _Option2_4, _Option2_5}
		Me.Option3 = New System.Windows.Forms.RadioButton(){Nothing, _Option3_1, _Option3_2, _Option3_3, _Option3_4, _Option3_5, _Option3_6, _Option3_7, _Option3_8, Nothing, _Option3_10, _Option3_11, _Option3_12, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option3_32, _Option3_33, _Option3_34, _Option3_35, _Option3_36, _Option3_37}
		Me.OptionMoji = New System.Windows.Forms.RadioButton(){_OptionMoji_0, _OptionMoji_1, _OptionMoji_2}
		Me.OptsenM = New System.Windows.Forms.RadioButton(){_OptsenM_0, _OptsenM_1}
		Me.chkCls = New System.Windows.Forms.CheckBox(){_chkCls_0, _chkCls_1, _chkCls_2, _chkCls_3}
		Me.chkLsn = New System.Windows.Forms.CheckBox(){_chkLsn_0, _chkLsn_1, _chkLsn_2, _chkLsn_3}
		Me.chkRom = New System.Windows.Forms.CheckBox(){_chkRom_0, _chkRom_1, _chkRom_2, _chkRom_3}
		Me.chkTea = New System.Windows.Forms.CheckBox(){_chkTea_0, _chkTea_1, _chkTea_2, _chkTea_3}
		Me.comPrnSetOK = New System.Windows.Forms.Button(){_comPrnSetOK_0, Nothing, _comPrnSetOK_2, Nothing, _comPrnSetOK_4}
		Me.optLetter = New System.Windows.Forms.RadioButton(){Nothing, _optLetter_1, _optLetter_2, _optLetter_3, _optLetter_4, _optLetter_5, _optLetter_6}
		Me.txtCls = New System.Windows.Forms.Label(){_txtCls_0, _txtCls_1, _txtCls_2, _txtCls_3}
		Me.txtLsn = New System.Windows.Forms.Label(){_txtLsn_0, _txtLsn_1, _txtLsn_2, _txtLsn_3}
		Me.txtRom = New System.Windows.Forms.Label(){_txtRom_0, _txtRom_1, _txtRom_2, _txtRom_3}
		Me.txtTea = New System.Windows.Forms.Label(){_txtTea_0, _txtTea_1, _txtTea_2, _txtTea_3}

        Me.Top = 0
        Me.Left = 0

        ' Dividing gives a Double that Option Strict Off converts to Integer, for example a ratio
        ' of 1.25 gives 663 / 1.25 = 530.4, so Width is 530.
        Me.Width = 663 / 定義.GSngSysFntHRatio
        Me.Height = 562 / 定義.GSngSysFntHRatio

        ' Defaults to 1 so that any close other than through button 2 takes the else branch of
        ' fmdcPrnSettei1_FormClosing.
        intcomPrinSetOK = 1

        ' Runs before gintCSVBANGO and gstrCSVReg are read below.
        Call subGetReg(0)

        gintPrnBANGO = gintCSVBANGO
        If gintPrnBANGO <= 0 Then gintPrnBANGO = 1

        ' The leading "0" makes an empty slot string select slot 0, and "3" becomes "03", which
        ' selects slot 3. While sFin is False the resulting CheckedChanged returns at once, so
        ' nothing is saved or reloaded here.
        Option2(CShort("0" & gstrCSVReg)).Checked = True

        ' Only numbers that have an Option3 button are kept. A stored 9 or 20 falls back to format
        ' 5, and a stored 0 was already raised to 1 above.
        Select Case gintPrnBANGO 'チェック入れる
            Case 1 To 8, 10 To 12, 32 To 37
                Option3(CShort(gintPrnBANGO)).Checked = True
            Case Else
                gintPrnBANGO = 5
                Option3(CShort(gintPrnBANGO)).Checked = True
        End Select
        '======================================================
        ''ガイド用表示
        If MESfmdcPrinSettei1 = 0 Then
            ' The guide texts are set only on the first load of this form, because
            ' MESfmdcPrinSettei1 is set to 1 afterwards.
            gstrGuideMES(1) = "形式を選択し設定を行いってからファイル名を入力してテキストファイルを書き出します。" & vbCr & vbCr & "はじめに右の出力する形式をクリックして選択します"
            gstrGuideMES(2) = "必要な項目やオプションを指定します。" & vbCr & vbCr & "「テキスト出力」ボタンをクリックして、出力対象の選択と出力順の設定のあと出力を行って下さい" & vbCr & vbCr & "学事システム用出力では右下の学事システム溶出力を選択してから[学事システム用の出力設定]ボタンで設定のあと出力を行って下さい"

            gintGuideFLG = 2
            gintGuideNum = 0

            MESfmdcPrinSettei1 = 1
        End If

        Call TprnTBLSet(gintPrnOptClass, WKintPrnOptClass, gintClass, 1)
        Call TprnTBLSet(gintPrnOptRoom, WKintPrnOptRoom, gintRoom, 2)
        Call TprnTBLSet(gintPrnOptLesson, WKintPrnOptLesson, gintLesson, 3)
        Call TprnTBLSet(gintPrnOptTeach, WKintPrnOptTeach, gintTeach, 4)

        ' Keeps a class's order value only when it lies in 1 to gintClass and marks it with FLG 1.
        ' With gintClass = 10, an iJUN of 12 or 0 is reset to 0 and FLG to 0.
        For Index = 1 To gintClass
            If gintPrnOptClass(Index).iJUN > 0 And gintPrnOptClass(Index).iJUN <= gintClass Then
                gintPrnOptClass(Index).FLG = 1
            Else
                gintPrnOptClass(Index).iJUN = 0
                gintPrnOptClass(Index).FLG = 0
            End If
        Next


        '選択設定の表示
        Call fmdcPrnSettei1_Paint(Me)
        ' Paint above ran while the form was not yet visible, so OptSen_CheckedChanged ignored the
        ' button it checked.
        Me.Visible = True

        ' From here on the option handlers save their changes and refresh the preview.
        sFin = True

        TextBox1.Text = FunTempWrite()
    End Sub

	''' <summary>
	''' Called directly from Load and the Option2 and Option3 handlers rather than as a Paint event.
	''' It pushes the global output settings into the controls, so checking buttons here can raise
	''' their CheckedChanged handlers.
	''' </summary>
	Private Sub fmdcPrnSettei1_Paint(ByVal eventSender As Object)
		Dim Index As Integer
		Dim WKstrMes As String

		Index = 0
		Do
			' Str puts a leading space before a positive number, hence Trim, so the sections read
			' are CSVOUT0 to CSVOUT5.
			WKstrMes = GetSetting("nordaLixT", "CSVOUT" & Trim(Str(Index)), "SetteiName", "")
			' A slot's caption is replaced only by a stored name that is not blank and not the
			' default, for example 出力設定3 for slot 2.
			If WKstrMes <> "" And Trim(WKstrMes) <> "出力設定" & Trim(Str(Index + 1)) Then
                Option2(Index).Text = Trim(WKstrMes)
			End If
			Index = Index + 1
		Loop Until Index > 5

		'略名・フル名
        If gintCSVRYAKU >= 0 And gintCSVRYAKU <= 2 Then
            Option1(gintCSVRYAKU).Checked = True
        Else
            Option1(0).Checked = True
        End If

        'Letters
        intCLetters = gintCLetters


		'選択表示モード
        OptSen(gintCSVSenflg).Checked = True

        ' The integer maps onto CheckState as 0 Unchecked, 1 Checked and 2 Indeterminate.
        ChkScls.CheckState = gintCSVSenClsflg
        CheckSuchi.CheckState = gintCSVSenUchiflg

		'全角半角
		OptsenM(gintCSVSenMeiflg).Checked = True
		' This enabling rule is repeated in OptSen_CheckedChanged, and the two must stay in step.
		If gintCSVSenflg = 1 Then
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

		'選択項目
		gintFileflg = 1

		'縦書きチェック
		ChkTate.CheckState = gintCSVTateFlg

		' CheckPrnALL is usable only when vertical layout is off.
		If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			CheckPrnALL.Enabled = True
		Else
			CheckPrnALL.Enabled = False
		End If

		CheckPrnALL.CheckState = gintCSVALLFLG

		'日付印字チェック
		CheckDATE.CheckState = gintCSVDATE
		' CommandDate is usable only while date printing is checked.
		If CheckDATE.CheckState = System.Windows.Forms.CheckState.Checked Then
			CommandDate.Enabled = True
		Else
			CommandDate.Enabled = False
		End If


		'クラス
		Index = 0
		' The global arrays are 1-based and the controls 0-based, so slot Index shows
		' gintCCflg(Index + 1), and a non-zero value checks the box and shows the number. The box
		' is disabled while its state is set and enabled afterwards, and the teacher, room and
		' lesson loops below follow the same pattern.
		Do
            chkCls(Index).Enabled = False

			If gintCCflg(Index + 1) <> 0 Then
                txtCls(Index).Text = CStr(gintCCflg(Index + 1))
                chkCls(Index).CheckState = System.Windows.Forms.CheckState.Checked
			Else
                txtCls(Index).Text = ""
                chkCls(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			chkCls(Index).Enabled = True
			Index = Index + 1
		Loop Until Index > 3

		ClsPaint()

		'先生
		Index = 0
		Do
            chkTea(Index).Enabled = False

			If gintTCflg(Index + 1) <> 0 Then
                txtTea(Index).Text = CStr(gintTCflg(Index + 1))
                chkTea(Index).CheckState = System.Windows.Forms.CheckState.Checked
			Else
                txtTea(Index).Text = ""
                chkTea(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			chkTea(Index).Enabled = True
			Index = Index + 1
		Loop Until Index > 3

		TeaPaint()

		'教室
		Index = 0
		Do
            chkRom(Index).Enabled = False

			If gintRCflg(Index + 1) <> 0 Then
                txtRom(Index).Text = CStr(gintRCflg(Index + 1))
                chkRom(Index).CheckState = System.Windows.Forms.CheckState.Checked
			Else
                txtRom(Index).Text = ""
                chkRom(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			chkRom(Index).Enabled = True
			Index = Index + 1
		Loop Until Index > 3

		RomPaint()

		'科目
		Index = 0
		Do
            chkLsn(Index).Enabled = False

			If gintLCflg(Index + 1) <> 0 Then
                txtLsn(Index).Text = CStr(gintLCflg(Index + 1))
                chkLsn(Index).CheckState = System.Windows.Forms.CheckState.Checked
			Else
                txtLsn(Index).Text = ""
                chkLsn(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			chkLsn(Index).Enabled = True
			Index = Index + 1
		Loop Until Index > 3

		LsnPaint()

		'Letters
        optLetter(gintCLetters).Checked = True

		'全角、半角、AscII
		OptionMoji(0).Enabled = False
		OptionMoji(1).Enabled = False
		OptionMoji(2).Enabled = False
		' A half-width space selects button 0 and a full-width space button 1. Any other prefix
		' selects button 2, whose caption then shows the character.
		Select Case gstrFileMoji
			Case " "
                OptionMoji(0).Checked = True
			Case "　"
                OptionMoji(1).Checked = True
			Case Else
                OptionMoji(2).Checked = True
                OptionMoji(2).Text = "他(指定文字：" & gstrFileMoji & " )"
        End Select


        ' gintFileMoji 0 means no leading character, so CheckMoji is cleared and the three choices
        ' stay disabled.
        If gintFileMoji = 0 Then
            CheckMoji.CheckState = System.Windows.Forms.CheckState.Unchecked
            OptionMoji(0).Enabled = False
            OptionMoji(1).Enabled = False
            OptionMoji(2).Enabled = False
        Else
            CheckMoji.CheckState = System.Windows.Forms.CheckState.Checked
            OptionMoji(0).Enabled = True
            OptionMoji(1).Enabled = True
            OptionMoji(2).Enabled = True
        End If

        If gintCSVKome = 0 Then
            ChkNaname.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ChkNaname.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        Call sEnblCtrl()

        ' Each table is resized to its count plus one so indexes 1 to count are valid, and
        ' Preserve keeps the values already stored.
        ReDim Preserve WKintPrnOptTeach(gintTeach + 1)
        ReDim Preserve WKintPrnOptClass(gintClass + 1)
        ReDim Preserve WKintPrnOptRoom(gintRoom + 1)
        ReDim Preserve WKintPrnOptLesson(gintLesson + 1)

        'CSV ファイル用出力に必要　
        ReDim Preserve gintPrnOptTeach(gintTeach + 1)
        ReDim Preserve gintPrnOptClass(gintClass + 1)
        ReDim Preserve gintPrnOptRoom(gintRoom + 1)
        ReDim Preserve gintPrnOptLesson(gintLesson + 1)

        ' Element 0 holds how many entries from 1 to gintSJyugyo equal 1, for example 2 for
        ' {1,0,1,0}.
        ReDim Preserve gintPrnOptSentaku(gintSJyugyo + 1)

        gintPrnOptSentaku(0) = 0
        For Index = 1 To gintSJyugyo
            If gintPrnOptSentaku(Index) = 1 Then gintPrnOptSentaku(0) = gintPrnOptSentaku(0) + 1
        Next

        ' When none is selected, all are selected, so with gintSJyugyo = 4 every entry becomes 1
        ' and element 0 becomes 4.
        If gintPrnOptSentaku(0) = 0 Then
            For Index = 1 To gintSJyugyo
                gintPrnOptSentaku(Index) = 1
            Next
            gintPrnOptSentaku(0) = gintSJyugyo
        End If


        ' Runs even while sFin is False, so the preview is already filled during Load.
        TextBox1.Text = FunTempWrite()

    End Sub

    ''' <summary>
    ''' Saves the settings on every call, then opens an output form only for the button-2 call.
    ''' Several formats share one form and differ only in the caption set in gstrPrnCapName, for
    ''' example 2, 5, 8, 32, 36 and 37 all open fmdcPrnFrm2.
    ''' </summary>
    Private Sub fmdcPrnSettei1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call subSetPrinterReg()

        If intcomPrinSetOK = 2 AndAlso eventArgs.CloseReason = System.Windows.Forms.CloseReason.None Then

            gintFileflg = 1
            Select Case gintPrnBANGO
                Case 1
                    gstrPrnCapName = "先生授業設定出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm1.Show()

                Case 2
                    gstrPrnCapName = "クラス授業設定出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                Case 3
                    gstrPrnCapName = "選択授業設定出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm3.Show()

                Case 4
                    gstrPrnCapName = "先生時間割出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm1.Show()

                Case 5
                    gstrPrnCapName = "クラス時間割出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                Case 10
                    gstrPrnCapName = "教室時間割出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm5.Show()

                Case 6
                    ' Format 6 clears only the button caption and leaves gstrPrnCapName at its
                    ' previous value.
                    gstrComCapName = ""

                    fmdcNokoriPrn.Show()

                Case 7
                    gstrPrnCapName = "先生一覧出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm1.Show()

                Case 8
                    gstrPrnCapName = "クラス一覧出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                Case 11
                    gstrPrnCapName = "教室一覧出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm5.Show()

                Case 12
                    gstrPrnCapName = "科目一覧出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm6.Show()

                Case 32
                    gstrPrnCapName = "クラス名出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                Case 33
                    gstrPrnCapName = "教室名出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm5.Show()

                Case 34
                    gstrPrnCapName = "科目名出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm6.Show()

                Case 35
                    gstrPrnCapName = "先生名出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm1.Show()

                Case 36
                    gstrPrnCapName = " 授業設定出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                Case 37
                    gstrPrnCapName = "学事システム用出力"
                    gstrComCapName = "出力"

                    fmdcPrnFrm2.Show()

                ' Number 9 opens no form.
                Case 9
            End Select
        Else
            ' Reached by every real close and by button 2 when CloseReason is not None.
            sfrmEnableALLnMe(Me, True)
        End If
    End Sub

	''' <summary>
	''' A change raises this for both the button losing its check and the one gaining it, so only
	''' the newly checked button acts. gintCSVRYAKU is written even before sFin is set.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged
		If eventSender.Checked Then
			Dim Index As Integer = CInt(eventSender.Tag)
			'略
			gintCSVRYAKU = Index

            If sFin Then
                TextBox1.Text = FunTempWrite()
            End If
		End If
	End Sub

	''' <summary>
	''' Switches to another saved slot. subSetPrinterReg runs while gstrCSVReg still names the old
	''' slot, then the new slot is stored under USER and its settings are reloaded through
	''' subGetReg(0).
	''' </summary>
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_0.CheckedChanged, _Option2_1.CheckedChanged, _Option2_2.CheckedChanged, _Option2_3.CheckedChanged, _Option2_4.CheckedChanged, _Option2_5.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)


            ' Skipped during Load, which checks the stored slot before sFin is set.
            If Not sFin Then Exit Sub

            Call subSetPrinterReg()

            gstrCSVReg = Trim(CStr(Index))
            SaveSetting("nordaLixT", "USER", "gstrCSVReg", gstrCSVReg)

            Call subGetReg(0)

            gintPrnBANGO = gintCSVBANGO

            '初めての設定なら設定名を入力させる
            If gstrCSVSettei = "" And Me.Visible = True Then
                Call Option2_DblClick(Index)
            End If

            ' Same normalisation as in Load: 0 or less becomes 1, and numbers without a button
            ' become 5.
            If gintPrnBANGO <= 0 Then gintPrnBANGO = 1

            Select Case gintPrnBANGO
                Case 1 To 8, 10 To 12, 32 To 37
                    Option3(CShort(gintPrnBANGO)).Checked = True
                Case Else
                    gintPrnBANGO = 5
                    Option3(CShort(gintPrnBANGO)).Checked = True
            End Select

            Call sEnblCtrl()

            Call fmdcPrnSettei1_Paint(Me)
            Me.Enabled = True


        End If
    End Sub

	''' <summary>
	''' Called with the slot index rather than as an event. An empty answer or Cancel leaves the
	''' caption and gstrCSVSettei as they were, yet the current name is still written to the section
	''' of gstrCSVReg, which Option2_CheckedChanged has already set to this slot.
	''' </summary>
	Private Sub Option2_DblClick(ByRef Index As Integer)
		Dim WKstrMes As String

		WKstrMes = InputBox("六文字以下で出力設定名を入力してください", "出力設定名変更", gstrCSVSettei)
        If WKstrMes = "" Then
		Else
            Option2(Index).Text = Trim(WKstrMes)

            gstrCSVSettei = Option2(Index).Text
        End If
		SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "SetteiName", gstrCSVSettei)
	End Sub

    ''' <summary>
    ''' Ignored until Load finishes. The chosen format becomes both the working and the stored
    ''' format number and is written at once to the current slot's CSVBANGO. Paint does not touch
    ''' Option3, so calling it here does not re-enter this handler.
    ''' </summary>
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_37.CheckedChanged, _Option3_36.CheckedChanged, _Option3_35.CheckedChanged, _Option3_34.CheckedChanged, _Option3_33.CheckedChanged, _Option3_32.CheckedChanged, _Option3_12.CheckedChanged, _Option3_11.CheckedChanged, _Option3_8.CheckedChanged, _Option3_7.CheckedChanged, _Option3_6.CheckedChanged, _Option3_10.CheckedChanged, _Option3_5.CheckedChanged, _Option3_4.CheckedChanged, _Option3_3.CheckedChanged, _Option3_2.CheckedChanged, _Option3_1.CheckedChanged
        If Not sFin Then Exit Sub

        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)

            gintPrnBANGO = Index
            gintCSVBANGO = Index

            '一時保存
            SaveSetting("nordaLixT", "CSVOUT" & gstrCSVReg, "CSVBANGO", CStr(gintCSVBANGO))

            If Me.Visible Then
                Call sEnblCtrl()
            End If

            Call fmdcPrnSettei1_Paint(Me)
        End If
    End Sub

    Private Sub OptionMoji_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _OptionMoji_2.MouseUp, _OptionMoji_1.MouseUp, _OptionMoji_0.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim WKstrMesa As String
        Dim WkInt As Integer


        '統合区分チェック
        If Not OptionMoji(Index).Enabled Then Exit Sub

        ' MouseUp fires even on an already-checked button, so clicking choice 2 again prompts for
        ' a new character.
        Select Case Index
            Case 0
                gstrFileMoji = " "
            Case 1
                gstrFileMoji = "　"
            Case 2
                ''その他の文字の場合 2015/03/24
                WKstrMesa = InputBox("先頭に付加する文字を入力してください。カンマやダブルコーテーションなどの記号は使えません", "指定文字の入力", gstrFileMoji)
                If WKstrMesa <> "" Then
                    ' InStr returns 0 when the text is absent, so the sum stays 0 only if neither
                    ' a quote nor a comma occurs. For example "a,b" gives 0 + 2 = 2 and is
                    ' rejected, leaving gstrFileMoji unchanged.
                    WkInt = InStr(WKstrMesa, """")

                    WkInt = WkInt + InStr(WKstrMesa, ",")

                    If WkInt = 0 Then
                        gstrFileMoji = WKstrMesa
                        OptionMoji(2).Text = "他(指定文字：" & gstrFileMoji & " )"
                    End If
                End If
        End Select

        If sFin Then
            TextBox1.Text = FunTempWrite()
        End If

    End Sub

	''' <summary>
	''' The letter choice is kept both in the form's intCLetters and in the shared gintCLetters.
	''' </summary>
	Private Sub optLetter_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optLetter_6.CheckedChanged, _optLetter_5.CheckedChanged, _optLetter_4.CheckedChanged, _optLetter_3.CheckedChanged, _optLetter_2.CheckedChanged, _optLetter_1.CheckedChanged
        If eventSender.Checked Then

            Dim Index As Integer = CInt(eventSender.Tag)

            intCLetters = Index
            gintCLetters = Index

            If sFin Then
                TextBox1.Text = FunTempWrite()
            End If
        End If
    End Sub

	''' <summary>
	''' Returns while the form is hidden, so Paint's check during Load does not rewrite
	''' gintCSVSenflg. The enabling rule matches the one in fmdcPrnSettei1_Paint.
	''' </summary>
	Private Sub OptSen_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptSen_0.CheckedChanged, _OptSen_1.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)

            If Not Me.Visible Then Exit Sub

            gintCSVSenflg = Index

            If gintCSVSenflg = 1 Then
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

            If sFin Then
                TextBox1.Text = FunTempWrite()
            End If
        End If
    End Sub

	''' <summary>
	''' Stores the index of the newly checked button as gintCSVSenMeiflg, even before sFin is set,
	''' and refreshes the preview once sFin is True.
	''' </summary>
	Private Sub OptsenM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptsenM_0.CheckedChanged, _OptsenM_1.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)
            gintCSVSenMeiflg = Index

            If sFin Then
                TextBox1.Text = FunTempWrite()
            End If
        End If
	End Sub
End Class
