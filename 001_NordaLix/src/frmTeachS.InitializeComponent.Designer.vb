Partial Class frmTeachS
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me._Check1_1 = New System.Windows.Forms.CheckBox
		Me._Check1_0 = New System.Windows.Forms.CheckBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me._Command3_2 = New System.Windows.Forms.Button
		Me._Command3_3 = New System.Windows.Forms.Button
		Me._Command3_0 = New System.Windows.Forms.Button
		Me._Command3_1 = New System.Windows.Forms.Button
		Me._Picture2_1 = New System.Windows.Forms.PictureBox
		Me._Picture2_41 = New System.Windows.Forms.PictureBox
		Me._Label2_0 = New System.Windows.Forms.Label
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Text1_2 = New System.Windows.Forms.TextBox
		Me._Text1_0 = New System.Windows.Forms.TextBox
		Me.CheckJIKAN = New System.Windows.Forms.CheckBox
		Me._Check1_2 = New System.Windows.Forms.CheckBox
		Me.CheckNJKN = New System.Windows.Forms.CheckBox
		Me._Text1_3 = New System.Windows.Forms.TextBox
		Me.CheckONAJ = New System.Windows.Forms.CheckBox
		Me.Command7 = New System.Windows.Forms.Button
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Command10 = New System.Windows.Forms.Button
		Me._Command9_1 = New System.Windows.Forms.Button
		Me._Command9_0 = New System.Windows.Forms.Button
		Me.Command8 = New System.Windows.Forms.Button
		Me.Command6 = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me._Option2_6 = New System.Windows.Forms.RadioButton
		Me._Option2_5 = New System.Windows.Forms.RadioButton
		Me._Option2_3 = New System.Windows.Forms.RadioButton
		Me._Option2_2 = New System.Windows.Forms.RadioButton
		Me._Option2_1 = New System.Windows.Forms.RadioButton
		Me._Option2_4 = New System.Windows.Forms.RadioButton
		Me.Command2 = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.comMODE = New System.Windows.Forms.Button
		Me._txtName_2 = New System.Windows.Forms.TextBox
		Me._txtName_1 = New System.Windows.Forms.TextBox
		Me._txtName_0 = New System.Windows.Forms.TextBox
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.TextDAY = New System.Windows.Forms.TextBox
		Me.Text1JKN = New System.Windows.Forms.TextBox
		Me._Label1_7 = New System.Windows.Forms.Label
		Me.lblTeach = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label1_6 = New System.Windows.Forms.Label
		Me._Label2_2 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel4 = New System.Windows.Forms.Panel
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.grdNokori = New NordaLix.DBDataGridView
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame3.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Panel3.SuspendLayout()
		CType(Me.grdNokori, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PicJ
		'
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(0, 17)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(18, 234)
		Me.PicJ.TabIndex = 55
		Me.PicJ.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicJ, "時限をクリックで時限単位に禁制をon/off")
		'
		'PicY
		'
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(22, 0)
		Me.PicY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(335, 13)
		Me.PicY.TabIndex = 54
		Me.PicY.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicY, "曜日をクリックで曜日単位に禁制をon/off　")
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(95, 82)
		Me.Combo2.Margin = New System.Windows.Forms.Padding(4)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(80, 23)
		Me.Combo2.TabIndex = 33
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Location = New System.Drawing.Point(5, 82)
		Me.Combo1.Margin = New System.Windows.Forms.Padding(4)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(89, 23)
		Me.Combo1.TabIndex = 24
		Me.ToolTip1.SetToolTip(Me.Combo1, "担任クラスを選択します")
		'
		'_Check1_1
		'
		Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_1.Location = New System.Drawing.Point(272, 24)
		Me._Check1_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_1.Size = New System.Drawing.Size(81, 20)
		Me._Check1_1.TabIndex = 28
		Me._Check1_1.Tag = 1
		Me._Check1_1.Text = "連続可"
		Me.ToolTip1.SetToolTip(Me._Check1_1, "全体オプションの連続時数を超えて授業を配置したい先生にチェックを付けます")
		Me._Check1_1.UseVisualStyleBackColor = False
		'
		'_Check1_0
		'
		Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_0.Location = New System.Drawing.Point(272, 5)
		Me._Check1_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_0.Size = New System.Drawing.Size(81, 20)
		Me._Check1_0.TabIndex = 27
		Me._Check1_0.Tag = 0
		Me._Check1_0.Text = "非常勤"
		Me.ToolTip1.SetToolTip(Me._Check1_0, "全体オプションの一日の授業時数の制限を超えて授業を配置したい先生にチェックを付けます")
		Me._Check1_0.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me._Command3_2)
		Me.Frame2.Controls.Add(Me._Command3_3)
		Me.Frame2.Controls.Add(Me._Command3_0)
		Me.Frame2.Controls.Add(Me._Command3_1)
		Me.Frame2.Controls.Add(Me._Picture2_1)
		Me.Frame2.Controls.Add(Me._Picture2_41)
		Me.Frame2.Controls.Add(Me._Label2_0)
		Me.Frame2.Controls.Add(Me._Label2_1)
		Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(2, 161)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(98, 191)
		Me.Frame2.TabIndex = 15
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "設定モード"
		Me.ToolTip1.SetToolTip(Me.Frame2, "右の時間割をクリックして設定")
		'
		'_Command3_2
		'
		Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_2.Location = New System.Drawing.Point(5, 130)
		Me._Command3_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Command3_2.Name = "_Command3_2"
		Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_2.Size = New System.Drawing.Size(40, 21)
		Me._Command3_2.TabIndex = 43
		Me._Command3_2.Tag = 2
		Me._Command3_2.Text = "全禁制"
		Me.ToolTip1.SetToolTip(Me._Command3_2, "右の基本設定を貼付用に記憶します")
		Me._Command3_2.UseVisualStyleBackColor = False
		'
		'_Command3_3
		'
		Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_3.Location = New System.Drawing.Point(45, 130)
		Me._Command3_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Command3_3.Name = "_Command3_3"
		Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_3.Size = New System.Drawing.Size(40, 21)
		Me._Command3_3.TabIndex = 42
		Me._Command3_3.Tag = 3
		Me._Command3_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._Command3_3, "右の基本設定を貼付用に記憶します")
		Me._Command3_3.UseVisualStyleBackColor = False
		'
		'_Command3_0
		'
		Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_0.Location = New System.Drawing.Point(5, 162)
		Me._Command3_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Command3_0.Name = "_Command3_0"
		Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_0.Size = New System.Drawing.Size(40, 21)
		Me._Command3_0.TabIndex = 26
		Me._Command3_0.Tag = 0
		Me._Command3_0.Text = "複写"
		Me.ToolTip1.SetToolTip(Me._Command3_0, "右の基本設定を貼付用に記憶します")
		Me._Command3_0.UseVisualStyleBackColor = False
		'
		'_Command3_1
		'
		Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_1.Location = New System.Drawing.Point(45, 162)
		Me._Command3_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Command3_1.Name = "_Command3_1"
		Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_1.Size = New System.Drawing.Size(40, 21)
		Me._Command3_1.TabIndex = 25
		Me._Command3_1.Tag = 1
		Me._Command3_1.Text = "貼付"
		Me.ToolTip1.SetToolTip(Me._Command3_1, "複写で記憶した内容を貼り付けます")
		Me._Command3_1.UseVisualStyleBackColor = False
		'
		'_Picture2_1
		'
		Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_1.Location = New System.Drawing.Point(30, 90)
		Me._Picture2_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Picture2_1.Name = "_Picture2_1"
		Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_1.Size = New System.Drawing.Size(21, 21)
		Me._Picture2_1.TabIndex = 17
		Me._Picture2_1.TabStop = False
		Me._Picture2_1.Tag = 1
		Me.ToolTip1.SetToolTip(Me._Picture2_1, "授業を配置できる時間")
		'
		'_Picture2_41
		'
		Me._Picture2_41.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_41.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_41.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Picture2_41.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_41.Location = New System.Drawing.Point(30, 40)
		Me._Picture2_41.Margin = New System.Windows.Forms.Padding(4)
		Me._Picture2_41.Name = "_Picture2_41"
		Me._Picture2_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_41.Size = New System.Drawing.Size(21, 21)
		Me._Picture2_41.TabIndex = 16
		Me._Picture2_41.TabStop = False
		Me._Picture2_41.Tag = 33
		Me.ToolTip1.SetToolTip(Me._Picture2_41, "授業は配置できません")
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(15, 20)
		Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(67, 15)
		Me._Label2_0.TabIndex = 30
		Me._Label2_0.Text = "禁制時間"
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(20, 72)
		Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(52, 15)
		Me._Label2_1.TabIndex = 29
		Me._Label2_1.Text = "授業可"
		'
		'_Text1_2
		'
		Me._Text1_2.AcceptsReturn = True
		Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_2.Location = New System.Drawing.Point(178, 82)
		Me._Text1_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Text1_2.MaxLength = 0
		Me._Text1_2.Name = "_Text1_2"
		Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_2.Size = New System.Drawing.Size(80, 22)
		Me._Text1_2.TabIndex = 9
		Me._Text1_2.Tag = 2
		Me._Text1_2.Text = "１年"
		Me.ToolTip1.SetToolTip(Me._Text1_2, "省略可、設定すると並べ替えや選択に利用できます")
		'
		'_Text1_0
		'
		Me._Text1_0.AcceptsReturn = True
		Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_0.Location = New System.Drawing.Point(262, 82)
		Me._Text1_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Text1_0.MaxLength = 0
		Me._Text1_0.Name = "_Text1_0"
		Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_0.Size = New System.Drawing.Size(73, 22)
		Me._Text1_0.TabIndex = 40
		Me._Text1_0.Tag = 0
		Me._Text1_0.Text = "校務"
		Me.ToolTip1.SetToolTip(Me._Text1_0, "省略可、設定すると並べ替えや選択に利用できます")
		'
		'CheckJIKAN
		'
		Me.CheckJIKAN.BackColor = System.Drawing.SystemColors.Control
		Me.CheckJIKAN.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckJIKAN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckJIKAN.Location = New System.Drawing.Point(8, 112)
		Me.CheckJIKAN.Margin = New System.Windows.Forms.Padding(4)
		Me.CheckJIKAN.Name = "CheckJIKAN"
		Me.CheckJIKAN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckJIKAN.Size = New System.Drawing.Size(241, 18)
		Me.CheckJIKAN.TabIndex = 44
		Me.CheckJIKAN.Text = "個別に一日の授業時間を制限する"
		Me.ToolTip1.SetToolTip(Me.CheckJIKAN, "チェックをつけると有効になります")
		Me.CheckJIKAN.UseVisualStyleBackColor = False
		'
		'_Check1_2
		'
		Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_2.Location = New System.Drawing.Point(272, 44)
		Me._Check1_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_2.Size = New System.Drawing.Size(81, 20)
		Me._Check1_2.TabIndex = 47
		Me._Check1_2.Tag = 2
		Me._Check1_2.Text = "休憩不要"
		Me.ToolTip1.SetToolTip(Me._Check1_2, "全体オプションの一日の空き時間を取らずに授業を配置したい先生にチェックを付けます")
		Me._Check1_2.UseVisualStyleBackColor = False
		'
		'CheckNJKN
		'
		Me.CheckNJKN.BackColor = System.Drawing.SystemColors.Control
		Me.CheckNJKN.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckNJKN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckNJKN.Location = New System.Drawing.Point(8, 132)
		Me.CheckNJKN.Margin = New System.Windows.Forms.Padding(4)
		Me.CheckNJKN.Name = "CheckNJKN"
		Me.CheckNJKN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckNJKN.Size = New System.Drawing.Size(311, 18)
		Me.CheckNJKN.TabIndex = 48
		Me.CheckNJKN.Text = "個別に一日に最低　　　　　時間は空ける"
		Me.ToolTip1.SetToolTip(Me.CheckNJKN, "チェックをつけると有効になります")
		Me.CheckNJKN.UseVisualStyleBackColor = False
		'
		'_Text1_3
		'
		Me._Text1_3.AcceptsReturn = True
		Me._Text1_3.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_3.Location = New System.Drawing.Point(68, 48)
		Me._Text1_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Text1_3.MaxLength = 0
		Me._Text1_3.Name = "_Text1_3"
		Me._Text1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_3.Size = New System.Drawing.Size(196, 20)
		Me._Text1_3.TabIndex = 57
		Me._Text1_3.Tag = 3
		Me.ToolTip1.SetToolTip(Me._Text1_3, "省略可、メモ欄として使用してください")
		'
		'CheckONAJ
		'
		Me.CheckONAJ.BackColor = System.Drawing.SystemColors.Control
		Me.CheckONAJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckONAJ.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckONAJ.Location = New System.Drawing.Point(8, 151)
		Me.CheckONAJ.Margin = New System.Windows.Forms.Padding(4)
		Me.CheckONAJ.Name = "CheckONAJ"
		Me.CheckONAJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckONAJ.Size = New System.Drawing.Size(301, 18)
		Me.CheckONAJ.TabIndex = 56
		Me.CheckONAJ.Text = "個別に一日に同じクラスで２度授業しない (NW)"
		Me.ToolTip1.SetToolTip(Me.CheckONAJ, "チェックをつけると有効になります")
		Me.CheckONAJ.UseVisualStyleBackColor = False
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(10, 134)
		Me.Command7.Margin = New System.Windows.Forms.Padding(4)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(84, 25)
		Me.Command7.TabIndex = 37
		Me.Command7.Text = "カラー設定"
		Me.Command7.UseVisualStyleBackColor = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(10, 56)
		Me.Command5.Margin = New System.Windows.Forms.Padding(4)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(84, 25)
		Me.Command5.TabIndex = 32
		Me.Command5.Text = "前へ"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(10, 32)
		Me.Command4.Margin = New System.Windows.Forms.Padding(4)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(84, 25)
		Me.Command4.TabIndex = 31
		Me.Command4.Text = "次へ"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Command10)
		Me.Frame3.Controls.Add(Me._Command9_1)
		Me.Frame3.Controls.Add(Me._Command9_0)
		Me.Frame3.Controls.Add(Me.Command8)
		Me.Frame3.Controls.Add(Me.Command6)
		Me.Frame3.Controls.Add(Me.Label3)
		Me.Frame3.Controls.Add(Me._Option2_6)
		Me.Frame3.Controls.Add(Me._Option2_5)
		Me.Frame3.Controls.Add(Me._Option2_3)
		Me.Frame3.Controls.Add(Me._Option2_2)
		Me.Frame3.Controls.Add(Me._Option2_1)
		Me.Frame3.Controls.Add(Me._Option2_4)
		Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(4, 161)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(95, 269)
		Me.Frame3.TabIndex = 18
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "手直しﾓｰﾄﾞ"
		Me.Frame3.Visible = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(5, 240)
		Me.Command10.Margin = New System.Windows.Forms.Padding(4)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(85, 22)
		Me.Command10.TabIndex = 65
		Me.Command10.Text = "文字と幅を戻す"
		Me.Command10.UseVisualStyleBackColor = False
		'
		'_Command9_1
		'
		Me._Command9_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command9_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command9_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command9_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command9_1.Location = New System.Drawing.Point(51, 215)
		Me._Command9_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Command9_1.Name = "_Command9_1"
		Me._Command9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command9_1.Size = New System.Drawing.Size(40, 25)
		Me._Command9_1.TabIndex = 63
		Me._Command9_1.Tag = 1
		Me._Command9_1.Text = "拡大"
		Me._Command9_1.UseVisualStyleBackColor = False
		'
		'_Command9_0
		'
		Me._Command9_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command9_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command9_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command9_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command9_0.Location = New System.Drawing.Point(5, 215)
		Me._Command9_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Command9_0.Name = "_Command9_0"
		Me._Command9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command9_0.Size = New System.Drawing.Size(40, 25)
		Me._Command9_0.TabIndex = 62
		Me._Command9_0.Tag = 0
		Me._Command9_0.Text = "縮小"
		Me._Command9_0.UseVisualStyleBackColor = False
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.SystemColors.Control
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(6, 171)
		Me.Command8.Margin = New System.Windows.Forms.Padding(4)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(81, 22)
		Me.Command8.TabIndex = 61
		Me.Command8.Text = "一手戻しUndo"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(6, 146)
		Me.Command6.Margin = New System.Windows.Forms.Padding(4)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(81, 25)
		Me.Command6.TabIndex = 60
		Me.Command6.Text = "一手戻し"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(15, 198)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(71, 15)
		Me.Label3.TabIndex = 64
		Me.Label3.Text = "残り駒の表示"
		'
		'_Option2_6
		'
		Me._Option2_6.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_6.Location = New System.Drawing.Point(2, 80)
		Me._Option2_6.Margin = New System.Windows.Forms.Padding(4)
		Me._Option2_6.Name = "_Option2_6"
		Me._Option2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_6.Size = New System.Drawing.Size(90, 19)
		Me._Option2_6.TabIndex = 59
		Me._Option2_6.TabStop = True
		Me._Option2_6.Tag = 6
		Me._Option2_6.Text = "先生禁制"
		Me._Option2_6.UseVisualStyleBackColor = False
		'
		'_Option2_5
		'
		Me._Option2_5.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_5.Location = New System.Drawing.Point(2, 121)
		Me._Option2_5.Margin = New System.Windows.Forms.Padding(4)
		Me._Option2_5.Name = "_Option2_5"
		Me._Option2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_5.Size = New System.Drawing.Size(90, 19)
		Me._Option2_5.TabIndex = 58
		Me._Option2_5.TabStop = True
		Me._Option2_5.Tag = 5
		Me._Option2_5.Text = "駒入れ"
		Me._Option2_5.UseVisualStyleBackColor = False
		'
		'_Option2_3
		'
		Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_3.Location = New System.Drawing.Point(2, 59)
		Me._Option2_3.Margin = New System.Windows.Forms.Padding(4)
		Me._Option2_3.Name = "_Option2_3"
		Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_3.Size = New System.Drawing.Size(90, 19)
		Me._Option2_3.TabIndex = 56
		Me._Option2_3.TabStop = True
		Me._Option2_3.Tag = "3"
		Me._Option2_3.Text = "駒はずし"
		Me._Option2_3.UseVisualStyleBackColor = False
		'
		'_Option2_2
		'
		Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_2.Location = New System.Drawing.Point(2, 39)
		Me._Option2_2.Margin = New System.Windows.Forms.Padding(4)
		Me._Option2_2.Name = "_Option2_2"
		Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_2.Size = New System.Drawing.Size(90, 19)
		Me._Option2_2.TabIndex = 55
		Me._Option2_2.TabStop = True
		Me._Option2_2.Tag = 2
		Me._Option2_2.Text = "移動提案"
		Me._Option2_2.UseVisualStyleBackColor = False
		'
		'_Option2_1
		'
		Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_1.Checked = True
		Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_1.Location = New System.Drawing.Point(2, 18)
		Me._Option2_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Option2_1.Name = "_Option2_1"
		Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_1.Size = New System.Drawing.Size(90, 19)
		Me._Option2_1.TabIndex = 54
		Me._Option2_1.TabStop = True
		Me._Option2_1.Tag = 1
		Me._Option2_1.Text = "振替提案"
		Me._Option2_1.UseVisualStyleBackColor = False
		'
		'_Option2_4
		'
		Me._Option2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_4.Location = New System.Drawing.Point(2, 101)
		Me._Option2_4.Margin = New System.Windows.Forms.Padding(0)
		Me._Option2_4.Name = "_Option2_4"
		Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_4.Size = New System.Drawing.Size(91, 19)
		Me._Option2_4.TabIndex = 57
		Me._Option2_4.TabStop = True
		Me._Option2_4.Tag = 4
		Me._Option2_4.Text = "確定-通常"
		Me._Option2_4.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Enabled = False
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(10, 109)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(84, 24)
		Me.Command2.TabIndex = 14
		Me.Command2.Text = "手直しへ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(22, 17)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(4)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(335, 234)
		Me.Picture1.TabIndex = 12
		Me.Picture1.TabStop = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(10, 4)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(84, 28)
		Me.Command1.TabIndex = 7
		Me.Command1.Text = "閉じる"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'comMODE
		'
		Me.comMODE.BackColor = System.Drawing.SystemColors.Control
		Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
		Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comMODE.Location = New System.Drawing.Point(10, 82)
		Me.comMODE.Margin = New System.Windows.Forms.Padding(4)
		Me.comMODE.Name = "comMODE"
		Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comMODE.Size = New System.Drawing.Size(84, 22)
		Me.comMODE.TabIndex = 3
		Me.comMODE.Text = "上部を隠す"
		Me.comMODE.UseVisualStyleBackColor = False
		'
		'_txtName_2
		'
		Me._txtName_2.AcceptsReturn = True
		Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_2.Location = New System.Drawing.Point(188, 22)
		Me._txtName_2.Margin = New System.Windows.Forms.Padding(4)
		Me._txtName_2.MaxLength = 0
		Me._txtName_2.Name = "_txtName_2"
		Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_2.Size = New System.Drawing.Size(78, 22)
		Me._txtName_2.TabIndex = 2
		Me._txtName_2.Tag = 2
		Me._txtName_2.Text = "新規"
		'
		'_txtName_1
		'
		Me._txtName_1.AcceptsReturn = True
		Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_1.Location = New System.Drawing.Point(98, 22)
		Me._txtName_1.Margin = New System.Windows.Forms.Padding(4)
		Me._txtName_1.MaxLength = 0
		Me._txtName_1.Name = "_txtName_1"
		Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_1.Size = New System.Drawing.Size(78, 22)
		Me._txtName_1.TabIndex = 1
		Me._txtName_1.Tag = 1
		Me._txtName_1.Text = "新規"
		'
		'_txtName_0
		'
		Me._txtName_0.AcceptsReturn = True
		Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_0.Location = New System.Drawing.Point(5, 22)
		Me._txtName_0.Margin = New System.Windows.Forms.Padding(4)
		Me._txtName_0.MaxLength = 0
		Me._txtName_0.Name = "_txtName_0"
		Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_0.Size = New System.Drawing.Size(89, 22)
		Me._txtName_0.TabIndex = 0
		Me._txtName_0.Tag = 0
		Me._txtName_0.Text = "新規"
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Control
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture3.Location = New System.Drawing.Point(0, 0)
		Me.Picture3.Margin = New System.Windows.Forms.Padding(4)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(104, 436)
		Me.Picture3.TabIndex = 38
		Me.Picture3.TabStop = False
		'
		'TextDAY
		'
		Me.TextDAY.AcceptsReturn = True
		Me.TextDAY.BackColor = System.Drawing.SystemColors.Window
		Me.TextDAY.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextDAY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextDAY.Location = New System.Drawing.Point(245, 109)
		Me.TextDAY.Margin = New System.Windows.Forms.Padding(4)
		Me.TextDAY.MaxLength = 0
		Me.TextDAY.Name = "TextDAY"
		Me.TextDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextDAY.Size = New System.Drawing.Size(30, 20)
		Me.TextDAY.TabIndex = 45
		Me.TextDAY.Text = "Text1"
		'
		'Text1JKN
		'
		Me.Text1JKN.AcceptsReturn = True
		Me.Text1JKN.BackColor = System.Drawing.SystemColors.Window
		Me.Text1JKN.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1JKN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1JKN.Location = New System.Drawing.Point(138, 129)
		Me.Text1JKN.Margin = New System.Windows.Forms.Padding(4)
		Me.Text1JKN.MaxLength = 0
		Me.Text1JKN.Name = "Text1JKN"
		Me.Text1JKN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1JKN.Size = New System.Drawing.Size(29, 20)
		Me.Text1JKN.TabIndex = 49
		Me.Text1JKN.Text = "1"
		'
		'_Label1_7
		'
		Me._Label1_7.AutoSize = True
		Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_7.Location = New System.Drawing.Point(38, 51)
		Me._Label1_7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_7.Name = "_Label1_7"
		Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_7.Size = New System.Drawing.Size(28, 13)
		Me._Label1_7.TabIndex = 58
		Me._Label1_7.Text = "メモ"
		Me._Label1_7.UseMnemonic = False
		'
		'lblTeach
		'
		Me.lblTeach.BackColor = System.Drawing.Color.Transparent
		Me.lblTeach.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTeach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTeach.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTeach.Location = New System.Drawing.Point(85, 138)
		Me.lblTeach.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblTeach.Name = "lblTeach"
		Me.lblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTeach.Size = New System.Drawing.Size(11, 11)
		Me.lblTeach.TabIndex = 13
		Me.lblTeach.Text = "0"
		Me.lblTeach.UseMnemonic = False
		Me.lblTeach.Visible = False
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(8, 68)
		Me._Label1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(65, 13)
		Me._Label1_5.TabIndex = 11
		Me._Label1_5.Text = "担任クラス"
		Me._Label1_5.UseMnemonic = False
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(198, 68)
		Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(53, 13)
		Me._Label1_4.TabIndex = 10
		Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
		Me._Label1_4.UseMnemonic = False
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(99, 68)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(33, 13)
		Me._Label1_3.TabIndex = 8
		Me._Label1_3.Text = "学年"
		Me._Label1_3.UseMnemonic = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(198, 8)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(42, 13)
		Me._Label1_2.TabIndex = 6
		Me._Label1_2.Text = "略称２"
		Me._Label1_2.UseMnemonic = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(102, 8)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(42, 13)
		Me._Label1_1.TabIndex = 5
		Me._Label1_1.Text = "略称１"
		Me._Label1_1.UseMnemonic = False
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(8, 8)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(46, 13)
		Me._Label1_0.TabIndex = 4
		Me._Label1_0.Text = "先生名"
		Me._Label1_0.UseMnemonic = False
		'
		'_Label1_6
		'
		Me._Label1_6.AutoSize = True
		Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Location = New System.Drawing.Point(278, 68)
		Me._Label1_6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.Size = New System.Drawing.Size(33, 13)
		Me._Label1_6.TabIndex = 41
		Me._Label1_6.Text = "校務"
		Me._Label1_6.UseMnemonic = False
		'
		'_Label2_2
		'
		Me._Label2_2.AutoSize = True
		Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_2.Location = New System.Drawing.Point(282, 114)
		Me._Label2_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(57, 13)
		Me._Label2_2.TabIndex = 46
		Me._Label2_2.Text = "時間まで"
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel1.Location = New System.Drawing.Point(472, 4)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(0, 0)
		Me.Panel1.TabIndex = 0
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.198777!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 94.80122!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(361, 255)
		Me.TableLayoutPanel2.TabIndex = 2
		'
		'Panel4
		'
		Me.Panel4.AutoSize = True
		Me.Panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel4.Controls.Add(Me.lblTeach)
		Me.Panel4.Controls.Add(Me.Frame3)
		Me.Panel4.Controls.Add(Me.Command2)
		Me.Panel4.Controls.Add(Me.Frame2)
		Me.Panel4.Controls.Add(Me.Command4)
		Me.Panel4.Controls.Add(Me.Command7)
		Me.Panel4.Controls.Add(Me.Command1)
		Me.Panel4.Controls.Add(Me.comMODE)
		Me.Panel4.Controls.Add(Me.Command5)
		Me.Panel4.Controls.Add(Me.Picture3)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel4.Location = New System.Drawing.Point(4, 4)
		Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
		Me.Panel4.Name = "Panel4"
		Me.TableLayoutPanel3.SetRowSpan(Me.Panel4, 2)
		Me.Panel4.Size = New System.Drawing.Size(104, 436)
		Me.Panel4.TabIndex = 0
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.AutoSize = True
		Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel3.ColumnCount = 2
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.Panel5, 1, 1)
		Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 0)
		Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 2
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(481, 444)
		Me.TableLayoutPanel3.TabIndex = 62
		'
		'Panel5
		'
		Me.Panel5.AutoSize = True
		Me.Panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel5.Controls.Add(Me.TableLayoutPanel2)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel5.Location = New System.Drawing.Point(116, 185)
		Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(361, 255)
		Me.Panel5.TabIndex = 0
		'
		'Panel3
		'
		Me.Panel3.AutoSize = True
		Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel3.Controls.Add(Me.grdNokori)
		Me.Panel3.Controls.Add(Me.Text1JKN)
		Me.Panel3.Controls.Add(Me._Label1_7)
		Me.Panel3.Controls.Add(Me.TextDAY)
		Me.Panel3.Controls.Add(Me._txtName_1)
		Me.Panel3.Controls.Add(Me._Text1_3)
		Me.Panel3.Controls.Add(Me._txtName_2)
		Me.Panel3.Controls.Add(Me._Label2_2)
		Me.Panel3.Controls.Add(Me._txtName_0)
		Me.Panel3.Controls.Add(Me._Label1_6)
		Me.Panel3.Controls.Add(Me._Text1_0)
		Me.Panel3.Controls.Add(Me._Label1_0)
		Me.Panel3.Controls.Add(Me.CheckJIKAN)
		Me.Panel3.Controls.Add(Me._Label1_1)
		Me.Panel3.Controls.Add(Me._Text1_2)
		Me.Panel3.Controls.Add(Me.Combo2)
		Me.Panel3.Controls.Add(Me._Check1_2)
		Me.Panel3.Controls.Add(Me._Label1_2)
		Me.Panel3.Controls.Add(Me.CheckNJKN)
		Me.Panel3.Controls.Add(Me.Combo1)
		Me.Panel3.Controls.Add(Me.CheckONAJ)
		Me.Panel3.Controls.Add(Me._Label1_3)
		Me.Panel3.Controls.Add(Me._Check1_0)
		Me.Panel3.Controls.Add(Me._Label1_4)
		Me.Panel3.Controls.Add(Me._Check1_1)
		Me.Panel3.Controls.Add(Me._Label1_5)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(116, 4)
		Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(361, 173)
		Me.Panel3.TabIndex = 1
		'
		'grdNokori
		'
		Me.grdNokori.AllowUserToAddRows = False
		Me.grdNokori.AllowUserToDeleteRows = False
		Me.grdNokori.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
		Me.grdNokori.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.grdNokori.ColumnHeadersVisible = False
		Me.grdNokori.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
		Me.grdNokori.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdNokori.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
		Me.grdNokori.IsReadOnly = False
		Me.grdNokori.Location = New System.Drawing.Point(0, 0)
		Me.grdNokori.Margin = New System.Windows.Forms.Padding(4)
		Me.grdNokori.Name = "grdNokori"
		Me.grdNokori.Pasting = False
		Me.grdNokori.RowHeadersVisible = False
		Me.grdNokori.RowTemplate.Height = 21
		Me.grdNokori.Size = New System.Drawing.Size(361, 173)
		Me.grdNokori.StartingIndex = 0
		Me.grdNokori.TabIndex = 59
		'
		'Column1
		'
		Me.Column1.FillWeight = 39.33781!
		Me.Column1.HeaderText = "Column1"
		Me.Column1.Name = "Column1"
		Me.Column1.Width = 13
		'
		'Column2
		'
		Me.Column2.FillWeight = 118.8387!
		Me.Column2.HeaderText = "Column2"
		Me.Column2.Name = "Column2"
		Me.Column2.Width = 37
		'
		'Column3
		'
		Me.Column3.FillWeight = 57.297!
		Me.Column3.HeaderText = "Column3"
		Me.Column3.Name = "Column3"
		Me.Column3.Width = 19
		'
		'Column4
		'
		Me.Column4.FillWeight = 59.90736!
		Me.Column4.HeaderText = "Column4"
		Me.Column4.Name = "Column4"
		Me.Column4.Width = 19
		'
		'Column5
		'
		Me.Column5.FillWeight = 155.1867!
		Me.Column5.HeaderText = "Column5"
		Me.Column5.Name = "Column5"
		Me.Column5.Width = 49
		'
		'Column6
		'
		Me.Column6.FillWeight = 157.7619!
		Me.Column6.HeaderText = "Column6"
		Me.Column6.Name = "Column6"
		Me.Column6.Width = 51
		'
		'Column7
		'
		Me.Column7.FillWeight = 232.9949!
		Me.Column7.HeaderText = "Column7"
		Me.Column7.Name = "Column7"
		Me.Column7.Width = 74
		'
		'Column8
		'
		Me.Column8.FillWeight = 39.33781!
		Me.Column8.HeaderText = "Column8"
		Me.Column8.Name = "Column8"
		Me.Column8.Width = 12
		'
		'Column9
		'
		Me.Column9.FillWeight = 39.33781!
		Me.Column9.HeaderText = "Column9"
		Me.Column9.Name = "Column9"
		Me.Column9.Width = 13
		'
		'frmTeachS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(481, 444)
		Me.Controls.Add(Me.TableLayoutPanel3)
		Me.Controls.Add(Me.Panel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "frmTeachS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "先生の詳細"
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame3.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel3.PerformLayout()
		Me.Panel5.ResumeLayout(False)
		Me.Panel5.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		CType(Me.grdNokori, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
