<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsinki
#Region "Windows フォーム デザイナによって生成されたコード "
	'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents _Command2_2 As System.Windows.Forms.Button
	Public WithEvents _Command2_1 As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	Public WithEvents _Picture2_57 As System.Windows.Forms.PictureBox
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_9 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_17 As System.Windows.Forms.PictureBox
	Public WithEvents _Label2_9 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Public WithEvents _Label2_7 As System.Windows.Forms.Label
	Public WithEvents _Label2_8 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents CheckObi As System.Windows.Forms.CheckBox
	Public WithEvents _Text2_0 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_1 As System.Windows.Forms.TextBox
	Public WithEvents PicYoubi As System.Windows.Forms.PictureBox
	Public WithEvents PicJigen As System.Windows.Forms.PictureBox
	Public WithEvents _Command2_0 As System.Windows.Forms.Button
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_8 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents _Command1_2 As System.Windows.Forms.Button
	Public WithEvents _Check1_4 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Public WithEvents framGakkou As System.Windows.Forms.GroupBox
	Public WithEvents _Text1_1 As System.Windows.Forms.TextBox
	Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmsinki))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Picture2_57 = New System.Windows.Forms.PictureBox()
        Me.PicJ = New System.Windows.Forms.PictureBox()
        Me.PicY = New System.Windows.Forms.PictureBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me._Picture2_0 = New System.Windows.Forms.PictureBox()
        Me._Picture2_1 = New System.Windows.Forms.PictureBox()
        Me._Picture2_9 = New System.Windows.Forms.PictureBox()
        Me._Picture2_17 = New System.Windows.Forms.PictureBox()
        Me._Label2_9 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Label2_5 = New System.Windows.Forms.Label()
        Me._Label2_6 = New System.Windows.Forms.Label()
        Me._Label2_7 = New System.Windows.Forms.Label()
        Me._Label2_8 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.CheckObi = New System.Windows.Forms.CheckBox()
        Me._Text2_0 = New System.Windows.Forms.TextBox()
        Me._Text2_1 = New System.Windows.Forms.TextBox()
        Me.PicYoubi = New System.Windows.Forms.PictureBox()
        Me.PicJigen = New System.Windows.Forms.PictureBox()
        Me._Command2_0 = New System.Windows.Forms.Button()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Option1_8 = New System.Windows.Forms.RadioButton()
        Me._Option1_5 = New System.Windows.Forms.RadioButton()
        Me._Option1_4 = New System.Windows.Forms.RadioButton()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_2 = New System.Windows.Forms.Button()
        Me.framGakkou = New System.Windows.Forms.GroupBox()
        Me._Check1_4 = New System.Windows.Forms.CheckBox()
        Me._Check1_3 = New System.Windows.Forms.CheckBox()
        Me._Check1_2 = New System.Windows.Forms.CheckBox()
        Me._Check1_1 = New System.Windows.Forms.CheckBox()
        Me._Check1_0 = New System.Windows.Forms.CheckBox()
        Me._Text1_1 = New System.Windows.Forms.TextBox()
        Me._Text1_0 = New System.Windows.Forms.TextBox()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.GridJigen = New System.Windows.Forms.DataGridView()
        Me.GridYoubi = New System.Windows.Forms.DataGridView()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me._Command2_2 = New System.Windows.Forms.Button()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        CType(Me._Picture2_57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.PicYoubi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJigen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.framGakkou.SuspendLayout()
        Me.Picture3.SuspendLayout()
        CType(Me.GridJigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridYoubi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._Picture2_57)
        Me.Frame3.Controls.Add(Me.PicJ)
        Me.Frame3.Controls.Add(Me.PicY)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Controls.Add(Me._Picture2_0)
        Me.Frame3.Controls.Add(Me._Picture2_1)
        Me.Frame3.Controls.Add(Me._Picture2_9)
        Me.Frame3.Controls.Add(Me._Picture2_17)
        Me.Frame3.Controls.Add(Me._Label2_9)
        Me.Frame3.Controls.Add(Me._Label2_4)
        Me.Frame3.Controls.Add(Me._Label2_5)
        Me.Frame3.Controls.Add(Me._Label2_6)
        Me.Frame3.Controls.Add(Me._Label2_7)
        Me.Frame3.Controls.Add(Me._Label2_8)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 184)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(285, 185)
        Me.Frame3.TabIndex = 36
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "授業時間の設定"
        Me.ToolTip1.SetToolTip(Me.Frame3, "学校全体の授業時間を設定します")
        '
        '_Picture2_57
        '
        Me._Picture2_57.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Picture2_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_57.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_57.Location = New System.Drawing.Point(5, 150)
        Me._Picture2_57.Name = "_Picture2_57"
        Me._Picture2_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_57.Size = New System.Drawing.Size(19, 17)
        Me._Picture2_57.TabIndex = 50
        Me._Picture2_57.TabStop = False
        Me._Picture2_57.Tag = 57
        Me.ToolTip1.SetToolTip(Me._Picture2_57, "Ｆ１キーでヘルプ表示")
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(67, 33)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(21, 144)
        Me.PicJ.TabIndex = 49
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(89, 15)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(189, 17)
        Me.PicY.TabIndex = 48
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(88, 32)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(193, 148)
        Me.Picture1.TabIndex = 41
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "Ｆ１キーでヘルプ表示")
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_0.Location = New System.Drawing.Point(5, 54)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(19, 17)
        Me._Picture2_0.TabIndex = 40
        Me._Picture2_0.TabStop = False
        Me._Picture2_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture2_0, "Ｆ１キーでヘルプ表示")
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(5, 78)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(19, 17)
        Me._Picture2_1.TabIndex = 39
        Me._Picture2_1.TabStop = False
        Me._Picture2_1.Tag = 1
        Me.ToolTip1.SetToolTip(Me._Picture2_1, "Ｆ１キーでヘルプ表示")
        '
        '_Picture2_9
        '
        Me._Picture2_9.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Picture2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_9.Location = New System.Drawing.Point(5, 102)
        Me._Picture2_9.Name = "_Picture2_9"
        Me._Picture2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_9.Size = New System.Drawing.Size(19, 17)
        Me._Picture2_9.TabIndex = 38
        Me._Picture2_9.TabStop = False
        Me._Picture2_9.Tag = 9
        Me.ToolTip1.SetToolTip(Me._Picture2_9, "Ｆ１キーでヘルプ表示")
        '
        '_Picture2_17
        '
        Me._Picture2_17.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Picture2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_17.Location = New System.Drawing.Point(5, 126)
        Me._Picture2_17.Name = "_Picture2_17"
        Me._Picture2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_17.Size = New System.Drawing.Size(19, 17)
        Me._Picture2_17.TabIndex = 37
        Me._Picture2_17.TabStop = False
        Me._Picture2_17.Tag = 17
        Me.ToolTip1.SetToolTip(Me._Picture2_17, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_9
        '
        Me._Label2_9.AutoSize = True
        Me._Label2_9.BackColor = System.Drawing.Color.Transparent
        Me._Label2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_9.Location = New System.Drawing.Point(27, 152)
        Me._Label2_9.Name = "_Label2_9"
        Me._Label2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_9.Size = New System.Drawing.Size(31, 12)
        Me._Label2_9.TabIndex = 51
        Me._Label2_9.Tag = 9
        Me._Label2_9.Text = "ＬＨＲ"
        Me.ToolTip1.SetToolTip(Me._Label2_9, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_4
        '
        Me._Label2_4.AutoSize = True
        Me._Label2_4.BackColor = System.Drawing.Color.Transparent
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(9, 36)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(29, 12)
        Me._Label2_4.TabIndex = 46
        Me._Label2_4.Tag = 4
        Me._Label2_4.Text = "授業"
        Me._Label2_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_5
        '
        Me._Label2_5.AutoSize = True
        Me._Label2_5.BackColor = System.Drawing.Color.Transparent
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_5.Location = New System.Drawing.Point(31, 80)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(23, 12)
        Me._Label2_5.TabIndex = 45
        Me._Label2_5.Tag = 5
        Me._Label2_5.Text = "あり"
        Me.ToolTip1.SetToolTip(Me._Label2_5, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_6
        '
        Me._Label2_6.AutoSize = True
        Me._Label2_6.BackColor = System.Drawing.Color.Transparent
        Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_6.Location = New System.Drawing.Point(31, 56)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_6.Size = New System.Drawing.Size(24, 12)
        Me._Label2_6.TabIndex = 44
        Me._Label2_6.Tag = 6
        Me._Label2_6.Text = "なし"
        Me.ToolTip1.SetToolTip(Me._Label2_6, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_7
        '
        Me._Label2_7.AutoSize = True
        Me._Label2_7.BackColor = System.Drawing.Color.Transparent
        Me._Label2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_7.Location = New System.Drawing.Point(27, 104)
        Me._Label2_7.Name = "_Label2_7"
        Me._Label2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_7.Size = New System.Drawing.Size(35, 10)
        Me._Label2_7.TabIndex = 43
        Me._Label2_7.Tag = 7
        Me._Label2_7.Text = "振替元"
        Me.ToolTip1.SetToolTip(Me._Label2_7, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_8
        '
        Me._Label2_8.AutoSize = True
        Me._Label2_8.BackColor = System.Drawing.Color.Transparent
        Me._Label2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_8.Location = New System.Drawing.Point(27, 128)
        Me._Label2_8.Name = "_Label2_8"
        Me._Label2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_8.Size = New System.Drawing.Size(35, 10)
        Me._Label2_8.TabIndex = 42
        Me._Label2_8.Tag = 8
        Me._Label2_8.Text = "振替先"
        Me.ToolTip1.SetToolTip(Me._Label2_8, "Ｆ１キーでヘルプ表示")
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.CheckObi)
        Me.Frame2.Controls.Add(Me._Text2_0)
        Me.Frame2.Controls.Add(Me._Text2_1)
        Me.Frame2.Controls.Add(Me.PicYoubi)
        Me.Frame2.Controls.Add(Me.PicJigen)
        Me.Frame2.Controls.Add(Me._Command2_0)
        Me.Frame2.Controls.Add(Me._Label2_0)
        Me.Frame2.Controls.Add(Me._Label2_1)
        Me.Frame2.Controls.Add(Me._Label2_2)
        Me.Frame2.Controls.Add(Me._Label2_3)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 91)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(392, 89)
        Me.Frame2.TabIndex = 29
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "日数と時限数の設定"
        Me.ToolTip1.SetToolTip(Me.Frame2, "時間割の日数と時限数を指定")
        '
        'CheckObi
        '
        Me.CheckObi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckObi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckObi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckObi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckObi.Location = New System.Drawing.Point(9, 64)
        Me.CheckObi.Name = "CheckObi"
        Me.CheckObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckObi.Size = New System.Drawing.Size(213, 17)
        Me.CheckObi.TabIndex = 52
        Me.CheckObi.Text = "帯(スライド・テープ)時間割を設定する"
        Me.CheckObi.UseVisualStyleBackColor = False
        '
        '_Text2_0
        '
        Me._Text2_0.AcceptsReturn = True
        Me._Text2_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text2_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text2_0.Location = New System.Drawing.Point(80, 16)
        Me._Text2_0.MaxLength = 0
        Me._Text2_0.Name = "_Text2_0"
        Me._Text2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text2_0.Size = New System.Drawing.Size(36, 19)
        Me._Text2_0.TabIndex = 7
        Me._Text2_0.Tag = 0
        Me._Text2_0.Text = "5"
        Me._Text2_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me._Text2_0, "時間割の曜日数")
        '
        '_Text2_1
        '
        Me._Text2_1.AcceptsReturn = True
        Me._Text2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text2_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text2_1.Location = New System.Drawing.Point(80, 36)
        Me._Text2_1.MaxLength = 0
        Me._Text2_1.Name = "_Text2_1"
        Me._Text2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text2_1.Size = New System.Drawing.Size(36, 19)
        Me._Text2_1.TabIndex = 8
        Me._Text2_1.Tag = 1
        Me._Text2_1.Text = "6"
        Me._Text2_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me._Text2_1, "一日の最長の時限数")
        '
        'PicYoubi
        '
        Me.PicYoubi.BackColor = System.Drawing.SystemColors.Control
        Me.PicYoubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicYoubi.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicYoubi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicYoubi.Location = New System.Drawing.Point(187, 16)
        Me.PicYoubi.Name = "PicYoubi"
        Me.PicYoubi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicYoubi.Size = New System.Drawing.Size(187, 17)
        Me.PicYoubi.TabIndex = 31
        Me.PicYoubi.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicYoubi, "曜日の表示順（修正可）")
        '
        'PicJigen
        '
        Me.PicJigen.BackColor = System.Drawing.SystemColors.Control
        Me.PicJigen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicJigen.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJigen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicJigen.Location = New System.Drawing.Point(187, 36)
        Me.PicJigen.Name = "PicJigen"
        Me.PicJigen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJigen.Size = New System.Drawing.Size(187, 17)
        Me.PicJigen.TabIndex = 30
        Me.PicJigen.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJigen, "時限の表示順（修正可）")
        '
        '_Command2_0
        '
        Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_0.Location = New System.Drawing.Point(222, 60)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_0.Size = New System.Drawing.Size(161, 22)
        Me._Command2_0.TabIndex = 16
        Me._Command2_0.Tag = 0
        Me._Command2_0.Text = "曜日と時限の設定変更"
        Me.ToolTip1.SetToolTip(Me._Command2_0, "曜日と時限の名称や内容を変更できます")
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.Color.Transparent
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(18, 20)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(53, 12)
        Me._Label2_0.TabIndex = 35
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "最大日数"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label2_0, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.Color.Transparent
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(9, 40)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(65, 12)
        Me._Label2_1.TabIndex = 34
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "最大時限数"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label2_1, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.Color.Transparent
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(125, 20)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(53, 12)
        Me._Label2_2.TabIndex = 33
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "曜日設定"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label2_2, "Ｆ１キーでヘルプ表示")
        '
        '_Label2_3
        '
        Me._Label2_3.AutoSize = True
        Me._Label2_3.BackColor = System.Drawing.Color.Transparent
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(125, 40)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(53, 12)
        Me._Label2_3.TabIndex = 32
        Me._Label2_3.Tag = 3
        Me._Label2_3.Text = "時限設定"
        Me._Label2_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label2_3, "Ｆ１キーでヘルプ表示")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_8)
        Me.Frame1.Controls.Add(Me._Option1_5)
        Me.Frame1.Controls.Add(Me._Option1_4)
        Me.Frame1.Controls.Add(Me._Option1_3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(302, 184)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(99, 81)
        Me.Frame1.TabIndex = 28
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "昼休み指定"
        Me.ToolTip1.SetToolTip(Me.Frame1, "昼休みの指定です")
        '
        '_Option1_8
        '
        Me._Option1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_8.Location = New System.Drawing.Point(9, 64)
        Me._Option1_8.Name = "_Option1_8"
        Me._Option1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_8.Size = New System.Drawing.Size(81, 12)
        Me._Option1_8.TabIndex = 13
        Me._Option1_8.TabStop = True
        Me._Option1_8.Tag = 8
        Me._Option1_8.Text = "8-9の間"
        Me.ToolTip1.SetToolTip(Me._Option1_8, "昼休みの指定です")
        Me._Option1_8.UseVisualStyleBackColor = False
        '
        '_Option1_5
        '
        Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_5.Location = New System.Drawing.Point(9, 48)
        Me._Option1_5.Name = "_Option1_5"
        Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_5.Size = New System.Drawing.Size(81, 12)
        Me._Option1_5.TabIndex = 14
        Me._Option1_5.TabStop = True
        Me._Option1_5.Tag = 5
        Me._Option1_5.Text = "5-6の間"
        Me.ToolTip1.SetToolTip(Me._Option1_5, "昼休みの指定です")
        Me._Option1_5.UseVisualStyleBackColor = False
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_4.Location = New System.Drawing.Point(9, 32)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(81, 12)
        Me._Option1_4.TabIndex = 9
        Me._Option1_4.TabStop = True
        Me._Option1_4.Tag = 4
        Me._Option1_4.Text = "4-5の間"
        Me.ToolTip1.SetToolTip(Me._Option1_4, "昼休みの指定です")
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_3.Location = New System.Drawing.Point(9, 16)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(81, 12)
        Me._Option1_3.TabIndex = 15
        Me._Option1_3.TabStop = True
        Me._Option1_3.Tag = 3
        Me._Option1_3.Text = "3-4の間"
        Me.ToolTip1.SetToolTip(Me._Option1_3, "昼休みの指定です")
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(302, 336)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(99, 33)
        Me._Command1_0.TabIndex = 10
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "終　了"
        Me.ToolTip1.SetToolTip(Me._Command1_0, "基本設定を終わります")
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(302, 304)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(99, 25)
        Me._Command1_1.TabIndex = 11
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "ヘルプ"
        Me.ToolTip1.SetToolTip(Me._Command1_1, "helpを表示します")
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_2
        '
        Me._Command1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_2.Location = New System.Drawing.Point(302, 272)
        Me._Command1_2.Name = "_Command1_2"
        Me._Command1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_2.Size = New System.Drawing.Size(99, 25)
        Me._Command1_2.TabIndex = 12
        Me._Command1_2.Tag = 2
        Me._Command1_2.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me._Command1_2, "設定を無効にします")
        Me._Command1_2.UseVisualStyleBackColor = False
        '
        'framGakkou
        '
        Me.framGakkou.BackColor = System.Drawing.SystemColors.Control
        Me.framGakkou.Controls.Add(Me._Check1_4)
        Me.framGakkou.Controls.Add(Me._Check1_3)
        Me.framGakkou.Controls.Add(Me._Check1_2)
        Me.framGakkou.Controls.Add(Me._Check1_1)
        Me.framGakkou.Controls.Add(Me._Check1_0)
        Me.framGakkou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framGakkou.Location = New System.Drawing.Point(9, 52)
        Me.framGakkou.Name = "framGakkou"
        Me.framGakkou.Padding = New System.Windows.Forms.Padding(0)
        Me.framGakkou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framGakkou.Size = New System.Drawing.Size(392, 34)
        Me.framGakkou.TabIndex = 19
        Me.framGakkou.TabStop = False
        Me.framGakkou.Text = "学校の区分"
        Me.ToolTip1.SetToolTip(Me.framGakkou, "学校の区分を指定（複数可）")
        '
        '_Check1_4
        '
        Me._Check1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_4.Location = New System.Drawing.Point(311, 16)
        Me._Check1_4.Name = "_Check1_4"
        Me._Check1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_4.Size = New System.Drawing.Size(63, 13)
        Me._Check1_4.TabIndex = 6
        Me._Check1_4.Tag = 4
        Me._Check1_4.Text = "大学他"
        Me.ToolTip1.SetToolTip(Me._Check1_4, "学校の区分を指定（複数可）")
        Me._Check1_4.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_3.Location = New System.Drawing.Point(231, 16)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(82, 13)
        Me._Check1_3.TabIndex = 5
        Me._Check1_3.Tag = 3
        Me._Check1_3.Text = "高等専門学校"
        Me.ToolTip1.SetToolTip(Me._Check1_3, "学校の区分を指定（複数可）")
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_2.Location = New System.Drawing.Point(151, 16)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(72, 13)
        Me._Check1_2.TabIndex = 4
        Me._Check1_2.Tag = 2
        Me._Check1_2.Text = "高等学校"
        Me.ToolTip1.SetToolTip(Me._Check1_2, "学校の区分を指定（複数可）")
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_1.Location = New System.Drawing.Point(80, 16)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(72, 13)
        Me._Check1_1.TabIndex = 3
        Me._Check1_1.Tag = 1
        Me._Check1_1.Text = "中学校"
        Me.ToolTip1.SetToolTip(Me._Check1_1, "学校の区分を指定（複数可）")
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Check1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Check1_0.Location = New System.Drawing.Point(9, 16)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(72, 13)
        Me._Check1_0.TabIndex = 2
        Me._Check1_0.Tag = 0
        Me._Check1_0.Text = "小学校"
        Me.ToolTip1.SetToolTip(Me._Check1_0, "学校の区分を指定（複数可）")
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        '_Text1_1
        '
        Me._Text1_1.AcceptsReturn = True
        Me._Text1_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_1.Location = New System.Drawing.Point(80, 30)
        Me._Text1_1.MaxLength = 0
        Me._Text1_1.Name = "_Text1_1"
        Me._Text1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_1.Size = New System.Drawing.Size(303, 19)
        Me._Text1_1.TabIndex = 1
        Me._Text1_1.Tag = 1
        Me._Text1_1.Text = "時間割名"
        Me.ToolTip1.SetToolTip(Me._Text1_1, "時間割を識別する名前")
        '
        '_Text1_0
        '
        Me._Text1_0.AcceptsReturn = True
        Me._Text1_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text1_0.Location = New System.Drawing.Point(80, 8)
        Me._Text1_0.MaxLength = 0
        Me._Text1_0.Name = "_Text1_0"
        Me._Text1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text1_0.Size = New System.Drawing.Size(303, 19)
        Me._Text1_0.TabIndex = 0
        Me._Text1_0.Tag = 0
        Me._Text1_0.Text = "学校名"
        Me.ToolTip1.SetToolTip(Me._Text1_0, "ｾｯﾄｱｯﾌﾟされた学校名")
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(22, 34)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(53, 12)
        Me._Label1_1.TabIndex = 18
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "時間割名"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label1_1, "Ｆ１キーでヘルプ表示")
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(35, 12)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(41, 12)
        Me._Label1_0.TabIndex = 17
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "学校名"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._Label1_0, "Ｆ１キーでヘルプ表示")
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.SystemColors.Control
        Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture3.Controls.Add(Me.GridJigen)
        Me.Picture3.Controls.Add(Me.GridYoubi)
        Me.Picture3.Controls.Add(Me.Text4)
        Me.Picture3.Controls.Add(Me.Text3)
        Me.Picture3.Controls.Add(Me._Command2_2)
        Me.Picture3.Controls.Add(Me._Command2_1)
        Me.Picture3.Controls.Add(Me.Label4)
        Me.Picture3.Controls.Add(Me.Label3)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture3.Location = New System.Drawing.Point(382, 48)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(416, 377)
        Me.Picture3.TabIndex = 20
        Me.Picture3.TabStop = True
        Me.Picture3.Visible = False
        '
        'GridJigen
        '
        Me.GridJigen.AllowUserToAddRows = False
        Me.GridJigen.AllowUserToDeleteRows = False
        Me.GridJigen.AllowUserToResizeRows = False
        Me.GridJigen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridJigen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridJigen.ColumnHeadersVisible = False
        Me.GridJigen.Location = New System.Drawing.Point(151, 32)
        Me.GridJigen.Name = "GridJigen"
        Me.GridJigen.RowHeadersVisible = False
        Me.GridJigen.RowTemplate.Height = 21
        Me.GridJigen.Size = New System.Drawing.Size(135, 247)
        Me.GridJigen.TabIndex = 49
        '
        'GridYoubi
        '
        Me.GridYoubi.AllowUserToAddRows = False
        Me.GridYoubi.AllowUserToDeleteRows = False
        Me.GridYoubi.AllowUserToResizeRows = False
        Me.GridYoubi.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridYoubi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridYoubi.ColumnHeadersVisible = False
        Me.GridYoubi.Location = New System.Drawing.Point(9, 32)
        Me.GridYoubi.Name = "GridYoubi"
        Me.GridYoubi.RowHeadersVisible = False
        Me.GridYoubi.RowTemplate.Height = 21
        Me.GridYoubi.Size = New System.Drawing.Size(135, 247)
        Me.GridYoubi.TabIndex = 48
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(311, 32)
        Me.Text4.MaxLength = 40
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(54, 19)
        Me.Text4.TabIndex = 26
        Me.Text4.Visible = False
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(311, 8)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(54, 19)
        Me.Text3.TabIndex = 27
        Me.Text3.Visible = False
        '
        '_Command2_2
        '
        Me._Command2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_2.Location = New System.Drawing.Point(169, 320)
        Me._Command2_2.Name = "_Command2_2"
        Me._Command2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_2.Size = New System.Drawing.Size(99, 25)
        Me._Command2_2.TabIndex = 23
        Me._Command2_2.Tag = 2
        Me._Command2_2.Text = "キャンセル"
        Me._Command2_2.UseVisualStyleBackColor = False
        '
        '_Command2_1
        '
        Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_1.Location = New System.Drawing.Point(293, 320)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_1.Size = New System.Drawing.Size(99, 25)
        Me._Command2_1.TabIndex = 22
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = "設定終了"
        Me._Command2_1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(302, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(99, 105)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "修正する箇所をダブルクリックして、入力してください"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(27, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(277, 17)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "曜日と時限の設定"
        '
        'frmsinki
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(424, 379)
        Me.Controls.Add(Me.Picture3)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._Command1_0)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me._Command1_2)
        Me.Controls.Add(Me.framGakkou)
        Me.Controls.Add(Me._Text1_1)
        Me.Controls.Add(Me._Text1_0)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmsinki"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "新規時間割"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me._Picture2_57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.PicYoubi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJigen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.framGakkou.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Picture3.PerformLayout()
        CType(Me.GridJigen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridYoubi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridJigen As System.Windows.Forms.DataGridView
    Friend WithEvents GridYoubi As System.Windows.Forms.DataGridView
#End Region 
End Class
