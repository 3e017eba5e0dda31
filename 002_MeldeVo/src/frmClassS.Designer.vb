<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmClassS
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2010
		mdi2010.Show()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _Text1_2 As System.Windows.Forms.TextBox
	Public WithEvents _OptGaku_5 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_4 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_3 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents comMODE As System.Windows.Forms.Button
	Public WithEvents _txtName_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_0 As System.Windows.Forms.TextBox
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents lblClass As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClassS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me._Text1_2 = New System.Windows.Forms.TextBox
		Me._Text1_0 = New System.Windows.Forms.TextBox
		Me._txtName_2 = New System.Windows.Forms.TextBox
		Me._txtName_1 = New System.Windows.Forms.TextBox
		Me._txtName_0 = New System.Windows.Forms.TextBox
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._OptGaku_5 = New System.Windows.Forms.RadioButton
		Me._OptGaku_4 = New System.Windows.Forms.RadioButton
		Me._OptGaku_3 = New System.Windows.Forms.RadioButton
		Me._OptGaku_2 = New System.Windows.Forms.RadioButton
		Me._OptGaku_1 = New System.Windows.Forms.RadioButton
		Me._OptGaku_0 = New System.Windows.Forms.RadioButton
		Me.Command1 = New System.Windows.Forms.Button
		Me.comMODE = New System.Windows.Forms.Button
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.lblClass = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel3 = New System.Windows.Forms.Panel
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'PicY
		'
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(19, 0)
		Me.PicY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(356, 12)
		Me.PicY.TabIndex = 43
		Me.PicY.TabStop = False
		'
		'PicJ
		'
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(0, 16)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(15, 220)
		Me.PicJ.TabIndex = 42
		Me.PicJ.TabStop = False
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Enabled = False
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(106, 75)
		Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(89, 23)
		Me.Combo2.TabIndex = 32
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture1.Enabled = False
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(19, 16)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(356, 220)
		Me.Picture1.TabIndex = 25
		Me.Picture1.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Picture1, "授業ありなしの設定")
		'
		'_Text1_2
		'
		Me._Text1_2.AcceptsReturn = True
		Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_2.Enabled = False
		Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_2.Location = New System.Drawing.Point(206, 75)
		Me._Text1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Text1_2.MaxLength = 0
		Me._Text1_2.Name = "_Text1_2"
		Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_2.Size = New System.Drawing.Size(89, 22)
		Me._Text1_2.TabIndex = 4
		Me._Text1_2.Tag = 2
		Me._Text1_2.Text = "１年"
		Me.ToolTip1.SetToolTip(Me._Text1_2, "省略可")
		'
		'_Text1_0
		'
		Me._Text1_0.AcceptsReturn = True
		Me._Text1_0.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me._Text1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_0.Enabled = False
		Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_0.Location = New System.Drawing.Point(6, 75)
		Me._Text1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Text1_0.MaxLength = 0
		Me._Text1_0.Name = "_Text1_0"
		Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_0.Size = New System.Drawing.Size(91, 22)
		Me._Text1_0.TabIndex = 3
		Me._Text1_0.Tag = 0
		Me._Text1_0.Text = "１年"
		Me.ToolTip1.SetToolTip(Me._Text1_0, "担任は先生の設定で指定します")
		'
		'_txtName_2
		'
		Me._txtName_2.AcceptsReturn = True
		Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_2.Enabled = False
		Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_2.Location = New System.Drawing.Point(206, 25)
		Me._txtName_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._txtName_2.MaxLength = 0
		Me._txtName_2.Name = "_txtName_2"
		Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_2.Size = New System.Drawing.Size(85, 22)
		Me._txtName_2.TabIndex = 2
		Me._txtName_2.Tag = "2"
		Me._txtName_2.Text = "新規"
		Me.ToolTip1.SetToolTip(Me._txtName_2, "２文字程度の略称")
		'
		'_txtName_1
		'
		Me._txtName_1.AcceptsReturn = True
		Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_1.Enabled = False
		Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_1.Location = New System.Drawing.Point(106, 25)
		Me._txtName_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._txtName_1.MaxLength = 0
		Me._txtName_1.Name = "_txtName_1"
		Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_1.Size = New System.Drawing.Size(85, 22)
		Me._txtName_1.TabIndex = 1
		Me._txtName_1.Tag = "1"
		Me._txtName_1.Text = "新規"
		Me.ToolTip1.SetToolTip(Me._txtName_1, "４文字程度の略称")
		'
		'_txtName_0
		'
		Me._txtName_0.AcceptsReturn = True
		Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_0.Enabled = False
		Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_0.Location = New System.Drawing.Point(6, 25)
		Me._txtName_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._txtName_0.MaxLength = 0
		Me._txtName_0.Name = "_txtName_0"
		Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_0.Size = New System.Drawing.Size(93, 22)
		Me._txtName_0.TabIndex = 0
		Me._txtName_0.Tag = "0"
		Me._txtName_0.Text = "新規"
		Me.ToolTip1.SetToolTip(Me._txtName_0, "クラス（モームルーム）名を入力します")
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(6, 61)
		Me.Command5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(94, 25)
		Me.Command5.TabIndex = 6
		Me.Command5.Text = "前へ"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(6, 36)
		Me.Command4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(94, 25)
		Me.Command4.TabIndex = 5
		Me.Command4.Text = "次へ"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Enabled = False
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(6, 111)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(94, 21)
		Me.Command2.TabIndex = 16
		Me.Command2.Text = "手直しへ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._OptGaku_5)
		Me.Frame1.Controls.Add(Me._OptGaku_4)
		Me.Frame1.Controls.Add(Me._OptGaku_3)
		Me.Frame1.Controls.Add(Me._OptGaku_2)
		Me.Frame1.Controls.Add(Me._OptGaku_1)
		Me.Frame1.Controls.Add(Me._OptGaku_0)
		Me.Frame1.Enabled = False
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(300, -4)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(69, 124)
		Me.Frame1.TabIndex = 22
		Me.Frame1.TabStop = False
		'
		'_OptGaku_5
		'
		Me._OptGaku_5.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_5.CausesValidation = False
		Me._OptGaku_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_5.Location = New System.Drawing.Point(9, 101)
		Me._OptGaku_5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_5.Name = "_OptGaku_5"
		Me._OptGaku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_5.Size = New System.Drawing.Size(44, 19)
		Me._OptGaku_5.TabIndex = 12
		Me._OptGaku_5.Tag = 5
		Me._OptGaku_5.Text = "他"
		Me._OptGaku_5.UseVisualStyleBackColor = False
		'
		'_OptGaku_4
		'
		Me._OptGaku_4.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_4.CausesValidation = False
		Me._OptGaku_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_4.Location = New System.Drawing.Point(9, 84)
		Me._OptGaku_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_4.Name = "_OptGaku_4"
		Me._OptGaku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_4.Size = New System.Drawing.Size(44, 19)
		Me._OptGaku_4.TabIndex = 11
		Me._OptGaku_4.Tag = 4
		Me._OptGaku_4.Text = "大"
		Me._OptGaku_4.UseVisualStyleBackColor = False
		'
		'_OptGaku_3
		'
		Me._OptGaku_3.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_3.CausesValidation = False
		Me._OptGaku_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_3.Location = New System.Drawing.Point(9, 65)
		Me._OptGaku_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_3.Name = "_OptGaku_3"
		Me._OptGaku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_3.Size = New System.Drawing.Size(56, 19)
		Me._OptGaku_3.TabIndex = 10
		Me._OptGaku_3.Tag = 3
		Me._OptGaku_3.Text = "高専"
		Me._OptGaku_3.UseVisualStyleBackColor = False
		'
		'_OptGaku_2
		'
		Me._OptGaku_2.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_2.CausesValidation = False
		Me._OptGaku_2.Checked = True
		Me._OptGaku_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_2.Location = New System.Drawing.Point(9, 46)
		Me._OptGaku_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_2.Name = "_OptGaku_2"
		Me._OptGaku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_2.Size = New System.Drawing.Size(44, 19)
		Me._OptGaku_2.TabIndex = 9
		Me._OptGaku_2.TabStop = True
		Me._OptGaku_2.Tag = 2
		Me._OptGaku_2.Text = "高"
		Me._OptGaku_2.UseVisualStyleBackColor = False
		'
		'_OptGaku_1
		'
		Me._OptGaku_1.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_1.CausesValidation = False
		Me._OptGaku_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_1.Location = New System.Drawing.Point(9, 28)
		Me._OptGaku_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_1.Name = "_OptGaku_1"
		Me._OptGaku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_1.Size = New System.Drawing.Size(44, 19)
		Me._OptGaku_1.TabIndex = 8
		Me._OptGaku_1.Tag = 1
		Me._OptGaku_1.Text = "中"
		Me._OptGaku_1.UseVisualStyleBackColor = False
		'
		'_OptGaku_0
		'
		Me._OptGaku_0.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_0.CausesValidation = False
		Me._OptGaku_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_0.Location = New System.Drawing.Point(9, 9)
		Me._OptGaku_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._OptGaku_0.Name = "_OptGaku_0"
		Me._OptGaku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_0.Size = New System.Drawing.Size(44, 19)
		Me._OptGaku_0.TabIndex = 7
		Me._OptGaku_0.Tag = 0
		Me._OptGaku_0.Text = "小"
		Me._OptGaku_0.UseVisualStyleBackColor = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(6, 9)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(94, 26)
		Me.Command1.TabIndex = 13
		Me.Command1.Text = "閉じる"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'comMODE
		'
		Me.comMODE.BackColor = System.Drawing.SystemColors.Control
		Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
		Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comMODE.Location = New System.Drawing.Point(6, 86)
		Me.comMODE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.comMODE.Name = "comMODE"
		Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comMODE.Size = New System.Drawing.Size(94, 25)
		Me.comMODE.TabIndex = 15
		Me.comMODE.Text = "上部を隠す"
		Me.comMODE.UseVisualStyleBackColor = False
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Control
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture3.Location = New System.Drawing.Point(0, 0)
		Me.Picture3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(104, 372)
		Me.Picture3.TabIndex = 34
		Me.Picture3.TabStop = False
		'
		'lblClass
		'
		Me.lblClass.BackColor = System.Drawing.Color.Transparent
		Me.lblClass.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblClass.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblClass.Location = New System.Drawing.Point(14, 91)
		Me.lblClass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblClass.Name = "lblClass"
		Me.lblClass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblClass.Size = New System.Drawing.Size(11, 11)
		Me.lblClass.TabIndex = 26
		Me.lblClass.Text = "0"
		Me.lblClass.UseMnemonic = False
		Me.lblClass.Visible = False
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(16, 55)
		Me._Label1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(37, 15)
		Me._Label1_5.TabIndex = 24
		Me._Label1_5.Text = "担任"
		Me._Label1_5.UseMnemonic = False
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(216, 55)
		Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(61, 15)
		Me._Label1_4.TabIndex = 23
		Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
		Me._Label1_4.UseMnemonic = False
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(116, 55)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(37, 15)
		Me._Label1_3.TabIndex = 21
		Me._Label1_3.Text = "学年"
		Me._Label1_3.UseMnemonic = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(216, 5)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(47, 15)
		Me._Label1_2.TabIndex = 20
		Me._Label1_2.Text = "略称２"
		Me._Label1_2.UseMnemonic = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(111, 5)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(47, 15)
		Me._Label1_1.TabIndex = 19
		Me._Label1_1.Text = "略称１"
		Me._Label1_1.UseMnemonic = False
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(16, 5)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(53, 15)
		Me._Label1_0.TabIndex = 14
		Me._Label1_0.Text = "クラス名"
		Me._Label1_0.UseMnemonic = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(499, 380)
		Me.TableLayoutPanel1.TabIndex = 44
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel1.Controls.Add(Me.lblClass)
		Me.Panel1.Controls.Add(Me.comMODE)
		Me.Panel1.Controls.Add(Me.Command1)
		Me.Panel1.Controls.Add(Me.Command2)
		Me.Panel1.Controls.Add(Me.Command5)
		Me.Panel1.Controls.Add(Me.Command4)
		Me.Panel1.Controls.Add(Me.Picture3)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(4, 4)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Panel1.Name = "Panel1"
		Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
		Me.Panel1.Size = New System.Drawing.Size(104, 372)
		Me.Panel1.TabIndex = 0
		'
		'Panel2
		'
		Me.Panel2.AutoSize = True
		Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel2.Controls.Add(Me.TableLayoutPanel2)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(116, 136)
		Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(379, 240)
		Me.Panel2.TabIndex = 1
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel2.CausesValidation = False
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(379, 240)
		Me.TableLayoutPanel2.TabIndex = 44
		'
		'Panel3
		'
		Me.Panel3.AutoSize = True
		Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel3.Controls.Add(Me.Frame1)
		Me.Panel3.Controls.Add(Me._Label1_0)
		Me.Panel3.Controls.Add(Me._Label1_1)
		Me.Panel3.Controls.Add(Me.Combo2)
		Me.Panel3.Controls.Add(Me._Label1_2)
		Me.Panel3.Controls.Add(Me._Label1_3)
		Me.Panel3.Controls.Add(Me._Text1_2)
		Me.Panel3.Controls.Add(Me._Label1_4)
		Me.Panel3.Controls.Add(Me._Label1_5)
		Me.Panel3.Controls.Add(Me._Text1_0)
		Me.Panel3.Controls.Add(Me._txtName_0)
		Me.Panel3.Controls.Add(Me._txtName_2)
		Me.Panel3.Controls.Add(Me._txtName_1)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(116, 4)
		Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(379, 124)
		Me.Panel3.TabIndex = 2
		'
		'frmClassS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(499, 380)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Name = "frmClassS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "クラスの詳細"
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
#End Region
End Class
