' Drives a print-settings form: buttons print the current report or page through its preview, font
' and printer dialogs store their choices in shared globals, the confirm buttons close the form
' and start the chosen report, and Load prepares everything first. Load must run before any click
' handler, because it builds the control arrays (Command2, Option2, lblFontSET, optSenakuPrn1)
' that the handlers index. Every path ends by redrawing PicPreview, whose Document is
' mdi2019.pdPrinter. Settings flow through globals such as gintPrinter, gintRPaperSize and
' gintPrnBANGO, and most handlers pass them to subSetPrinterReg.
Option Strict Off
Option Explicit On
Partial Friend Class fmdcPrnSettei
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' The sender's Tag picks the action: 0 prints, 1 moves to the next preview page, 2 moves to
	''' the previous one. After any of these, the next and previous buttons are enabled or disabled
	''' and the page label is refreshed.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_2.Click
		Select Case CInt(eventSender.Tag)
			Case 0 '印刷
				' gintPrinter is True only for the real print. It is restored both on cancel and
				' after printing, so the form never stays in print mode.
				bakgintPrinter = gintPrinter '現在の印刷区分を保存
				gintPrinter = True
				mdi2019.CmnDialogPrint.ShowHelp = True 'ヘルプを押せるようにした
				mdi2019.CmnDialogPrint.PrinterSettings.Collate = True
				If mdi2019.CmnDialogPrint.ShowDialog(mdi2019) = System.Windows.Forms.DialogResult.Cancel Then
					gintPrinter = bakgintPrinter '印刷区分を戻す
					Exit Sub
				End If
				' StandardPrintController sends Print to the printer. Putting
				' PreviewPrintController back afterwards is needed so later InvalidatePreview
				' calls render on screen again.
				mdi2019.pdPrinter.PrintController = New System.Drawing.Printing.StandardPrintController
				mdi2019.pdPrinter.Print()
				mdi2019.pdPrinter.PrintController = New System.Drawing.Printing.PreviewPrintController
				Me.BringToFront()
				gintPrinter = bakgintPrinter '印刷区分を戻す
				Err.Clear()
				PicPreview.Visible = True

			Case 1 'プレビュー次
				' The page number is clamped to the range 1 through gintMAXPage. With gintMAXPage
				' = 3 and page 3, pressing next keeps page 3.
				If gintViewPage < gintMAXPage Then
					gintViewPage = gintViewPage + 1
				End If
				' StartPage has to be set before repainting, so the preview shows the newly chosen
				' page.
				PicPreview.StartPage = gintViewPage
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()
			Case 2 'プレビュー前
				If gintViewPage > 1 Then
					gintViewPage = gintViewPage - 1
				End If
				PicPreview.StartPage = gintViewPage
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()
		End Select
		 
		' With gintMAXPage = 1 the view page is 1, so both buttons end up disabled. With
		' gintMAXPage = 5 and page 3, both are enabled.
		If gintViewPage = gintMAXPage Then
			Command2(1).Enabled = False
		Else
			Command2(1).Enabled = True
		End If
		If gintViewPage > 1 Then
			Command2(2).Enabled = True
		Else
			Command2(2).Enabled = False
		End If
		'UPGRADE_WARNING: オブジェクト gintViewPage の既定のプロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		Label9.Text = " " & gintViewPage & " 頁"

	End Sub
	
	''' <summary>
	''' Resets gintPCDateFlg to 0 before the modal date dialog opens. The preview is then redrawn so
	''' any date change appears.
	''' </summary>
	Private Sub CommandDate_Click()
		
		gintPCDateFlg = 0
		frmDateSet.ShowDialog(mdi2019)
		PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()
	End Sub
	
	Private Sub comPrnSetFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetFont.Click
		
		mdi2019.CmnDialogFont.ShowEffects = True
		'項目が移行リストに含まれるコントロールが見つかりました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E9675A40-FE79-47C7-B96B-FE502ABFBA82"' をクリックしてください。
		mdi2019.CmnDialogFont.FontMustExist = True
		' The two size check boxes are cleared only when the dialog is confirmed.
		If mdi2019.CmnDialogFont.ShowDialog(mdi2019) <> System.Windows.Forms.DialogResult.Cancel Then '組み方＝標準
			CheckSIZE.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkHaBaSize.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		PFont = mdi2019.CmnDialogFont.Font
		lblFontSET(0).Text = mdi2019.CmnDialogFont.Font.Name
		gstrRFontName = mdi2019.CmnDialogFont.Font.Name
		gintRFontSize = mdi2019.CmnDialogFont.Font.Size
		gstrRFontBold = mdi2019.CmnDialogFont.Font.Bold
		gstrRFontItalic = mdi2019.CmnDialogFont.Font.Italic
		gstrRFontStrike = mdi2019.CmnDialogFont.Font.Strikeout
		gstrRFontLine = mdi2019.CmnDialogFont.Font.Underline
		
		' A whole-number size is passed through CInt, so 12 shows as "12 ポイント",
		' while other sizes keep their decimals.
		If gintRFontSize Mod 1 = 0 Then
			'UPGRADE_WARNING: オブジェクト gintRFontSize の既定のプロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			lblFontSET(3).Text = CInt(gintRFontSize).ToString & " ポイント"
		Else
			'UPGRADE_WARNING: オブジェクト gintRFontSize の既定のプロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			lblFontSET(3).Text = CStr(gintRFontSize) & " ポイント"
		End If
		
		' Called after all the font globals are updated, so it sees the new values.
		subSetPrinterReg()
		
		' Show is called again after the modal dialog, then the preview is repainted with the new
		' font.
		Me.Show()
		
		PicPreView_Paint(Me)
		PicPreview.InvalidatePreview()
	End Sub
	
	''' <summary>
	''' The Tag chooses the exit. 0 saves and closes. 1 and 4 close, turn gintPrinter off, save and
	''' run comSenakuPrn for the selected report, with gintPrnChoice set to 0 or 1 respectively. Tag
	''' 1 also calls subUNLoadSetteiTOnly first. Tag 5 opens fmdcPrnSetteiT beside this form.
	''' </summary>
	Private Sub comPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_5.Click, _comPrnSetOK_4.Click, _comPrnSetOK_1.Click, _comPrnSetOK_0.Click
		
		Select Case CInt(eventSender.Tag)
			Case 0
				gintPrnChoice = 0
				subSetPrinterReg()
				Me.Close()

			Case 1
				gintPrnChoice = 0
				Me.Close()
				gintPrinter = False
				subUNLoadSetteiTOnly()
				subSetPrinterReg()
				comSenakuPrn(gintPrnBANGO)
			Case 3
			Case 4
				gintPrnChoice = 1
				Me.Close()
				gintPrinter = False
				subSetPrinterReg()
				comSenakuPrn(gintPrnBANGO)
			Case 5
				fmdcPrnSetteiT.Show()
				' DoEvents lets fmdcPrnSetteiT finish showing before the preview is redrawn and
				' that form is brought to the front.
				My.Application.DoEvents()
				PicPreView_Paint(Me)
				PicPreview.InvalidatePreview()
				fmdcPrnSetteiT.BringToFront()
		End Select
	End Sub
	
	''' <summary>
	''' Runs the printer dialog and stores the chosen printer, paper size, orientation and paper
	''' source. It then copies the page settings into pdPrinter so the preview matches.
	''' </summary>
	Private Sub comPrnSetPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetPrinter.Click
		Dim sps As System.Drawing.Printing.PaperSize
		mdi2019.CmnDialogPrint.PrinterSettings.Collate = True
		mdi2019.CmnDialogPrint.ShowHelp = True
		' gintDAME stays 1 while the dialog is open. On cancel the method exits early, so gintDAME
		' stays 1 and the dialog keeps the option values set here.
		gintDAME = 1
		mdi2019.CmnDialogPrint.UseEXDialog = False 'XP対応　使いかた不明　駄目。
		mdi2019.CmnDialogPrint.AllowSomePages = False
		' Preselects the stored paper size by its raw number, but only when one has been stored.
		If gintRPaperSize <> 0 Then mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.RawKind = gintRPaperSize 'RAW番号
		If mdi2019.CmnDialogPrint.ShowDialog(mdi2019) = System.Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
		mdi2019.CmnDialogPrint.UseEXDialog = True
		mdi2019.CmnDialogPrint.AllowSomePages = True
		gintDAME = 0
		' Under Option Strict Off, a nonzero Kind counts as True and is stored directly. Kind 0 is
		' PaperKind.Custom, so custom sizes fall through to matching by RawKind.
		If mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.Kind Then
			gintRPaperSize = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.Kind
		Else
			Try 'KindでなくRAW値なので一致する値をさがさなければならない
				' If several entries match, the last one wins. If none matches, gintRPaperSize
				' keeps its earlier value.
				For Each sps In mdi2019.CmnDialogPrint.PrinterSettings.PaperSizes
					If sps.RawKind = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.RawKind Then
						gintRPaperSize = sps.RawKind
					End If
				Next 
			Catch exc As System.Exception
				' A failure while scanning the list stores PaperKind.Custom, which is 0.
				gintRPaperSize = System.Drawing.Printing.PaperKind.Custom
			End Try
			If gintRPaperSize = System.Drawing.Printing.PaperKind.Custom Then gintRPaperSize = System.Drawing.Printing.PaperKind.Custom
		End If
		' Landscape is a Boolean stored into gintROrientation and applied back to pdPrinter
		' further down.
		gintROrientation = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.Landscape
		
		lblFontSET(1).Text = mdi2019.CmnDialogPrint.PrinterSettings.PrinterName
		gstrRDevName = mdi2019.CmnDialogPrint.PrinterSettings.PrinterName
		
		' A nonzero size is named through yoshiName. A size of 0, which is Custom, shows the
		' user-defined size caption instead.
		If CInt(gintRPaperSize) Then
			'UPGRADE_WARNING: オブジェクト gintRPaperSize の既定のプロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			lblFontSET(2).Text = yoshiName(gintRPaperSize)
		Else
			lblFontSET(2).Text = "ユーザー定義のサイズ"
		End If
		gintRPaperBin = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSource.RawKind
		
		subSetPrinterReg()

        Dim xx As Integer
        ' After a printer has been chosen, all six Option2 buttons, indexes 0 through 5, become
        ' selectable.
        For xx = 0 To 5
            Option2(xx).Enabled = True
        Next xx


        ' pdPrinter takes the dialog's page settings. Orientation and paper size are then set
        ' explicitly before the preview is redrawn.
        mdi2019.pdPrinter.DefaultPageSettings = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings
        mdi2019.pdPrinter.DefaultPageSettings.Landscape = gintROrientation
        mdi2019.pdPrinter.DefaultPageSettings.PaperSize = mdi2019.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize
        PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub
	
	''' <summary>
	''' Load wires the control arrays and guards against a printer that failed on a previous load.
	''' It closes other print forms, sizes the window and builds the print-order tables. Finally it
	''' restores the saved option selections.
	''' </summary>
	Private Sub fmdcPrnSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim sjyun As Integer 'それぞれの選択した順で入れる
		Dim ki As Integer
        Dim ij3 As Integer
		Dim ErrPrinter As String
		
		'UPGRADE_WARNING: PreviewPrintController に新しい動作が定義されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="8B0229E8-D6D9-44C2-A9AC-91EBA7A08B2A"' をクリックしてください。
		mdi2019.pdPrinter.PrintController = New System.Drawing.Printing.PreviewPrintController
		PicPreview.Document = mdi2019.pdPrinter
		' Each array index equals the control's name suffix, and Nothing fills the gaps. For
		' example, optSenakuPrn1(54) is _optSenakuPrn1_54, while optSenakuPrn1(20) is Nothing.
		Command1 = New System.Windows.Forms.Button() {Nothing, Nothing, Nothing, Nothing, _Command1_4, _Command1_5, _Command1_6}
		Command2 = New System.Windows.Forms.Button() {Nothing, _Command2_1, _Command2_2}
		Label8 = New System.Windows.Forms.Label() {_Label8_0, _Label8_1, _Label8_2}
		OptSen = New System.Windows.Forms.RadioButton() {_OptSen_0, _OptSen_1}
		Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}
		Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2, _Option2_3, _Option2_4, _Option2_5}
		Option3 = New System.Windows.Forms.RadioButton() {Nothing, _Option3_1, Nothing, Nothing, _Option3_4, Nothing, _Option3_6, Nothing, _Option3_8}
		OptionKei = New System.Windows.Forms.RadioButton() {_OptionKei_0, _OptionKei_1, _OptionKei_2}
		OptsenM = New System.Windows.Forms.RadioButton() {_OptsenM_0, _OptsenM_1}
		chkCls = New System.Windows.Forms.CheckBox() {_chkCls_0, _chkCls_1, _chkCls_2, _chkCls_3}
		chkLsn = New System.Windows.Forms.CheckBox() {_chkLsn_0, _chkLsn_1, _chkLsn_2, _chkLsn_3}
		chkRom = New System.Windows.Forms.CheckBox() {_chkRom_0, _chkRom_1, _chkRom_2, _chkRom_3}
		chkTea = New System.Windows.Forms.CheckBox() {_chkTea_0, _chkTea_1, _chkTea_2, _chkTea_3}
		comPrnSetOK = New System.Windows.Forms.Button() {_comPrnSetOK_0, _comPrnSetOK_1, Nothing, Nothing, _comPrnSetOK_4, _comPrnSetOK_5}
		lblFontSET = New System.Windows.Forms.Label() {_lblFontSET_0, _lblFontSET_1, _lblFontSET_2, _lblFontSET_3}
		optSenakuPrn1 = New System.Windows.Forms.RadioButton() {Nothing, _optSenakuPrn1_1, _optSenakuPrn1_2, _optSenakuPrn1_3, _optSenakuPrn1_4, _optSenakuPrn1_5, _optSenakuPrn1_6, _optSenakuPrn1_7, _optSenakuPrn1_8, Nothing, _optSenakuPrn1_10, _optSenakuPrn1_11, _optSenakuPrn1_12, _optSenakuPrn1_13, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _optSenakuPrn1_54, _optSenakuPrn1_55, _optSenakuPrn1_56}
		txtCls = New System.Windows.Forms.Label() {_txtCls_0, _txtCls_1, _txtCls_2, _txtCls_3}
		txtLsn = New System.Windows.Forms.Label() {_txtLsn_0, _txtLsn_1, _txtLsn_2, _txtLsn_3}
		txtRom = New System.Windows.Forms.Label() {_txtRom_0, _txtRom_1, _txtRom_2, _txtRom_3}
		txtTea = New System.Windows.Forms.Label() {_txtTea_0, _txtTea_1, _txtTea_2, _txtTea_3}
		
		
		' Guarantees the preview always has a document, even when pdPrinter is Nothing.
		If PicPreview.Document Is Nothing Then PicPreview.Document = New System.Drawing.Printing.PrintDocument
		ErrPrinter = "" '2005/2/21追加 CommonDialogでエラーが発生した場合に備えて保存
		' From here on, errors in Load are skipped and execution continues. Err is cleared near
		' the end.
		On Error Resume Next
		' The current printer name is written to ErrPrinter below and cleared as Load's last step.
		' A stored value equal to the current printer therefore means an earlier Load wrote it and
		' never reached that last step.
		ErrPrinter = GetSetting("nordaLixT", "Print", "ErrPrinter", "")
		
		' In that case the printer name is blanked and the paper falls back to A4.
		If Trim(ErrPrinter) = gstrRDevName And gstrRDevName <> "" Then
			gstrRDevName = "" '2005/2/21
			gintRPaperSize = System.Drawing.Printing.PaperKind.A4
		Else
			If gstrRDevName <> "" Then SaveSetting("nordaLixT", "Print", "ErrPrinter", CStr(gstrRDevName)) 'レジストリに保存
		End If
		
		Dim xForm As Object
		' Any of the listed print forms that are open as MDI children are closed, matched by their
		' Name.
		For	Each xForm In mdi2019.MdiChildren 'ﾌｫｰﾑ数分くり返し
			If "fmdcPrnFrm1" = xForm.Name Then
				xForm.Close()
			ElseIf "fmdcPrnFrm2" = xForm.Name Then 
				xForm.Close()
			ElseIf "fmdcPrnFrm3" = xForm.Name Then 
				xForm.Close()
			ElseIf "fmdcPrnFrm5" = xForm.Name Then 
				xForm.Close()
				
			ElseIf "fmdcNokoriPrn" = xForm.Name Then 
				xForm.Close()
			ElseIf "fmdcPrnFrm6" = xForm.Name Then 
				xForm.Close()
			ElseIf "fmdcPrnFrm12" = xForm.Name Then 
				xForm.Close()
			End If
		Next 
		LoadFLG = 0
		Me.Top = 0
		Me.Left = 0
		' The size is divided by the system font ratio. A ratio of 1.25 gives a width of about
		' 692.3 and a height of 480.
		Me.Width = 865.3333333333334 / GSngSysFntHRatio
		Me.Height = 600 / GSngSysFntHRatio '600は調節値（タイトルバー等：)
		
		'#################### 教師人数分　###################
		ReDim WKintPrnOptTeach(gintTeach + 1)
		' Slot sjyun gets the teacher whose intPRTJun equals sjyun, and element 0's iNum counts
		' the filled slots; ReDim without Preserve zeroes it first. For example, with three
		' teachers whose intPRTJun values are 2, 0 and 1: slot 1 is teacher 3, slot 2 is teacher
		' 1, slot 3 stays empty, and the count is 2.
		For sjyun = 1 To gintTeach
            ij3 = gintTeach
            For ki = 1 To ij3
                If Teach(ki).intPRTJun = sjyun Then
                    WKintPrnOptTeach(sjyun).iJUN = sjyun '印刷順番号
                    WKintPrnOptTeach(sjyun).iNum = ki '教師の実数
                    WKintPrnOptTeach(sjyun).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
                    'データがある
                    WKintPrnOptTeach(0).iNum = WKintPrnOptTeach(0).iNum + 1
                    Exit For
                End If
            Next ki
        Next sjyun
		' If no teacher has a print order, the default order 1..gintTeach is used, with every
		' entry flagged as selected.
		If WKintPrnOptTeach(0).iNum <= 0 Then
            ij3 = gintTeach
            For ki = 1 To ij3
                WKintPrnOptTeach(ki).iJUN = ki '印刷順番号
                WKintPrnOptTeach(ki).iNum = ki '教師の実数
                WKintPrnOptTeach(ki).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
            Next ki
            WKintPrnOptTeach(0).iNum = gintTeach
        End If
		
		'#################### 教室人数分　###################
		ReDim WKintPrnOptRoom(gintRoom + 1)
		' Same construction for rooms, based on Room(ki).intPRTJun.
		For sjyun = 1 To gintRoom
            ij3 = gintRoom
            For ki = 1 To ij3
                If Room(ki).intPRTJun = sjyun Then
                    WKintPrnOptRoom(sjyun).iJUN = sjyun '印刷順番号
                    WKintPrnOptRoom(sjyun).iNum = ki '教室の実数
                    WKintPrnOptRoom(sjyun).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
                    'データがある
                    WKintPrnOptRoom(0).iNum = WKintPrnOptRoom(0).iNum + 1
                    Exit For
                End If
            Next ki
        Next sjyun
		If WKintPrnOptRoom(0).iNum <= 0 Then
            ij3 = gintRoom
            For ki = 1 To ij3
                WKintPrnOptRoom(ki).iJUN = ki '印刷順番号
                WKintPrnOptRoom(ki).iNum = ki '教室の実数
                WKintPrnOptRoom(ki).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
            Next ki
            WKintPrnOptRoom(0).iNum = gintRoom
        End If
		
		'#################### 講座人数分　###################
		ReDim WKintPrnOptLesson(gintLesson + 1)
		' Same construction for lessons, based on Lesson(ki).intPRTJun.
		For sjyun = 1 To gintLesson
            ij3 = gintLesson
            For ki = 1 To ij3
                If Lesson(ki).intPRTJun = sjyun Then
                    WKintPrnOptLesson(sjyun).iJUN = sjyun '印刷順番号
                    WKintPrnOptLesson(sjyun).iNum = ki '講座の実数
                    WKintPrnOptLesson(sjyun).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
                    'データがある
                    WKintPrnOptLesson(0).iNum = WKintPrnOptLesson(0).iNum + 1
                    Exit For
                End If
            Next ki
        Next sjyun
		If WKintPrnOptLesson(0).iNum <= 0 Then
            ij3 = gintLesson
            For ki = 1 To ij3
                WKintPrnOptLesson(ki).iJUN = ki '印刷順番号
                WKintPrnOptLesson(ki).iNum = ki '講座の実数
                WKintPrnOptLesson(ki).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
            Next ki
            WKintPrnOptLesson(0).iNum = gintLesson
        End If
		
		'#################### クラス人数分　###################
		ReDim WKintPrnOptClass(gintClass + 1)
		' Same construction for classes, based on Class_Renamed(ki).intPRTJun.
		For sjyun = 1 To gintClass
            ij3 = gintClass
            For ki = 1 To ij3
                If Class_Renamed(ki).intPRTJun = sjyun Then
                    WKintPrnOptClass(sjyun).iJUN = sjyun '印刷順番号
                    WKintPrnOptClass(sjyun).iNum = ki 'クラスの実数
                    WKintPrnOptClass(sjyun).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
                    'データがある
                    WKintPrnOptClass(0).iNum = WKintPrnOptClass(0).iNum + 1
                    Exit For
                End If
            Next ki
        Next sjyun
		If WKintPrnOptClass(0).iNum <= 0 Then
            ij3 = gintClass
            For ki = 1 To ij3
                WKintPrnOptClass(ki).iJUN = ki '印刷順番号
                WKintPrnOptClass(ki).iNum = ki 'クラスの実数
                WKintPrnOptClass(ki).FLG = 1 'FLG=0データあるが未選択。FLG=1データあり選択済み
            Next ki
            WKintPrnOptClass(0).iNum = gintClass
        End If
		'#################### 集計用講座の人数分　###################
		ReDim Preserve gintPrnOptSentaku(gintSJyugyo + 1)
		' ReDim Preserve keeps earlier selections. Element 0 is recounted from the entries equal
		' to 1, so {?,1,0,1} gives a count of 2.
		gintPrnOptSentaku(0) = 0
        For sjyun = 1 To gintSJyugyo
            If gintPrnOptSentaku(sjyun) = 1 Then
                gintPrnOptSentaku(0) = gintPrnOptSentaku(0) + 1
            End If
        Next sjyun
		' If nothing is selected, every entry is selected and the count becomes gintSJyugyo.
		If gintPrnOptSentaku(0) = 0 Then
            For sjyun = 1 To gintSJyugyo
                gintPrnOptSentaku(sjyun) = 1
            Next sjyun
            gintPrnOptSentaku(0) = gintSJyugyo
        End If
		' Prefixing "0" lets CShort parse the stored text as an index; for example, "3" becomes
		' "03", which is index 3.
		Option2(CShort("0" & gstrPrtReg)).Checked = True
		' LoadFLG is 0 while Option2 is checked during setup and 1 afterwards.
		LoadFLG = 1
		'UPGRADE_WARNING: オブジェクト gintPrnBANGO の既定のプロパティを解決できません。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		If gintPrnBANGO = 0 Or (gintPrnBANGO >= 31 And gintPrnBANGO <= 39) OrElse gintPrnBANGO = 14 Then
			' Indexes 0, 14 and 31 through 39 hold Nothing in optSenakuPrn1. Those report numbers
			' are therefore replaced with report 4 before a radio button is checked.
			gintPrnBANGO = 4
			optSenakuPrn1(4).Checked = True
		Else
			optSenakuPrn1(gintPrnBANGO).Checked = True
		End If
		
		' Negative values are made positive, so -4 checks Option3(4). Only indexes 1, 4, 6 and 8
		' hold controls.
		Option3(System.Math.Abs(gintPrintSNPP)).Checked = True
		
		' sfin is set before the paint call, so that paint runs with it already True.
		sfin = True
		fmdcPrnSettei_Paint(Me)
		
		Me.Visible = True
		Err.Clear()
		' The guide text is shown only while MESfmdcPrinSettei is 0. Setting it to 1 stops the
		' guide from reappearing on later loads.
		If MESfmdcPrinSettei = 0 Then
			gstrGuideMES(1) = "印刷設定を行い、プレビューによる確認につづいて印刷を行います。" & vbCr & vbCr & "はじめに右上の印刷する帳票をクリックして選択します。" & vbCr & vbCr & "必要な項目や印刷のオプションを指定します。" & vbCr & vbCr & "下にある「対象の印刷とプレビュー＆印刷」ボタンをクリックして印刷対象の選択と印刷順の設定を行い、" & vbCr & "プレビューによる確認のあと印刷を行って下さい"
			gintGuideFLG = 1
			'UPGRADE_WARNING: フォーム frmAutoReport のデフォルト インスタンスには、ユーザーのコードから参照ができないプロパティ Visible がメンバーとして含まれています。変更を反映するには、ユーザー コードでの参照を、Visual Basic によって自動的に作成されたデフォルト インスタンスのプロパティから、明示的にインスタンス化したフォーム インスタンスのプロパティへ変更する必要があります。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="44AB6684-E309-4E26-BF54-0BD782A2181D"' をクリックしてください。
			frmAutoReport.Visible = True
			gintGuideNum = 0
			MESfmdcPrinSettei = 1
		End If
		
		' Clearing ErrPrinter at the end means the check at the start of Load matches only when an
		' earlier Load did not get this far.
		SaveSetting("nordaLixT", "Print", "ErrPrinter", "")

    End Sub
End Class
