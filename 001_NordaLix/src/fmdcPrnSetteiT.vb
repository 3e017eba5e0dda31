' Runs a small print-options dialog whose check boxes, three-button radio group and comment text
' box are loaded from, and written back to, global print settings. The Shown handler copies the
' globals into the controls, builds the Option4 radio array, and only then sets SFin. After that,
' each change handler stores its global at once and, while SFin is True, repaints and invalidates
' the preview on fmdcPrnSettei. Closing, whether by the OK button or otherwise, calls
' subSetPrinterReg and refreshes that preview again.
Option Strict Off
Option Explicit On
Friend Class fmdcPrnSetteiT
	Inherits System.Windows.Forms.Form
	
	Dim bakgintPrinter As Boolean 'もとのフォームでのプリントのオンオフ
	
	''' <summary>
	''' Stays False until the end of the Shown handler. The CheckState assignments made there fire
	''' the change handlers, which store globals, but the preview is not repainted until loading is
	''' finished.
	''' </summary>
	Dim SFin As Boolean = False
	Dim indexCmbSet1, indexCmbSet2, indexCmbSet3 As Integer
	Dim LoadFLG As Integer

	''' <summary>
	''' Greys out the page-number, date and radio-group controls. Frame14_SET then copies Frame14's
	''' now False Enabled onto the radio buttons, which needs the Option4 array already built by the
	''' Shown handler.
	''' </summary>
	Private Sub sEnblCtrl()
		CheckNNoPrint.Enabled = False
		CheckNNoPrintN.Enabled = False
		CheckNNoPrintP.Enabled = False
		CheckNNoPrintT.Enabled = False
		CheckDATE.Enabled = False
		CommandDate.Enabled = False
		Frame14.Enabled = False
		Frame14_SET()
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub

	Private Sub CheckKobetu_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckKobetu.CheckStateChanged
		'レイアウト券のパラメータの設定
		If (SFin) Then
			gintKobetu = CheckKobetu.CheckState
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	''' <summary>
	''' The global is stored even while SFin is False. When the box is checked and gstrPrintDATE(1)
	''' is empty, the date dialog opens at once; only the repaint is gated by SFin, so restoring a
	''' checked state in the Shown handler can also open it.
	''' </summary>
	Private Sub CheckDATE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDATE.CheckStateChanged
        gintPrintDATE = CheckDATE.CheckState
        If CheckDATE.CheckState = System.Windows.Forms.CheckState.Checked Then
            CommandDate.Enabled = True
            If gstrPrintDATE(1) = "" Then
                CommandDate_Click(CommandDate, New System.EventArgs())
            End If
        Else
            CommandDate.Enabled = False
        End If
        If SFin = True Then
            fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
            fmdcPrnSettei.PicPreview.InvalidatePreview()
        End If
    End Sub
	
	Private Sub CheckNNoPrint_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNNoPrint.CheckStateChanged
		'レイアウト券のパラメータの設定
		gintNNoPage = CheckNNoPrint.CheckState
        ' The N, P and T sub-options follow the master box's checked state for Enabled only; their
        ' own check states and globals are left as they were.
        If CheckNNoPrint.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckNNoPrintN.Enabled = True
            CheckNNoPrintP.Enabled = True
            CheckNNoPrintT.Enabled = True
		Else
			CheckNNoPrintN.Enabled = False
			CheckNNoPrintP.Enabled = False
			CheckNNoPrintT.Enabled = False
		End If
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub CheckNNoPrintN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNNoPrintN.CheckStateChanged
		'レイアウト券のパラメータの設定
		gintNNoPageN = CheckNNoPrintN.CheckState
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub CheckNNoPrintP_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNNoPrintP.CheckStateChanged
		'レイアウト券のパラメータの設定
		gintNNoPageP = CheckNNoPrintP.CheckState
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub CheckNNoPrintT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNNoPrintT.CheckStateChanged
		'レイアウト券のパラメータの設定
		gintNNoPageT = CheckNNoPrintT.CheckState
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	''' <summary>
	''' With Option Strict Off, TextCMT.Enabled takes the CheckState as a Boolean, true when
	''' nonzero, so both Checked and Indeterminate enable the text box.
	''' </summary>
	Private Sub ChkCMT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkCMT.CheckStateChanged
		'コメント行印字のコード
		TextCMT.Enabled = ChkCMT.CheckState
		gintCMTFlg = ChkCMT.CheckState
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	Private Sub CommandDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDate.Click
		
		' The flag is cleared before the dialog opens. ShowDialog blocks until frmDateSet closes,
		' so BringToFront and the repaint run only afterwards.
		gintPCDateFlg = 0
        '日付設定ウィンドウの表示
        frmDateSet.ShowDialog(mdi2019)
		frmDateSet.BringToFront()
		If SFin = True Then
			fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
			fmdcPrnSettei.PicPreview.InvalidatePreview()
		End If
	End Sub
	
	''' <summary>
	''' Close raises FormClosing, which calls subSetPrinterReg again, so on this path the settings
	''' are written twice, after gintPrnChoice is set to 0.
	''' </summary>
	Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetOK.Click
		gintPrnChoice = 0
		subSetPrinterReg()
        Me.Close()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    Private Sub fmdcPrnSetteiT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        ' Removing each handler before adding it leaves exactly one subscription per button, even
        ' if this handler runs again on the same instance.
        RemoveHandler _Option4_0.CheckedChanged, AddressOf Option4_CheckedChanged
        AddHandler _Option4_0.CheckedChanged, AddressOf Option4_CheckedChanged
        RemoveHandler _Option4_1.CheckedChanged, AddressOf Option4_CheckedChanged
        AddHandler _Option4_1.CheckedChanged, AddressOf Option4_CheckedChanged
        RemoveHandler _Option4_2.CheckedChanged, AddressOf Option4_CheckedChanged
        AddHandler _Option4_2.CheckedChanged, AddressOf Option4_CheckedChanged
        ' The array order makes Option4(i) match _Option4_i, which the index check on
        ' gintprnRYAKUM below relies on.
        Option4 = New System.Windows.Forms.RadioButton() {_Option4_0, _Option4_1, _Option4_2}

        ' Any error while restoring controls is skipped and the next line runs; Err.Clear below
        ' discards it.
        On Error Resume Next
        LoadFLG = 0
        ' フォームの位置とピクチャーボックスの位置の設定
        Me.Top = 0
        Me.Left = 0
        ' (ピクチャーボックスの幅に枠の幅を加算)
        Me.Width = 267
        Me.Height = 293
        '初期設定の色表示（印刷用の設定項目の表示）
        CheckNNoPrint.CheckState = gintNNoPage
        CheckNNoPrintN.CheckState = gintNNoPageN
        CheckNNoPrintP.CheckState = gintNNoPageP
        CheckNNoPrintT.CheckState = gintNNoPageT
        If CheckNNoPrint.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckNNoPrintN.Enabled = True
            CheckNNoPrintP.Enabled = True
            CheckNNoPrintT.Enabled = True
        Else
            CheckNNoPrintN.Enabled = False
            CheckNNoPrintP.Enabled = False
            CheckNNoPrintT.Enabled = False
        End If
        CheckDATE.CheckState = gintPrintDATE
        If CheckDATE.CheckState = System.Windows.Forms.CheckState.Checked Then
            CommandDate.Enabled = True
        Else
            CommandDate.Enabled = False
        End If
        ' Values outside 0 to 2 fall back to the first button. For example, 5 checks Option4(0),
        ' and if that changes its state, Option4_CheckedChanged overwrites gintprnRYAKUM with that
        ' button's Tag.
        If gintprnRYAKUM >= 0 And gintprnRYAKUM < 3 Then
            Option4(gintprnRYAKUM).Checked = True
        Else
            Option4(0).Checked = True
        End If
        ChkCMT.CheckState = gintCMTFlg
        TextCMT.Text = gstrCMT
        CheckKobetu.CheckState = gintKobetu
        Me.Visible = True
        Err.Clear()

        On Error Resume Next

        ' The guide is shown only while MESfmdcPrinSetteiT is 0. Setting it to 1 afterwards makes
        ' later showings skip the guide for as long as that flag keeps its value.
        If (MESfmdcPrinSetteiT = 0) Then
            gstrGuideMES(1) = "日付やタイトル・メモの設定を行います。「閉じる」と印刷設定に戻ります。" & vbCr & _
                              vbCr & _
                              "はじめに右上の印刷する帳票をクリックして選択します。" & vbCr & _
                              vbCr & _
                              "必要な項目や印刷のオプションを指定します。" & vbCr & _
                              vbCr & _
                              "下にある「対象の印刷とプレビュー＆印刷」ボタンをクリックして印刷対象の選択と印刷順の設定を行い、" & vbCr & _
                              "プレビューによる確認のあと印刷を行って下さい"
            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfmdcPrinSetteiT = 1
        End If

        ' From here on, every control change repaints the preview.
        SFin = True
        ' Writes an empty string to the ErrPrinter value in section Print of the nordaLixT entry,
        ' using the VB registry settings store.
        SaveSetting("nordaLixT", "Print", "ErrPrinter", "")
    End Sub
	
	''' <summary>
	''' Runs for every close, including the one started by comPrnSetOK, so the settings are saved
	''' and the preview refreshed however the form is dismissed.
	''' </summary>
	Private Sub fmdcPrnSetteiT_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		'定義情報書き込み処理
		subSetPrinterReg()
        If SFin = True Then
            fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
            fmdcPrnSettei.PicPreview.InvalidatePreview()
        End If
	End Sub
	
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Sender members are late-bound under Option Strict Off. The event fires for both the
        ' button losing its check and the one gaining it, and only the newly checked button acts.
        ' Its Tag must convert to Integer, and that index becomes gintprnRYAKUM.
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.tag
            gintprnRYAKUM = Index
            If SFin = True Then
                fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
                fmdcPrnSettei.PicPreview.InvalidatePreview()
            End If
        End If
    End Sub

	'-----------------------------------------------------------------
    '[機能]： 文字入力時の条件チェックでの処理
	'-----------------------------------------------------------------
    Private Sub TextCMT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextCMT.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Enter commits the comment the same way leaving the box does. Setting KeyAscii to 0 marks
        ' the key as handled, so no character is inserted.
        If KeyAscii = 13 Then		'入力された文字がEnter?
            Call TextCMT_Leave(TextCMT, New System.EventArgs())
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

	Private Sub TextCMT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextCMT.Leave
        ' A non-empty comment checks ChkCMT, whose handler sets gintCMTFlg and may repaint; the
        ' preview can then repaint a second time below. Clearing the text does not uncheck the
        ' box.
        gstrCMT = Trim(TextCMT.Text)
        If gstrCMT <> "" Then ChkCMT.CheckState = System.Windows.Forms.CheckState.Checked '自動チェック
        If SFin = True Then
            fmdcPrnSettei.PicPreView_Paint(fmdcPrnSettei)
            fmdcPrnSettei.PicPreview.InvalidatePreview()
        End If
    End Sub
	
	''' <summary>
	''' Mirrors the frame's Enabled state onto each of the three radio buttons.
	''' </summary>
	Private Sub Frame14_SET()
		Option4(0).Enabled = Frame14.Enabled
		Option4(1).Enabled = Frame14.Enabled
		Option4(2).Enabled = Frame14.Enabled
	End Sub
End Class
