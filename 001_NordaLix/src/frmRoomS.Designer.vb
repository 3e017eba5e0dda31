<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmRoomS
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents _Command7_3 As System.Windows.Forms.Button
	Public WithEvents _Command7_4 As System.Windows.Forms.Button
	Public WithEvents _Command7_5 As System.Windows.Forms.Button
	Public WithEvents _Command7_6 As System.Windows.Forms.Button
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents _Command3_0 As System.Windows.Forms.Button
	Public WithEvents _Command3_1 As System.Windows.Forms.Button
	Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _Text1_2 As System.Windows.Forms.TextBox
	Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents comMODE As System.Windows.Forms.Button
	Public WithEvents _txtName_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_0 As System.Windows.Forms.TextBox
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents lblRoom As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel

	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoomS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PicJ = New System.Windows.Forms.PictureBox()
		Me.PicY = New System.Windows.Forms.PictureBox()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me._Command3_0 = New System.Windows.Forms.Button()
		Me._Command3_1 = New System.Windows.Forms.Button()
		Me._Picture2_1 = New System.Windows.Forms.PictureBox()
		Me._Picture2_0 = New System.Windows.Forms.PictureBox()
		Me._Label2_1 = New System.Windows.Forms.Label()
		Me._Label2_0 = New System.Windows.Forms.Label()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me._Command7_3 = New System.Windows.Forms.Button()
		Me._Command7_4 = New System.Windows.Forms.Button()
		Me._Command7_5 = New System.Windows.Forms.Button()
		Me._Command7_6 = New System.Windows.Forms.Button()
		Me.Command10 = New System.Windows.Forms.Button()
		Me.Command9 = New System.Windows.Forms.Button()
		Me.Command6 = New System.Windows.Forms.Button()
		Me.Command5 = New System.Windows.Forms.Button()
		Me.Command4 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Picture1 = New System.Windows.Forms.PictureBox()
		Me._Text1_2 = New System.Windows.Forms.TextBox()
		Me._Text1_0 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.comMODE = New System.Windows.Forms.Button()
		Me._txtName_2 = New System.Windows.Forms.TextBox()
		Me._txtName_1 = New System.Windows.Forms.TextBox()
		Me._txtName_0 = New System.Windows.Forms.TextBox()
		Me.Picture3 = New System.Windows.Forms.PictureBox()
		Me._Label1_6 = New System.Windows.Forms.Label()
		Me.lblRoom = New System.Windows.Forms.Label()
		Me._Label1_5 = New System.Windows.Forms.Label()
		Me._Label1_4 = New System.Windows.Forms.Label()
		Me._Label1_3 = New System.Windows.Forms.Label()
		Me._Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame3.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'PicJ
		'
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(0, 13)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(9, 183)
		Me.PicJ.TabIndex = 38
		Me.PicJ.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
		'
		'PicY
		'
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(12, 0)
		Me.PicY.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(261, 10)
		Me.PicY.TabIndex = 37
		Me.PicY.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(74, 61)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(65, 20)
		Me.Combo2.TabIndex = 27
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(214, 21)
		Me.Text2.MaxLength = 0
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(49, 19)
		Me.Text2.TabIndex = 3
		Me.Text2.Text = "1"
		Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text2, "普通教室は１にしてください")
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me._Command3_0)
		Me.Frame2.Controls.Add(Me._Command3_1)
		Me.Frame2.Controls.Add(Me._Picture2_1)
		Me.Frame2.Controls.Add(Me._Picture2_0)
		Me.Frame2.Controls.Add(Me._Label2_1)
		Me.Frame2.Controls.Add(Me._Label2_0)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(3, 130)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(78, 153)
		Me.Frame2.TabIndex = 20
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "設定モード"
		Me.ToolTip1.SetToolTip(Me.Frame2, "右の時間割をクリックして設定")
		'
		'_Command3_0
		'
		Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_0.Location = New System.Drawing.Point(6, 130)
		Me._Command3_0.Name = "_Command3_0"
		Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_0.Size = New System.Drawing.Size(32, 17)
		Me._Command3_0.TabIndex = 11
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
		Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_1.Location = New System.Drawing.Point(38, 130)
		Me._Command3_1.Name = "_Command3_1"
		Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_1.Size = New System.Drawing.Size(32, 17)
		Me._Command3_1.TabIndex = 9
		Me._Command3_1.Tag = 1
		Me._Command3_1.Text = "貼付"
		Me.ToolTip1.SetToolTip(Me._Command3_1, "複写で記憶した内容を貼り付けます")
		Me._Command3_1.UseVisualStyleBackColor = False
		'
		'_Picture2_1
		'
		Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_1.Location = New System.Drawing.Point(24, 72)
		Me._Picture2_1.Name = "_Picture2_1"
		Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_1.Size = New System.Drawing.Size(17, 17)
		Me._Picture2_1.TabIndex = 22
		Me._Picture2_1.TabStop = False
		Me._Picture2_1.Tag = 1
		Me.ToolTip1.SetToolTip(Me._Picture2_1, "授業を行う時間")
		'
		'_Picture2_0
		'
		Me._Picture2_0.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_0.Location = New System.Drawing.Point(24, 32)
		Me._Picture2_0.Name = "_Picture2_0"
		Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_0.Size = New System.Drawing.Size(17, 17)
		Me._Picture2_0.TabIndex = 21
		Me._Picture2_0.TabStop = False
		Me._Picture2_0.Tag = 0
		Me.ToolTip1.SetToolTip(Me._Picture2_0, "授業を行わない時間")
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(18, 56)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(38, 11)
		Me._Label2_1.TabIndex = 25
		Me._Label2_1.Text = "授業可"
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(18, 16)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(49, 11)
		Me._Label2_0.TabIndex = 24
		Me._Label2_0.Text = "授業不可"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._Command7_3)
		Me.Frame3.Controls.Add(Me._Command7_4)
		Me.Frame3.Controls.Add(Me._Command7_5)
		Me.Frame3.Controls.Add(Me._Command7_6)
		Me.Frame3.Controls.Add(Me.Command10)
		Me.Frame3.Controls.Add(Me.Command9)
		Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(3, 130)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(78, 153)
		Me.Frame3.TabIndex = 30
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "手直しﾓｰﾄﾞ"
		Me.Frame3.Visible = False
		'
		'_Command7_3
		'
		Me._Command7_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_3.Location = New System.Drawing.Point(7, 19)
		Me._Command7_3.Margin = New System.Windows.Forms.Padding(0)
		Me._Command7_3.Name = "_Command7_3"
		Me._Command7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_3.Size = New System.Drawing.Size(65, 17)
		Me._Command7_3.TabIndex = 36
		Me._Command7_3.Tag = "3"
		Me._Command7_3.Text = "確定授業へ"
		Me._Command7_3.UseVisualStyleBackColor = False
		'
		'_Command7_4
		'
		Me._Command7_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_4.Location = New System.Drawing.Point(7, 40)
		Me._Command7_4.Name = "_Command7_4"
		Me._Command7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_4.Size = New System.Drawing.Size(65, 17)
		Me._Command7_4.TabIndex = 35
		Me._Command7_4.Tag = "4"
		Me._Command7_4.Text = "通常授業へ"
		Me._Command7_4.UseVisualStyleBackColor = False
		'
		'_Command7_5
		'
		Me._Command7_5.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_5.Location = New System.Drawing.Point(7, 62)
		Me._Command7_5.Name = "_Command7_5"
		Me._Command7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_5.Size = New System.Drawing.Size(65, 17)
		Me._Command7_5.TabIndex = 34
		Me._Command7_5.Tag = "5"
		Me._Command7_5.Text = "駒はずし"
		Me._Command7_5.UseVisualStyleBackColor = False
		'
		'_Command7_6
		'
		Me._Command7_6.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_6.Location = New System.Drawing.Point(7, 83)
		Me._Command7_6.Name = "_Command7_6"
		Me._Command7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_6.Size = New System.Drawing.Size(65, 17)
		Me._Command7_6.TabIndex = 33
		Me._Command7_6.Tag = "6"
		Me._Command7_6.Text = "駒入れ"
		Me._Command7_6.UseVisualStyleBackColor = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(7, 131)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(65, 18)
		Me.Command10.TabIndex = 32
		Me.Command10.Text = "一手戻しUndo"
		Me.Command10.UseVisualStyleBackColor = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(7, 111)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(65, 18)
		Me.Command9.TabIndex = 31
		Me.Command9.Text = "一手戻し"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(10, 107)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(65, 20)
		Me.Command6.TabIndex = 28
		Me.Command6.Text = "カラー設定"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(10, 50)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(65, 20)
		Me.Command5.TabIndex = 26
		Me.Command5.Text = "前へ"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(10, 30)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(65, 20)
		Me.Command4.TabIndex = 6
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
		Me.Command2.Location = New System.Drawing.Point(10, 89)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(65, 18)
		Me.Command2.TabIndex = 10
		Me.Command2.Text = "表示へ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(12, 13)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(261, 183)
		Me.Picture1.TabIndex = 18
		Me.Picture1.TabStop = False
		'
		'_Text1_2
		'
		Me._Text1_2.AcceptsReturn = True
		Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_2.Location = New System.Drawing.Point(146, 61)
		Me._Text1_2.MaxLength = 0
		Me._Text1_2.Name = "_Text1_2"
		Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_2.Size = New System.Drawing.Size(57, 19)
		Me._Text1_2.TabIndex = 5
		Me._Text1_2.Tag = "2"
		Me._Text1_2.Text = "１年"
		'
		'_Text1_0
		'
		Me._Text1_0.AcceptsReturn = True
		Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_0.Location = New System.Drawing.Point(2, 61)
		Me._Text1_0.MaxLength = 0
		Me._Text1_0.Name = "_Text1_0"
		Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_0.Size = New System.Drawing.Size(65, 19)
		Me._Text1_0.TabIndex = 4
		Me._Text1_0.Tag = "0"
		Me._Text1_0.Text = "１年"
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(10, 6)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(65, 21)
		Me.Command1.TabIndex = 7
		Me.Command1.Text = "閉じる"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'comMODE
		'
		Me.comMODE.BackColor = System.Drawing.SystemColors.Control
		Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
		Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comMODE.Location = New System.Drawing.Point(10, 72)
		Me.comMODE.Name = "comMODE"
		Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comMODE.Size = New System.Drawing.Size(65, 18)
		Me.comMODE.TabIndex = 8
		Me.comMODE.Text = "上部を隠す"
		Me.comMODE.UseVisualStyleBackColor = False
		'
		'_txtName_2
		'
		Me._txtName_2.AcceptsReturn = True
		Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_2.Location = New System.Drawing.Point(146, 21)
		Me._txtName_2.MaxLength = 0
		Me._txtName_2.Name = "_txtName_2"
		Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_2.Size = New System.Drawing.Size(60, 19)
		Me._txtName_2.TabIndex = 2
		Me._txtName_2.Tag = "2"
		Me._txtName_2.Text = "新規"
		'
		'_txtName_1
		'
		Me._txtName_1.AcceptsReturn = True
		Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_1.Location = New System.Drawing.Point(74, 21)
		Me._txtName_1.MaxLength = 0
		Me._txtName_1.Name = "_txtName_1"
		Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_1.Size = New System.Drawing.Size(63, 19)
		Me._txtName_1.TabIndex = 1
		Me._txtName_1.Tag = "1"
		Me._txtName_1.Text = "新規"
		'
		'_txtName_0
		'
		Me._txtName_0.AcceptsReturn = True
		Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_0.Location = New System.Drawing.Point(2, 21)
		Me._txtName_0.MaxLength = 0
		Me._txtName_0.Name = "_txtName_0"
		Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_0.Size = New System.Drawing.Size(68, 19)
		Me._txtName_0.TabIndex = 0
		Me._txtName_0.Tag = "0"
		Me._txtName_0.Text = "新規"
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Control
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture3.Location = New System.Drawing.Point(0, 0)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(84, 295)
		Me.Picture3.TabIndex = 29
		Me.Picture3.TabStop = False
		'
		'_Label1_6
		'
		Me._Label1_6.AutoSize = True
		Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Location = New System.Drawing.Point(210, 5)
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.Size = New System.Drawing.Size(65, 12)
		Me._Label1_6.TabIndex = 23
		Me._Label1_6.Text = "同時収容数"
		Me._Label1_6.UseMnemonic = False
		'
		'lblRoom
		'
		Me.lblRoom.BackColor = System.Drawing.Color.Transparent
		Me.lblRoom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRoom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRoom.Location = New System.Drawing.Point(35, 299)
		Me.lblRoom.Name = "lblRoom"
		Me.lblRoom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRoom.Size = New System.Drawing.Size(9, 9)
		Me.lblRoom.TabIndex = 19
		Me.lblRoom.Text = "0"
		Me.lblRoom.UseMnemonic = False
		Me.lblRoom.Visible = False
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(10, 45)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(41, 12)
		Me._Label1_5.TabIndex = 17
		Me._Label1_5.Text = "担当者"
		Me._Label1_5.UseMnemonic = False
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(154, 45)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(48, 12)
		Me._Label1_4.TabIndex = 16
		Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
		Me._Label1_4.UseMnemonic = False
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(82, 45)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(29, 12)
		Me._Label1_3.TabIndex = 15
		Me._Label1_3.Text = "学年"
		Me._Label1_3.UseMnemonic = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(154, 5)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(37, 12)
		Me._Label1_2.TabIndex = 14
		Me._Label1_2.Text = "略称２"
		Me._Label1_2.UseMnemonic = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(78, 5)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(37, 12)
		Me._Label1_1.TabIndex = 13
		Me._Label1_1.Text = "略称１"
		Me._Label1_1.UseMnemonic = False
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(2, 5)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(73, 12)
		Me._Label1_0.TabIndex = 12
		Me._Label1_0.Text = "教室(施設)名"
		Me._Label1_0.UseMnemonic = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(366, 295)
		Me.TableLayoutPanel1.TabIndex = 39
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel1.Controls.Add(Me.Frame3)
		Me.Panel1.Controls.Add(Me.comMODE)
		Me.Panel1.Controls.Add(Me.Command1)
		Me.Panel1.Controls.Add(Me.Command6)
		Me.Panel1.Controls.Add(Me.Command2)
		Me.Panel1.Controls.Add(Me.Frame2)
		Me.Panel1.Controls.Add(Me.Command5)
		Me.Panel1.Controls.Add(Me.Command4)
		Me.Panel1.Controls.Add(Me.Picture3)
		Me.Panel1.Controls.Add(Me.lblRoom)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me.Panel1.Name = "Panel1"
		Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
		Me.Panel1.Size = New System.Drawing.Size(84, 295)
		Me.Panel1.TabIndex = 0
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 3.498542!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.50146!))
		Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(87, 93)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.037896!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 94.9621!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(276, 199)
		Me.TableLayoutPanel2.TabIndex = 2
		'
		'Panel3
		'
		Me.Panel3.AutoSize = True
		Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel3.Controls.Add(Me._Label1_3)
		Me.Panel3.Controls.Add(Me._txtName_0)
		Me.Panel3.Controls.Add(Me._Label1_0)
		Me.Panel3.Controls.Add(Me._txtName_1)
		Me.Panel3.Controls.Add(Me._Label1_1)
		Me.Panel3.Controls.Add(Me._txtName_2)
		Me.Panel3.Controls.Add(Me.Combo2)
		Me.Panel3.Controls.Add(Me._Text1_0)
		Me.Panel3.Controls.Add(Me._Label1_2)
		Me.Panel3.Controls.Add(Me._Label1_6)
		Me.Panel3.Controls.Add(Me.Text2)
		Me.Panel3.Controls.Add(Me._Text1_2)
		Me.Panel3.Controls.Add(Me._Label1_4)
		Me.Panel3.Controls.Add(Me._Label1_5)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(87, 3)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(276, 84)
		Me.Panel3.TabIndex = 3
		'
		'frmRoomS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(366, 295)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Name = "frmRoomS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "教室（施設）の詳細"
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame3.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
End Class
