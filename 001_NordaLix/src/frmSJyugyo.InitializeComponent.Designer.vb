Partial Class frmSJyugyo
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSJyugyo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._lblT_0 = New System.Windows.Forms.Label()
        Me._lblC_0 = New System.Windows.Forms.Label()
        Me.PicY = New System.Windows.Forms.PictureBox()
        Me.PicJ = New System.Windows.Forms.PictureBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me._Command3_5 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me._Command3_0 = New System.Windows.Forms.Button()
        Me._Command3_2 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.TextRY2 = New System.Windows.Forms.TextBox()
        Me.TextRY1 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.ComboS = New System.Windows.Forms.ComboBox()
        Me._lblK_0 = New System.Windows.Forms.Label()
        Me._lblK_1 = New System.Windows.Forms.Label()
        Me._lblT_1 = New System.Windows.Forms.Label()
        Me._lblC_1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboZ = New System.Windows.Forms.ComboBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me._Command3_4 = New System.Windows.Forms.Button()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me._Command4_1 = New System.Windows.Forms.Button()
        Me._Command4_0 = New System.Windows.Forms.Button()
        Me.ComboN = New System.Windows.Forms.ComboBox()
        Me.comboT = New System.Windows.Forms.ComboBox()
        Me.comboR = New System.Windows.Forms.ComboBox()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me.comboC = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grdSJyu = New NordaLix.DBDataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_lblT_0
        '
        Me._lblT_0.BackColor = System.Drawing.Color.Transparent
        Me._lblT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblT_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_0.Location = New System.Drawing.Point(8, 31)
        Me._lblT_0.Name = "_lblT_0"
        Me._lblT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_0.Size = New System.Drawing.Size(121, 12)
        Me._lblT_0.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me._lblT_0, "先生の授業がオプションなどを考慮して残り駒が非常に出やすいと判断されると赤い字で表示されます")
        '
        '_lblC_0
        '
        Me._lblC_0.BackColor = System.Drawing.Color.Transparent
        Me._lblC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_0.Location = New System.Drawing.Point(8, 46)
        Me._lblC_0.Name = "_lblC_0"
        Me._lblC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_0.Size = New System.Drawing.Size(129, 12)
        Me._lblC_0.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me._lblC_0, "クラスの授業可能時間数を超過すると赤い字で表示されます")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(280, 13)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(147, 10)
        Me.PicY.TabIndex = 30
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(268, 26)
        Me.PicJ.Margin = New System.Windows.Forms.Padding(0)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(12, 122)
        Me.PicJ.TabIndex = 29
        Me.PicJ.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(437, 52)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(73, 20)
        Me.Command12.TabIndex = 27
        Me.Command12.Text = "表示幅を戻す"
        Me.ToolTip1.SetToolTip(Me.Command12, "未設定項目（空欄）のある行をチェックします")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(5, 131)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(72, 18)
        Me.Command11.TabIndex = 26
        Me.Command11.Text = "授業ＩＤ設定"
        Me.ToolTip1.SetToolTip(Me.Command11, "授業ＩＤ欄を自動設定します")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(437, 76)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(73, 20)
        Me.Command10.TabIndex = 25
        Me.Command10.Text = "未設定チェック"
        Me.ToolTip1.SetToolTip(Me.Command10, "空欄など未設定項目のある選択・合同・展開・ＴＴ授業をさがします")
        Me.Command10.UseVisualStyleBackColor = False
        '
        '_Command3_5
        '
        Me._Command3_5.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_5.Location = New System.Drawing.Point(3, 92)
        Me._Command3_5.Name = "_Command3_5"
        Me._Command3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_5.Size = New System.Drawing.Size(75, 17)
        Me._Command3_5.TabIndex = 24
        Me._Command3_5.Tag = 5
        Me._Command3_5.Text = "選択授業Jump"
        Me.ToolTip1.SetToolTip(Me._Command3_5, "表示する選択授業を変更します")
        Me._Command3_5.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(85, 92)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(84, 18)
        Me.Command9.TabIndex = 23
        Me.Command9.Text = "カラー設定"
        Me.ToolTip1.SetToolTip(Me.Command9, "表示中の選択・合同・展開・ＴＴ授業のｶﾗｰを設定（変更）します")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(5, 68)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(73, 18)
        Me.Command8.TabIndex = 22
        Me.Command8.Text = "並べ替え"
        Me.ToolTip1.SetToolTip(Me.Command8, "選択・合同・展開・ＴＴ授業を並べ替えます")
        Me.Command8.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(85, 131)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(40, 18)
        Me._Command3_0.TabIndex = 20
        Me._Command3_0.Tag = 0
        Me._Command3_0.Text = "変更"
        Me.ToolTip1.SetToolTip(Me._Command3_0, "表示中の選択授業の内容を対話的に変更します")
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        '_Command3_2
        '
        Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_2.Location = New System.Drawing.Point(5, 48)
        Me._Command3_2.Name = "_Command3_2"
        Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_2.Size = New System.Drawing.Size(73, 18)
        Me._Command3_2.TabIndex = 11
        Me._Command3_2.Tag = 2
        Me._Command3_2.Text = "選択授業削除"
        Me.ToolTip1.SetToolTip(Me._Command3_2, "選択授業を指定して削除します。")
        Me._Command3_2.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(5, 29)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(73, 18)
        Me._Command3_1.TabIndex = 10
        Me._Command3_1.Tag = 1
        Me._Command3_1.Text = "追加登録"
        Me.ToolTip1.SetToolTip(Me._Command3_1, "新たな選択・合同・展開・ＴＴ授業を追加登録します")
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Picture1.Location = New System.Drawing.Point(281, 24)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(150, 123)
        Me.Picture1.TabIndex = 8
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "クリックして確定授業を設定")
        '
        'TextRY2
        '
        Me.TextRY2.AcceptsReturn = True
        Me.TextRY2.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY2.Location = New System.Drawing.Point(205, 114)
        Me.TextRY2.MaxLength = 0
        Me.TextRY2.Name = "TextRY2"
        Me.TextRY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY2.Size = New System.Drawing.Size(60, 18)
        Me.TextRY2.TabIndex = 42
        Me.TextRY2.Text = "略称２"
        '
        'TextRY1
        '
        Me.TextRY1.AcceptsReturn = True
        Me.TextRY1.BackColor = System.Drawing.SystemColors.Window
        Me.TextRY1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRY1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRY1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRY1.Location = New System.Drawing.Point(205, 98)
        Me.TextRY1.MaxLength = 0
        Me.TextRY1.Name = "TextRY1"
        Me.TextRY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRY1.Size = New System.Drawing.Size(60, 18)
        Me.TextRY1.TabIndex = 41
        Me.TextRY1.Text = "略称１"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._lblT_1)
        Me.Frame1.Controls.Add(Me._lblT_0)
        Me.Frame1.Controls.Add(Me.ComboS)
        Me.Frame1.Controls.Add(Me._lblK_0)
        Me.Frame1.Controls.Add(Me._lblK_1)
        Me.Frame1.Controls.Add(Me._lblC_1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._lblC_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(85, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(177, 76)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        '
        'ComboS
        '
        Me.ComboS.BackColor = System.Drawing.SystemColors.Window
        Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS.Location = New System.Drawing.Point(64, 8)
        Me.ComboS.Name = "ComboS"
        Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS.Size = New System.Drawing.Size(105, 20)
        Me.ComboS.TabIndex = 32
        Me.ComboS.Text = "ComboS"
        '
        '_lblK_0
        '
        Me._lblK_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_0.Location = New System.Drawing.Point(8, 60)
        Me._lblK_0.Name = "_lblK_0"
        Me._lblK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_0.Size = New System.Drawing.Size(121, 12)
        Me._lblK_0.TabIndex = 39
        Me._lblK_0.Text = "選択授業登録数"
        '
        '_lblK_1
        '
        Me._lblK_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblK_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_1.Location = New System.Drawing.Point(110, 60)
        Me._lblK_1.Name = "_lblK_1"
        Me._lblK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_1.Size = New System.Drawing.Size(57, 12)
        Me._lblK_1.TabIndex = 38
        Me._lblK_1.Text = "0"
        Me._lblK_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblT_1
        '
        Me._lblT_1.BackColor = System.Drawing.Color.Transparent
        Me._lblT_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_1.Location = New System.Drawing.Point(92, 31)
        Me._lblT_1.Name = "_lblT_1"
        Me._lblT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_1.Size = New System.Drawing.Size(75, 12)
        Me._lblT_1.TabIndex = 35
        Me._lblT_1.Text = "0/0"
        Me._lblT_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblC_1
        '
        Me._lblC_1.BackColor = System.Drawing.Color.Transparent
        Me._lblC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_1.Location = New System.Drawing.Point(90, 46)
        Me._lblC_1.Name = "_lblC_1"
        Me._lblC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_1.Size = New System.Drawing.Size(77, 12)
        Me._lblC_1.TabIndex = 34
        Me._lblC_1.Text = "0/0"
        Me._lblC_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "選択授業名"
        '
        'ComboZ
        '
        Me.ComboZ.BackColor = System.Drawing.SystemColors.Window
        Me.ComboZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboZ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboZ.Location = New System.Drawing.Point(177, 132)
        Me.ComboZ.Name = "ComboZ"
        Me.ComboZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboZ.Size = New System.Drawing.Size(91, 18)
        Me.ComboZ.TabIndex = 7
        Me.ComboZ.Visible = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(437, 28)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(73, 20)
        Me.Command7.TabIndex = 21
        Me.Command7.Text = "一手戻しUndo"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(437, 6)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(73, 20)
        Me.Command6.TabIndex = 19
        Me.Command6.Text = "一手戻し"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(437, 124)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(73, 20)
        Me.Command5.TabIndex = 18
        Me.Command5.Text = "マークヘルプ"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'TextName
        '
        Me.TextName.AcceptsReturn = True
        Me.TextName.BackColor = System.Drawing.SystemColors.Window
        Me.TextName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextName.Location = New System.Drawing.Point(259, 34)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(65, 19)
        Me.TextName.TabIndex = 16
        Me.TextName.Visible = False
        '
        '_Command3_4
        '
        Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_4.Enabled = False
        Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_4.Location = New System.Drawing.Point(127, 111)
        Me._Command3_4.Name = "_Command3_4"
        Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_4.Size = New System.Drawing.Size(42, 18)
        Me._Command3_4.TabIndex = 15
        Me._Command3_4.Tag = 4
        Me._Command3_4.Text = "全貼付"
        Me._Command3_4.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(85, 111)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(42, 18)
        Me._Command3_3.TabIndex = 14
        Me._Command3_3.Tag = 3
        Me._Command3_3.Text = "全複写"
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        '_Command4_1
        '
        Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_1.Location = New System.Drawing.Point(41, 110)
        Me._Command4_1.Name = "_Command4_1"
        Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_1.Size = New System.Drawing.Size(36, 17)
        Me._Command4_1.TabIndex = 13
        Me._Command4_1.Tag = 1
        Me._Command4_1.Text = "前へ"
        Me._Command4_1.UseVisualStyleBackColor = False
        '
        '_Command4_0
        '
        Me._Command4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_0.Location = New System.Drawing.Point(3, 110)
        Me._Command4_0.Name = "_Command4_0"
        Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_0.Size = New System.Drawing.Size(36, 17)
        Me._Command4_0.TabIndex = 12
        Me._Command4_0.Tag = 0
        Me._Command4_0.Text = "次へ"
        Me._Command4_0.UseVisualStyleBackColor = False
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(217, 80)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(50, 18)
        Me.ComboN.TabIndex = 9
        Me.ComboN.Text = "単位数"
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(177, 102)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(97, 20)
        Me.comboT.TabIndex = 6
        Me.comboT.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(63, 60)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(89, 20)
        Me.comboR.TabIndex = 5
        Me.comboR.Visible = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(205, 76)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(100, 20)
        Me.comboL.TabIndex = 4
        Me.comboL.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(41, 24)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(89, 20)
        Me.comboC.TabIndex = 3
        Me.comboC.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(437, 100)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(73, 20)
        Me.Command2.TabIndex = 0
        Me.Command2.Text = "ヘルプ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(5, 6)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 22)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(173, 116)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(49, 14)
        Me._Label5_1.TabIndex = 44
        Me._Label5_1.Tag = 1
        Me._Label5_1.Text = "略称２"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label5_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(173, 100)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(49, 14)
        Me._Label5_0.TabIndex = 43
        Me._Label5_0.Tag = 0
        Me._Label5_0.Text = "略称１"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(127, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "授業タイプ"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(275, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(147, 9)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "確定授業設定ウインドウ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(191, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "単位"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(515, 412)
        Me.TableLayoutPanel1.TabIndex = 47
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.TextName)
        Me.Panel2.Controls.Add(Me.comboT)
        Me.Panel2.Controls.Add(Me.comboL)
        Me.Panel2.Controls.Add(Me.comboC)
        Me.Panel2.Controls.Add(Me.comboR)
        Me.Panel2.Controls.Add(Me.grdSJyu)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 153)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(515, 259)
        Me.Panel2.TabIndex = 1
        '
        'grdSJyu
        '
        Me.grdSJyu.AllowUserToAddRows = False
        Me.grdSJyu.AllowUserToDeleteRows = False
        Me.grdSJyu.AllowUserToResizeRows = False
        Me.grdSJyu.ColumnHeadersHeight = 16
        Me.grdSJyu.ColumnHeadersVisible = False
        Me.grdSJyu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdSJyu.IsReadOnly = False
        Me.grdSJyu.Location = New System.Drawing.Point(0, 0)
        Me.grdSJyu.Name = "grdSJyu"
        Me.grdSJyu.Pasting = False
        Me.grdSJyu.RowHeadersVisible = False
        Me.grdSJyu.RowTemplate.Height = 21
        Me.grdSJyu.Size = New System.Drawing.Size(515, 259)
        Me.grdSJyu.StartingIndex = 0
        Me.grdSJyu.TabIndex = 45
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.Frame1)
        Me.Panel1.Controls.Add(Me.TextRY2)
        Me.Panel1.Controls.Add(Me.Command5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me._Command3_4)
        Me.Panel1.Controls.Add(Me.TextRY1)
        Me.Panel1.Controls.Add(Me.Command6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me._Command3_3)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me._Command3_0)
        Me.Panel1.Controls.Add(Me.PicY)
        Me.Panel1.Controls.Add(Me._Command4_1)
        Me.Panel1.Controls.Add(Me._Label5_0)
        Me.Panel1.Controls.Add(Me.Command7)
        Me.Panel1.Controls.Add(Me.PicJ)
        Me.Panel1.Controls.Add(Me._Command4_0)
        Me.Panel1.Controls.Add(Me._Label5_1)
        Me.Panel1.Controls.Add(Me.Command8)
        Me.Panel1.Controls.Add(Me.ComboZ)
        Me.Panel1.Controls.Add(Me._Command3_2)
        Me.Panel1.Controls.Add(Me.Command1)
        Me.Panel1.Controls.Add(Me.Command9)
        Me.Panel1.Controls.Add(Me.Command12)
        Me.Panel1.Controls.Add(Me._Command3_1)
        Me.Panel1.Controls.Add(Me.Command2)
        Me.Panel1.Controls.Add(Me._Command3_5)
        Me.Panel1.Controls.Add(Me.Command11)
        Me.Panel1.Controls.Add(Me.ComboN)
        Me.Panel1.Controls.Add(Me.Picture1)
        Me.Panel1.Controls.Add(Me.Command10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(515, 153)
        Me.Panel1.TabIndex = 0
        '
        'frmSJyugyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(515, 412)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmSJyugyo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "選択・合同・展開・TT授業の設定"
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grdSJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
