Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTenall2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Hbar2 = New System.Windows.Forms.HScrollBar()
        Me.Vbar = New System.Windows.Forms.VScrollBar()
        Me.Hbar = New System.Windows.Forms.HScrollBar()
        Me.Pic3 = New System.Windows.Forms.PictureBox()
        Me.Pic2 = New System.Windows.Forms.PictureBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Option2_4 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Com1_0 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._Check1_0 = New System.Windows.Forms.CheckBox()
        Me._Check1_1 = New System.Windows.Forms.CheckBox()
        Me._Check1_2 = New System.Windows.Forms.CheckBox()
        Me._Check1_3 = New System.Windows.Forms.CheckBox()
        Me.Slider1 = New System.Windows.Forms.TrackBar()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command2_0 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Hbar2
        '
        Me.Hbar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hbar2.Location = New System.Drawing.Point(8, 76)
        Me.Hbar2.Maximum = 32776
        Me.Hbar2.Name = "Hbar2"
        Me.Hbar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hbar2.Size = New System.Drawing.Size(500, 16)
        Me.Hbar2.TabIndex = 34
        '
        'Vbar
        '
        Me.Vbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Vbar.Location = New System.Drawing.Point(262, 158)
        Me.Vbar.Maximum = 32776
        Me.Vbar.Name = "Vbar"
        Me.Vbar.Size = New System.Drawing.Size(17, 152)
        Me.Vbar.TabIndex = 35
        Me.Vbar.Value = 1
        '
        'Hbar
        '
        Me.Hbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hbar.Location = New System.Drawing.Point(48, 208)
        Me.Hbar.Maximum = 32776
        Me.Hbar.Name = "Hbar"
        Me.Hbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hbar.Size = New System.Drawing.Size(132, 17)
        Me.Hbar.TabIndex = 3
        '
        'Pic3
        '
        Me.Pic3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic3.ForeColor = System.Drawing.Color.Black
        Me.Pic3.Location = New System.Drawing.Point(8, 20)
        Me.Pic3.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic3.Name = "Pic3"
        Me.Pic3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic3.Size = New System.Drawing.Size(500, 50)
        Me.Pic3.TabIndex = 16
        Me.Pic3.TabStop = False
        Me.Pic3.Visible = False
        '
        'Pic2
        '
        Me.Pic2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic2.ForeColor = System.Drawing.Color.Black
        Me.Pic2.Location = New System.Drawing.Point(5, 242)
        Me.Pic2.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic2.Name = "Pic2"
        Me.Pic2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic2.Size = New System.Drawing.Size(190, 60)
        Me.Pic2.TabIndex = 13
        Me.Pic2.TabStop = False
        Me.Pic2.Visible = False
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic1.Enabled = False
        Me.Pic1.ErrorImage = Nothing
        Me.Pic1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pic1.ForeColor = System.Drawing.Color.Black
        Me.Pic1.Location = New System.Drawing.Point(2, 138)
        Me.Pic1.Margin = New System.Windows.Forms.Padding(2)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic1.Size = New System.Drawing.Size(190, 100)
        Me.Pic1.TabIndex = 5
        Me.Pic1.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1062, 138)
        Me.TableLayoutPanel2.TabIndex = 53
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.Frame2)
        Me.Panel1.Controls.Add(Me._Com1_0)
        Me.Panel1.Controls.Add(Me.Command5)
        Me.Panel1.Controls.Add(Me.Frame1)
        Me.Panel1.Controls.Add(Me.Frame5)
        Me.Panel1.Controls.Add(Me.Slider1)
        Me.Panel1.Controls.Add(Me._Command2_1)
        Me.Panel1.Controls.Add(Me.Command9)
        Me.Panel1.Controls.Add(Me._Command1_1)
        Me.Panel1.Controls.Add(Me._Command2_0)
        Me.Panel1.Controls.Add(Me.Command7)
        Me.Panel1.Controls.Add(Me._Command1_0)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(530, 134)
        Me.Panel1.TabIndex = 53
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option2_4)
        Me.Frame2.Controls.Add(Me._Option2_3)
        Me.Frame2.Controls.Add(Me._Option2_2)
        Me.Frame2.Controls.Add(Me._Option2_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(198, 11)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(105, 108)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "画面デザイン"
        '
        '_Option2_4
        '
        Me._Option2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_4.CausesValidation = False
        Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_4.Location = New System.Drawing.Point(2, 82)
        Me._Option2_4.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_4.Size = New System.Drawing.Size(98, 18)
        Me._Option2_4.TabIndex = 8
        Me._Option2_4.Tag = 4
        Me._Option2_4.Text = "デザイン４"
        Me._Option2_4.UseVisualStyleBackColor = False
        '
        '_Option2_3
        '
        Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_3.CausesValidation = False
        Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_3.Location = New System.Drawing.Point(2, 62)
        Me._Option2_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_3.Size = New System.Drawing.Size(98, 18)
        Me._Option2_3.TabIndex = 7
        Me._Option2_3.Tag = 3
        Me._Option2_3.Text = "デザイン３"
        Me._Option2_3.UseVisualStyleBackColor = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.CausesValidation = False
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(2, 42)
        Me._Option2_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(98, 18)
        Me._Option2_2.TabIndex = 6
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "デザイン２"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.CausesValidation = False
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(2, 20)
        Me._Option2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(98, 18)
        Me._Option2_1.TabIndex = 5
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "デザイン１"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Com1_0
        '
        Me._Com1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Com1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Com1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Com1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Com1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Com1_0.Location = New System.Drawing.Point(8, 11)
        Me._Com1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Com1_0.Name = "_Com1_0"
        Me._Com1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Com1_0.Size = New System.Drawing.Size(98, 50)
        Me._Com1_0.TabIndex = 0
        Me._Com1_0.Tag = 0
        Me._Com1_0.Text = "閉じる"
        Me._Com1_0.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(8, 68)
        Me.Command5.Margin = New System.Windows.Forms.Padding(0)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(98, 20)
        Me.Command5.TabIndex = 30
        Me.Command5.Text = "マークヘルプ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Controls.Add(Me._Option1_0)
        Me.Frame1.Controls.Add(Me._Option1_1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(322, 11)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(78, 108)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "一覧"
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(5, 78)
        Me._Option1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(68, 22)
        Me._Option1_2.TabIndex = 11
        Me._Option1_2.TabStop = True
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "教室"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(5, 22)
        Me._Option1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(68, 22)
        Me._Option1_0.TabIndex = 9
        Me._Option1_0.TabStop = True
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "先生"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Checked = True
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(5, 50)
        Me._Option1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(68, 22)
        Me._Option1_1.TabIndex = 10
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "クラス"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Check1_0)
        Me.Frame5.Controls.Add(Me._Check1_1)
        Me.Frame5.Controls.Add(Me._Check1_2)
        Me.Frame5.Controls.Add(Me._Check1_3)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(420, 11)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(108, 108)
        Me.Frame5.TabIndex = 12
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "表示項目"
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Checked = True
        Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(8, 18)
        Me._Check1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(92, 18)
        Me._Check1_0.TabIndex = 12
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "先生名"
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Checked = True
        Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(8, 40)
        Me._Check1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(98, 18)
        Me._Check1_1.TabIndex = 13
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "科目(選択)名"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(8, 85)
        Me._Check1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(92, 18)
        Me._Check1_2.TabIndex = 15
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "授業ID"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(8, 62)
        Me._Check1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(92, 18)
        Me._Check1_3.TabIndex = 14
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "教室名"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        'Slider1
        '
        Me.Slider1.AutoSize = False
        Me.Slider1.Location = New System.Drawing.Point(58, 94)
        Me.Slider1.Margin = New System.Windows.Forms.Padding(0)
        Me.Slider1.Name = "Slider1"
        Me.Slider1.Size = New System.Drawing.Size(90, 18)
        Me.Slider1.TabIndex = 50
        Me.Slider1.TabStop = False
        Me.Slider1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.Slider1.Value = 10
        '
        '_Command2_1
        '
        Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_1.Location = New System.Drawing.Point(155, 66)
        Me._Command2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_1.Size = New System.Drawing.Size(38, 22)
        Me._Command2_1.TabIndex = 21
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = ">>|"
        Me._Command2_1.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(110, 11)
        Me.Command9.Margin = New System.Windows.Forms.Padding(2)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(82, 22)
        Me.Command9.TabIndex = 16
        Me.Command9.Text = "横幅一杯"
        Me.Command9.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(9, 91)
        Me._Command1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(42, 22)
        Me._Command1_1.TabIndex = 18
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "縮小"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command2_0
        '
        Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_0.Location = New System.Drawing.Point(110, 66)
        Me._Command2_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_0.Size = New System.Drawing.Size(38, 22)
        Me._Command2_0.TabIndex = 20
        Me._Command2_0.Tag = 0
        Me._Command2_0.Text = "|<<"
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(110, 39)
        Me.Command7.Margin = New System.Windows.Forms.Padding(2)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(82, 22)
        Me.Command7.TabIndex = 17
        Me.Command7.Text = "全体表示"
        Me.Command7.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.4!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(150, 91)
        Me._Command1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(42, 22)
        Me._Command1_0.TabIndex = 19
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "拡大"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Hbar2)
        Me.Panel2.Controls.Add(Me.Pic3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(536, 2)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(524, 134)
        Me.Panel2.TabIndex = 54
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(5, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(49, 14)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = " 残り駒"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmTenall2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1062, 702)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.Vbar)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.Pic2)
        Me.Controls.Add(Me.Hbar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(776, 683)
        Me.Name = "frmTenall2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "ＡＩ一覧表示"
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.Slider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
