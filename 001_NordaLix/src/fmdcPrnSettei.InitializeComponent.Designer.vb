Partial Class fmdcPrnSettei
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents _txtTea_2 As System.Windows.Forms.Label
	Public WithEvents _txtTea_3 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents _chkRom_0 As System.Windows.Forms.CheckBox
	Public WithEvents _chkRom_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkRom_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkRom_3 As System.Windows.Forms.CheckBox
	Public WithEvents _txtRom_0 As System.Windows.Forms.Label
	Public WithEvents _txtRom_1 As System.Windows.Forms.Label
	Public WithEvents _txtRom_2 As System.Windows.Forms.Label
	Public WithEvents _txtRom_3 As System.Windows.Forms.Label
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	Public WithEvents _chkLsn_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkLsn_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkLsn_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkLsn_0 As System.Windows.Forms.CheckBox
	Public WithEvents _txtLsn_0 As System.Windows.Forms.Label
	Public WithEvents _txtLsn_1 As System.Windows.Forms.Label
	Public WithEvents _txtLsn_2 As System.Windows.Forms.Label
	Public WithEvents _txtLsn_3 As System.Windows.Forms.Label
	Public WithEvents Frame9 As System.Windows.Forms.GroupBox
	Public WithEvents Frame11 As System.Windows.Forms.GroupBox
	Public WithEvents _Command1_6 As System.Windows.Forms.Button
	Public WithEvents _Command2_1 As System.Windows.Forms.Button
	Public WithEvents _Command2_2 As System.Windows.Forms.Button
	Public WithEvents _Command1_5 As System.Windows.Forms.Button
	Public WithEvents _Command1_4 As System.Windows.Forms.Button
	Public WithEvents CheckZoom As System.Windows.Forms.CheckBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Frame12 As System.Windows.Forms.GroupBox

	''' <summary>
	''' Builds the print settings window in three columns: the report to print, saved setups,
	''' printer and font on the left; margins, names, ruled lines and elective options in the
	''' middle; the items to print, the preview and its page and zoom buttons on the right. Each
	''' control of a control array carries its index in Tag.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim k As Integer
		components = New System.ComponentModel.Container()
		ToolTip1 = New System.Windows.Forms.ToolTip(components)
		pdPreview = New System.Drawing.Printing.PrintDocument()
		SuspendLayout()

		' Left column: report, setups, printer, font.
		Frame16 = NewCtl(Of GroupBox)(Me, "Frame16", "印刷する帳票", Nothing, 4, 4, 290, 250)
		Dim reports() As Object = {4, "先生時間割", 5, "クラス時間割", 10, "教室時間割", 7, "先生一覧", 8, "クラス一覧", 11, "教室一覧", 12, "科目一覧", 6, "残り駒", _
		                           1, "先生授業設定", 2, "クラス授業設定", 3, "選択授業設定", 13, "クラス先生授業設定", 54, "授業振替分(先生)", 55, "授業振替分(クラス)", 56, "授業振替分(教室)"}
		For k = 0 To reports.Length \ 2 - 1
			CallByName(Me, "_optSenakuPrn1_" & reports(2 * k), CallType.Set, NewCtl(Of RadioButton)(Frame16, "_optSenakuPrn1_" & reports(2 * k), reports(2 * k + 1), reports(2 * k), If(k < 8, 8, 146), 18 + 18 * (k Mod 8), If(k < 8, 134, 140), 18))
		Next k
		_comPrnSetOK_1 = NewCtl(Of Button)(Frame16, "_comPrnSetOK_1", "対象の選択と" & vbCrLf & "プレビュー＆印刷", 1, 8, 166, 134, 38)
		_comPrnSetOK_4 = NewCtl(Of Button)(Frame16, "_comPrnSetOK_4", "対象の選択と印刷", 4, 146, 166, 136, 38)
		_comPrnSetOK_5 = NewCtl(Of Button)(Frame16, "_comPrnSetOK_5", "タイトル・メモの設定", 5, 8, 208, 134, 34)
		_comPrnSetOK_0 = NewCtl(Of Button)(Frame16, "_comPrnSetOK_0", "閉じる", 0, 146, 208, 136, 34)
		setti = NewCtl(Of GroupBox)(Me, "setti", "印刷設定（ダブルクリックで名前を変更）", Nothing, 4, 258, 290, 62)
		For k = 0 To 5
			CallByName(Me, "_Option2_" & k, CallType.Set, NewCtl(Of RadioButton)(setti, "_Option2_" & k, "設定" & (k + 1), k, 8 + 94 * (k Mod 3), 16 + 20 * (k \ 3), 90, 20))
		Next k
		Frame2 = NewCtl(Of GroupBox)(Me, "Frame2", "プリンタと用紙", Nothing, 4, 324, 290, 60)
		comPrnSetPrinter = NewCtl(Of Button)(Frame2, "comPrnSetPrinter", "プリンタ設定", Nothing, 8, 16, 80, 36)
		_lblFontSET_1 = NewCtl(Of Label)(Frame2, "_lblFontSET_1", "", 1, 94, 18, 190, 16)
		_lblFontSET_2 = NewCtl(Of Label)(Frame2, "_lblFontSET_2", "", 2, 94, 36, 190, 16)
		Frame1 = NewCtl(Of GroupBox)(Me, "Frame1", "文字と大きさ", Nothing, 4, 388, 290, 172)
		comPrnSetFont = NewCtl(Of Button)(Frame1, "comPrnSetFont", "フォント", Nothing, 8, 16, 80, 24)
		Label1 = NewCtl(Of Label)(Frame1, "Label1", "書体:", Nothing, 94, 20, 38, 16)
		_lblFontSET_0 = NewCtl(Of Label)(Frame1, "_lblFontSET_0", "", 0, 134, 20, 100, 16)
		_lblFontSET_3 = NewCtl(Of Label)(Frame1, "_lblFontSET_3", "", 3, 236, 20, 50, 16)
		CheckSIZE = NewCtl(Of CheckBox)(Frame1, "CheckSIZE", "１枚に複数の時間割を印刷する", Nothing, 8, 46, 276, 18)
		_Option3_1 = NewCtl(Of RadioButton)(Frame1, "_Option3_1", "１面", 1, 24, 66, 58, 18)
		_Option3_4 = NewCtl(Of RadioButton)(Frame1, "_Option3_4", "４面", 4, 86, 66, 58, 18)
		_Option3_6 = NewCtl(Of RadioButton)(Frame1, "_Option3_6", "６面", 6, 148, 66, 58, 18)
		_Option3_8 = NewCtl(Of RadioButton)(Frame1, "_Option3_8", "８面", 8, 210, 66, 58, 18)
		chkHaBaSize = NewCtl(Of CheckBox)(Frame1, "chkHaBaSize", "横幅に合わせて印刷する", Nothing, 8, 90, 276, 18)
		ChkTate = NewCtl(Of CheckBox)(Frame1, "ChkTate", "縦型の一覧で印刷する", Nothing, 8, 110, 276, 18)
		CheckPrnALL = NewCtl(Of CheckBox)(Frame1, "CheckPrnALL", "すべての項目を印刷する", Nothing, 8, 130, 276, 18)

		' Middle column: margins, names, ruled lines, electives and the print marks.
		Frame3 = NewCtl(Of GroupBox)(Me, "Frame3", "余白（mm）", Nothing, 298, 4, 250, 66)
		Label6 = NewCtl(Of Label)(Frame3, "Label6", "上", Nothing, 8, 18, 30, 16)
		Label7 = NewCtl(Of Label)(Frame3, "Label7", "左", Nothing, 8, 42, 30, 16)
		cmbPrnSet1 = NewCtl(Of ComboBox)(Frame3, "cmbPrnSet1", "", Nothing, 40, 16, 70, 20)
		cmbPrnSet3 = NewCtl(Of ComboBox)(Frame3, "cmbPrnSet3", "", Nothing, 40, 40, 70, 20)
		For Each cmb As ComboBox In New ComboBox() {cmbPrnSet1, cmbPrnSet3}
			cmb.DropDownStyle = ComboBoxStyle.DropDownList
			For k = 0 To 50
				cmb.Items.Add(CStr(k))
			Next k
		Next cmb
		Frame7 = NewCtl(Of GroupBox)(Me, "Frame7", "名称", Nothing, 298, 74, 250, 84)
		_Option1_0 = NewCtl(Of RadioButton)(Frame7, "_Option1_0", "名称を使用", 0, 8, 16, 110, 18)
		_Option1_1 = NewCtl(Of RadioButton)(Frame7, "_Option1_1", "略称１を使用", 1, 8, 36, 110, 18)
		_Option1_2 = NewCtl(Of RadioButton)(Frame7, "_Option1_2", "略称２を使用", 2, 8, 56, 110, 18)
		Label4 = NewCtl(Of Label)(Frame7, "Label4", "文字数", Nothing, 130, 18, 60, 16)
		TextLetter = NewCtl(Of TextBox)(Frame7, "TextLetter", "", Nothing, 130, 36, 30, 19)
		Label5 = NewCtl(Of Label)(Frame7, "Label5", "（１～９）", Nothing, 164, 38, 80, 16)
		Frame13 = NewCtl(Of GroupBox)(Me, "Frame13", "罫線", Nothing, 298, 162, 250, 84)
		_OptionKei_0 = NewCtl(Of RadioButton)(Frame13, "_OptionKei_0", "細線", 0, 8, 16, 70, 18)
		_OptionKei_1 = NewCtl(Of RadioButton)(Frame13, "_OptionKei_1", "太線", 1, 82, 16, 70, 18)
		_OptionKei_2 = NewCtl(Of RadioButton)(Frame13, "_OptionKei_2", "極太線", 2, 156, 16, 80, 18)
		Label2 = NewCtl(Of Label)(Frame13, "Label2", "倍率", Nothing, 8, 40, 36, 16)
		TextKeiMulti = NewCtl(Of TextBox)(Frame13, "TextKeiMulti", "", Nothing, 46, 38, 34, 19)
		Label3 = NewCtl(Of Label)(Frame13, "Label3", "（１～９９）", Nothing, 84, 40, 90, 16)
		CheckKeiN = NewCtl(Of CheckBox)(Frame13, "CheckKeiN", "学年ごとに太線", Nothing, 8, 60, 116, 18)
		CheckKeiL = NewCtl(Of CheckBox)(Frame13, "CheckKeiL", "科ごとに太線", Nothing, 126, 60, 116, 18)
		Frame15 = NewCtl(Of GroupBox)(Me, "Frame15", "選択授業", Nothing, 298, 250, 250, 96)
		_Label8_0 = NewCtl(Of Label)(Frame15, "_Label8_0", "選択授業の印刷", 0, 8, 16, 230, 14)
		_OptSen_0 = NewCtl(Of RadioButton)(Frame15, "_OptSen_0", "授業名のみ", 0, 8, 32, 110, 18)
		_OptSen_1 = NewCtl(Of RadioButton)(Frame15, "_OptSen_1", "内容を詳しく", 1, 122, 32, 120, 18)
		ChkScls = NewCtl(Of CheckBox)(Frame15, "ChkScls", "1-1､1-2の複数のｸﾗｽを1-12と印字", Nothing, 8, 52, 236, 18)
		_Label8_1 = NewCtl(Of Label)(Frame15, "_Label8_1", "（内容を詳しく印刷するとき）", 1, 8, 74, 236, 14)
		Frame10 = NewCtl(Of GroupBox)(Me, "Frame10", "選択授業の内容", Nothing, 298, 350, 250, 44)
		_Label8_2 = NewCtl(Of Label)(Frame10, "_Label8_2", "表示", 2, 8, 18, 36, 16)
		_OptsenM_0 = NewCtl(Of RadioButton)(Frame10, "_OptsenM_0", "すべて", 0, 46, 16, 80, 18)
		_OptsenM_1 = NewCtl(Of RadioButton)(Frame10, "_OptsenM_1", "該当分のみ", 1, 130, 16, 110, 18)
		CheckKaku = NewCtl(Of CheckBox)(Me, "CheckKaku", "★印を印刷する", Nothing, 302, 400, 244, 18)
		CheckItte = NewCtl(Of CheckBox)(Me, "CheckItte", "一手戻しの変更箇所を印刷する", Nothing, 302, 420, 244, 18)
		ChkNaname = NewCtl(Of CheckBox)(Me, "ChkNaname", "名前を斜線なしで横に印刷する", Nothing, 302, 440, 244, 18)
		CheckLCNT = NewCtl(Of CheckBox)(Me, "CheckLCNT", "授業数を印刷する", Nothing, 302, 460, 244, 18)

		' Right column: items and their order (the number left of each box), preview, pages.
		Frame11 = NewCtl(Of GroupBox)(Me, "Frame11", "印刷する項目と順番", Nothing, 552, 4, 305, 102)
		Frame5 = NewCtl(Of GroupBox)(Frame11, "Frame5", "クラス", Nothing, 4, 14, 74, 84)
		Frame4 = NewCtl(Of GroupBox)(Frame11, "Frame4", "先生", Nothing, 79, 14, 74, 84)
		Frame8 = NewCtl(Of GroupBox)(Frame11, "Frame8", "教室", Nothing, 154, 14, 74, 84)
		Frame9 = NewCtl(Of GroupBox)(Frame11, "Frame9", "科目", Nothing, 229, 14, 74, 84)
		Dim items()() As String = {New String() {"Cls", "科目名", "先生名", "授業ＩＤ", "教室名"}, New String() {"Tea", "科目名", "クラス名", "授業ＩＤ", "教室名"}, _
		                           New String() {"Rom", "科目名", "先生名", "授業ＩＤ", "クラス名"}, New String() {"Lsn", "クラス名", "先生名", "授業ＩＤ", "教室名"}}
		Dim frames() As GroupBox = {Frame5, Frame4, Frame8, Frame9}
		For f As Integer = 0 To 3
			For k = 0 To 3
				CallByName(Me, "_txt" & items(f)(0) & "_" & k, CallType.Set, NewCtl(Of Label)(frames(f), "_txt" & items(f)(0) & "_" & k, "", k, 2, 16 * (k + 1), 14, 14))
				CallByName(Me, "_chk" & items(f)(0) & "_" & k, CallType.Set, NewCtl(Of CheckBox)(frames(f), "_chk" & items(f)(0) & "_" & k, items(f)(k + 1), k, 16, 16 * (k + 1), 56, 16))
			Next k
		Next f
		PicPreview = NewCtl(Of ScrollPrintPreviewControl)(Me, "PicPreview", "", Nothing, 552, 110, 305, 396)
		Frame12 = NewCtl(Of GroupBox)(Me, "Frame12", "プレビュー", Nothing, 552, 508, 305, 52)
		_Command2_2 = NewCtl(Of Button)(Frame12, "_Command2_2", "前頁", 2, 4, 18, 44, 24)
		Label9 = NewCtl(Of Label)(Frame12, "Label9", "", Nothing, 50, 22, 48, 16)
		_Command2_1 = NewCtl(Of Button)(Frame12, "_Command2_1", "次頁", 1, 98, 18, 44, 24)
		CheckZoom = NewCtl(Of CheckBox)(Frame12, "CheckZoom", "ズーム", Nothing, 146, 20, 54, 18)
		_Command1_4 = NewCtl(Of Button)(Frame12, "_Command1_4", "拡大", 4, 200, 18, 34, 24)
		_Command1_5 = NewCtl(Of Button)(Frame12, "_Command1_5", "縮小", 5, 235, 18, 34, 24)
		_Command1_6 = NewCtl(Of Button)(Frame12, "_Command1_6", "原寸", 6, 270, 18, 32, 24)
		LineSControl1 = NewCtl(Of LineSControl)(Me, "LineSControl1", "", Nothing, 295, 4, 2, 556)
		LineSControl2 = NewCtl(Of LineSControl)(Me, "LineSControl2", "", Nothing, 549, 4, 2, 556)
		LineScontrol3 = NewCtl(Of LineSControl)(Me, "LineScontrol3", "", Nothing, 552, 107, 305, 2)

		Name = "fmdcPrnSettei"
		Text = "印刷設定＆プレビュー＆印刷"
		ClientSize = New System.Drawing.Size(861, 566)
		StartPosition = FormStartPosition.Manual
		ResumeLayout(False)
	End Sub

	''' <summary>
	''' Makes a control of type T with the given name, text and Tag, at x, y with size w by h, inside
	''' parent.
	''' </summary>
	Private Function NewCtl(Of T As {Control, New})(ByVal parent As Control, ByVal ctlName As String, ByVal ctlText As String, ByVal ctlTag As Object, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As T
		Dim c As New T
		c.Name = ctlName
		c.Text = ctlText
		c.Tag = ctlTag
		c.SetBounds(x, y, w, h)
		parent.Controls.Add(c)
		Return c
	End Function
#End Region 
End Class
