Partial Class frmJyugyo
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyugyo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._lblT_0 = New System.Windows.Forms.Label()
        Me._lblC_0 = New System.Windows.Forms.Label()
        Me.PicY = New System.Windows.Forms.PictureBox()
        Me.PicJ = New System.Windows.Forms.PictureBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Picture3 = New System.Windows.Forms.PictureBox()
        Me._Command3_4 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me._Command3_3 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me._Command4_2 = New System.Windows.Forms.Button()
        Me._Command4_1 = New System.Windows.Forms.Button()
        Me._Command4_0 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._lblC_1 = New System.Windows.Forms.Label()
        Me._lblK_0 = New System.Windows.Forms.Label()
        Me._lblK_1 = New System.Windows.Forms.Label()
        Me._lblT_1 = New System.Windows.Forms.Label()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.ComboN = New System.Windows.Forms.ComboBox()
        Me.comboT = New System.Windows.Forms.ComboBox()
        Me.comboR = New System.Windows.Forms.ComboBox()
        Me.comboL = New System.Windows.Forms.ComboBox()
        Me.comboC = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grdJyu = New NordaLix.DBDataGridView()
        Me.JyuNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuTeaName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuLesName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuClaName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuRomName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JyuTanISu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues１ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TanIValues32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_lblT_0
        '
        Me._lblT_0.BackColor = System.Drawing.Color.Transparent
        Me._lblT_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_0.Location = New System.Drawing.Point(5, 16)
        Me._lblT_0.Name = "_lblT_0"
        Me._lblT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_0.Size = New System.Drawing.Size(143, 12)
        Me._lblT_0.TabIndex = 33
        Me._lblT_0.Tag = CType(0, Object)
        Me._lblT_0.Text = "先生"
        Me.ToolTip1.SetToolTip(Me._lblT_0, "先生の授業がオプションなどを考慮して残り駒が非常に出やすいと判断されると赤い字で表示されます")
        '
        '_lblC_0
        '
        Me._lblC_0.BackColor = System.Drawing.Color.Transparent
        Me._lblC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_0.Location = New System.Drawing.Point(5, 32)
        Me._lblC_0.Name = "_lblC_0"
        Me._lblC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_0.Size = New System.Drawing.Size(152, 12)
        Me._lblC_0.TabIndex = 32
        Me._lblC_0.Tag = CType(0, Object)
        Me._lblC_0.Text = "クラス"
        Me.ToolTip1.SetToolTip(Me._lblC_0, "クラスの授業可能時間数を超過すると赤い字で表示されます")
        '
        'PicY
        '
        Me.PicY.BackColor = System.Drawing.SystemColors.Control
        Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicY.Location = New System.Drawing.Point(317, 10)
        Me.PicY.Name = "PicY"
        Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicY.Size = New System.Drawing.Size(166, 10)
        Me.PicY.TabIndex = 28
        Me.PicY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
        '
        'PicJ
        '
        Me.PicJ.BackColor = System.Drawing.SystemColors.Control
        Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PicJ.Location = New System.Drawing.Point(305, 22)
        Me.PicJ.Name = "PicJ"
        Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicJ.Size = New System.Drawing.Size(11, 117)
        Me.PicJ.TabIndex = 27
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
        Me.Command12.Location = New System.Drawing.Point(485, 49)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(90, 20)
        Me.Command12.TabIndex = 25
        Me.Command12.Text = "表示幅を戻す"
        Me.ToolTip1.SetToolTip(Me.Command12, "未設定項目（空欄）のある行をチェックします")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(485, 70)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(90, 20)
        Me.Command10.TabIndex = 10
        Me.Command10.Text = "未設定チェック"
        Me.ToolTip1.SetToolTip(Me.Command10, "未設定項目（空欄）のある行をチェックします")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(5, 48)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(90, 20)
        Me.Command8.TabIndex = 22
        Me.Command8.Text = "授業削除"
        Me.ToolTip1.SetToolTip(Me.Command8, "対象の範囲を指定して授業を削除します")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(5, 26)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(90, 20)
        Me.Command7.TabIndex = 21
        Me.Command7.Text = "追加登録"
        Me.ToolTip1.SetToolTip(Me.Command7, "対話的に指定して末尾に授業を追加登録します")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(485, 114)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(90, 20)
        Me.Command5.TabIndex = 19
        Me.Command5.Text = "マークヘルプ"
        Me.ToolTip1.SetToolTip(Me.Command5, "マーク一覧を表示します")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.SystemColors.Control
        Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture3.Location = New System.Drawing.Point(304, 104)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(179, 122)
        Me.Picture3.TabIndex = 18
        Me.Picture3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture3, "サーチする先生をクリックして下さい")
        Me.Picture3.Visible = False
        '
        '_Command3_4
        '
        Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_4.Location = New System.Drawing.Point(9, 12)
        Me._Command3_4.Name = "_Command3_4"
        Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_4.Size = New System.Drawing.Size(55, 17)
        Me._Command3_4.TabIndex = 17
        Me._Command3_4.Tag = CType(4, Object)
        Me._Command3_4.Text = "先生順"
        Me.ToolTip1.SetToolTip(Me._Command3_4, "授業を先生の登録順に並べ替えます")
        Me._Command3_4.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(133, 12)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(55, 17)
        Me._Command3_1.TabIndex = 16
        Me._Command3_1.Tag = CType(1, Object)
        Me._Command3_1.Text = "クラス順"
        Me.ToolTip1.SetToolTip(Me._Command3_1, "授業をクラスの登録順に並べ替えます")
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        '_Command3_3
        '
        Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_3.Location = New System.Drawing.Point(71, 12)
        Me._Command3_3.Name = "_Command3_3"
        Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_3.Size = New System.Drawing.Size(55, 17)
        Me._Command3_3.TabIndex = 15
        Me._Command3_3.Tag = CType(3, Object)
        Me._Command3_3.Text = "科目順"
        Me.ToolTip1.SetToolTip(Me._Command3_3, "授業を科目の登録順に並べ替えます")
        Me._Command3_3.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(317, 21)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(167, 118)
        Me.Picture1.TabIndex = 7
        Me.Picture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Picture1, "クリックして確定授業を設定")
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(485, 92)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(90, 20)
        Me.Command2.TabIndex = 2
        Me.Command2.TabStop = False
        Me.Command2.Text = "ヘルプ"
        Me.ToolTip1.SetToolTip(Me.Command2, "ヘルプを開きます")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(5, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(90, 22)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.ToolTip1.SetToolTip(Me.Command1, "授業の設定を閉じます")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(2, 41)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(90, 20)
        Me.Command11.TabIndex = 28
        Me.Command11.Text = "授業ＩＤ設定"
        Me.ToolTip1.SetToolTip(Me.Command11, "授業ＩＤ欄を自動設定します")
        Me.Command11.UseVisualStyleBackColor = False
        '
        '_Command4_2
        '
        Me._Command4_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_2.Enabled = False
        Me._Command4_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_2.Location = New System.Drawing.Point(47, 19)
        Me._Command4_2.Name = "_Command4_2"
        Me._Command4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_2.Size = New System.Drawing.Size(45, 17)
        Me._Command4_2.TabIndex = 27
        Me._Command4_2.Tag = CType(2, Object)
        Me._Command4_2.Text = "前へ"
        Me.ToolTip1.SetToolTip(Me._Command4_2, "前の授業を探します")
        Me._Command4_2.UseVisualStyleBackColor = False
        '
        '_Command4_1
        '
        Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_1.Enabled = False
        Me._Command4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_1.Location = New System.Drawing.Point(2, 19)
        Me._Command4_1.Name = "_Command4_1"
        Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_1.Size = New System.Drawing.Size(45, 17)
        Me._Command4_1.TabIndex = 26
        Me._Command4_1.Tag = CType(1, Object)
        Me._Command4_1.Text = "次へ"
        Me.ToolTip1.SetToolTip(Me._Command4_1, "次の授業を探します")
        Me._Command4_1.UseVisualStyleBackColor = False
        '
        '_Command4_0
        '
        Me._Command4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_0.Location = New System.Drawing.Point(2, 2)
        Me._Command4_0.Name = "_Command4_0"
        Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_0.Size = New System.Drawing.Size(90, 17)
        Me._Command4_0.TabIndex = 25
        Me._Command4_0.Tag = CType(0, Object)
        Me._Command4_0.Text = "先生サーチ"
        Me.ToolTip1.SetToolTip(Me._Command4_0, "指定した先生の授業を探します")
        Me._Command4_0.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._lblC_1)
        Me.Frame2.Controls.Add(Me._lblK_0)
        Me.Frame2.Controls.Add(Me._lblK_1)
        Me.Frame2.Controls.Add(Me._lblT_0)
        Me.Frame2.Controls.Add(Me._lblC_0)
        Me.Frame2.Controls.Add(Me._lblT_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(102, 2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(200, 73)
        Me.Frame2.TabIndex = 29
        Me.Frame2.TabStop = False
        '
        '_lblC_1
        '
        Me._lblC_1.BackColor = System.Drawing.Color.Transparent
        Me._lblC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC_1.Location = New System.Drawing.Point(111, 32)
        Me._lblC_1.Name = "_lblC_1"
        Me._lblC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC_1.Size = New System.Drawing.Size(85, 12)
        Me._lblC_1.TabIndex = 30
        Me._lblC_1.Tag = CType(1, Object)
        Me._lblC_1.Text = "0/0"
        Me._lblC_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblK_0
        '
        Me._lblK_0.BackColor = System.Drawing.Color.Transparent
        Me._lblK_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_0.Location = New System.Drawing.Point(9, 56)
        Me._lblK_0.Name = "_lblK_0"
        Me._lblK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_0.Size = New System.Drawing.Size(135, 12)
        Me._lblK_0.TabIndex = 35
        Me._lblK_0.Tag = CType(0, Object)
        Me._lblK_0.Text = "授業登録数"
        '
        '_lblK_1
        '
        Me._lblK_1.BackColor = System.Drawing.Color.Transparent
        Me._lblK_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblK_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblK_1.Location = New System.Drawing.Point(125, 56)
        Me._lblK_1.Name = "_lblK_1"
        Me._lblK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblK_1.Size = New System.Drawing.Size(67, 12)
        Me._lblK_1.TabIndex = 34
        Me._lblK_1.Tag = CType(1, Object)
        Me._lblK_1.Text = "0"
        Me._lblK_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblT_1
        '
        Me._lblT_1.BackColor = System.Drawing.Color.Transparent
        Me._lblT_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblT_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblT_1.Location = New System.Drawing.Point(111, 16)
        Me._lblT_1.Name = "_lblT_1"
        Me._lblT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblT_1.Size = New System.Drawing.Size(85, 12)
        Me._lblT_1.TabIndex = 31
        Me._lblT_1.Tag = CType(1, Object)
        Me._lblT_1.Text = "0/0"
        Me._lblT_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(485, 26)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(90, 20)
        Me.Command9.TabIndex = 23
        Me.Command9.Text = "一手戻しUndo"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(485, 4)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(90, 20)
        Me.Command6.TabIndex = 20
        Me.Command6.Text = "一手戻し"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Command3_4)
        Me.Frame1.Controls.Add(Me._Command3_1)
        Me.Frame1.Controls.Add(Me._Command3_3)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(102, 102)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(197, 33)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "並べ替え"
        '
        'TextName
        '
        Me.TextName.AcceptsReturn = True
        Me.TextName.BackColor = System.Drawing.SystemColors.Window
        Me.TextName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextName.Location = New System.Drawing.Point(151, 33)
        Me.TextName.MaxLength = 0
        Me.TextName.Name = "TextName"
        Me.TextName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextName.Size = New System.Drawing.Size(72, 19)
        Me.TextName.TabIndex = 9
        Me.TextName.Visible = False
        '
        'ComboN
        '
        Me.ComboN.BackColor = System.Drawing.SystemColors.Window
        Me.ComboN.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN.Location = New System.Drawing.Point(417, 33)
        Me.ComboN.Name = "ComboN"
        Me.ComboN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN.Size = New System.Drawing.Size(54, 20)
        Me.ComboN.TabIndex = 8
        Me.ComboN.Visible = False
        '
        'comboT
        '
        Me.comboT.BackColor = System.Drawing.SystemColors.Window
        Me.comboT.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboT.Location = New System.Drawing.Point(151, 97)
        Me.comboT.Name = "comboT"
        Me.comboT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboT.Size = New System.Drawing.Size(107, 20)
        Me.comboT.TabIndex = 6
        Me.comboT.Visible = False
        '
        'comboR
        '
        Me.comboR.BackColor = System.Drawing.SystemColors.Window
        Me.comboR.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboR.Location = New System.Drawing.Point(151, 65)
        Me.comboR.Name = "comboR"
        Me.comboR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboR.Size = New System.Drawing.Size(99, 20)
        Me.comboR.TabIndex = 5
        Me.comboR.Visible = False
        '
        'comboL
        '
        Me.comboL.BackColor = System.Drawing.SystemColors.Window
        Me.comboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboL.Location = New System.Drawing.Point(151, 81)
        Me.comboL.Name = "comboL"
        Me.comboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboL.Size = New System.Drawing.Size(111, 20)
        Me.comboL.TabIndex = 4
        Me.comboL.Visible = False
        '
        'comboC
        '
        Me.comboC.BackColor = System.Drawing.SystemColors.Window
        Me.comboC.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboC.Location = New System.Drawing.Point(151, 49)
        Me.comboC.Name = "comboC"
        Me.comboC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboC.Size = New System.Drawing.Size(99, 20)
        Me.comboC.TabIndex = 3
        Me.comboC.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(310, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(163, 8)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "確定授業設定ウインドウ"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Command11)
        Me.Panel1.Controls.Add(Me._Command4_2)
        Me.Panel1.Controls.Add(Me._Command4_1)
        Me.Panel1.Controls.Add(Me._Command4_0)
        Me.Panel1.Location = New System.Drawing.Point(2, 70)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(97, 65)
        Me.Panel1.TabIndex = 30
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(587, 407)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.Frame2)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Command7)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Command8)
        Me.Panel2.Controls.Add(Me.Command1)
        Me.Panel2.Controls.Add(Me.Command6)
        Me.Panel2.Controls.Add(Me.PicY)
        Me.Panel2.Controls.Add(Me.Command9)
        Me.Panel2.Controls.Add(Me.Command2)
        Me.Panel2.Controls.Add(Me.Command5)
        Me.Panel2.Controls.Add(Me.PicJ)
        Me.Panel2.Controls.Add(Me.Command10)
        Me.Panel2.Controls.Add(Me.Picture1)
        Me.Panel2.Controls.Add(Me.Frame1)
        Me.Panel2.Controls.Add(Me.Command12)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(581, 142)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TextName)
        Me.Panel3.Controls.Add(Me.Picture3)
        Me.Panel3.Controls.Add(Me.comboC)
        Me.Panel3.Controls.Add(Me.ComboN)
        Me.Panel3.Controls.Add(Me.comboR)
        Me.Panel3.Controls.Add(Me.comboL)
        Me.Panel3.Controls.Add(Me.comboT)
        Me.Panel3.Controls.Add(Me.grdJyu)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 151)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(581, 253)
        Me.Panel3.TabIndex = 1
        '
        'grdJyu
        '
        Me.grdJyu.AllowUserToAddRows = False
        Me.grdJyu.AllowUserToDeleteRows = False
        Me.grdJyu.AllowUserToResizeRows = False
        Me.grdJyu.CausesValidation = False
        Me.grdJyu.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.grdJyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdJyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.JyuNum, Me.JyuID, Me.JyuTeaName, Me.JyuLesName, Me.JyuClaName, Me.JyuRomName, Me.JyuTanISu, Me.TanIValues１, Me.TanIValues2, Me.TanIValues3, Me.TanIValues4, Me.TanIValues5, Me.TanIValues6, Me.TanIValues7, Me.TanIValues8, Me.TanIValues9, Me.TanIValues10, Me.TanIValues11, Me.TanIValues12, Me.TanIValues13, Me.TanIValues14, Me.TanIValues15, Me.TanIValues16, Me.TanIValues17, Me.TanIValues18, Me.TanIValues19, Me.TanIValues20, Me.TanIValues21, Me.TanIValues22, Me.TanIValues23, Me.TanIValues24, Me.TanIValues25, Me.TanIValues26, Me.TanIValues27, Me.TanIValues28, Me.TanIValues29, Me.TanIValues30, Me.TanIValues31, Me.TanIValues32})
        Me.grdJyu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdJyu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdJyu.IsReadOnly = False
        Me.grdJyu.Location = New System.Drawing.Point(0, 0)
        Me.grdJyu.Name = "grdJyu"
        Me.grdJyu.Pasting = False
        Me.grdJyu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdJyu.RowHeadersVisible = False
        Me.grdJyu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdJyu.RowTemplate.Height = 21
        Me.grdJyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdJyu.ShowCellErrors = False
        Me.grdJyu.ShowRowErrors = False
        Me.grdJyu.Size = New System.Drawing.Size(581, 253)
        Me.grdJyu.StartingIndex = 0
        Me.grdJyu.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")
        '
        'JyuNum
        '
        Me.JyuNum.Frozen = True
        Me.JyuNum.HeaderText = "Number"
        Me.JyuNum.Name = "JyuNum"
        Me.JyuNum.ReadOnly = True
        Me.JyuNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuNum.Visible = False
        Me.JyuNum.Width = 5
        '
        'JyuID
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.DefaultCellStyle = DataGridViewCellStyle2
        Me.JyuID.FillWeight = 414.5453!
        Me.JyuID.HeaderText = "授業ID"
        Me.JyuID.Name = "JyuID"
        Me.JyuID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuID.Width = 66
        '
        'JyuTeaName
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.DefaultCellStyle = DataGridViewCellStyle3
        Me.JyuTeaName.FillWeight = 308.5746!
        Me.JyuTeaName.HeaderText = "先生"
        Me.JyuTeaName.Name = "JyuTeaName"
        Me.JyuTeaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTeaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTeaName.Width = 72
        '
        'JyuLesName
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.DefaultCellStyle = DataGridViewCellStyle4
        Me.JyuLesName.FillWeight = 281.3283!
        Me.JyuLesName.HeaderText = "科目"
        Me.JyuLesName.Name = "JyuLesName"
        Me.JyuLesName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuLesName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuLesName.Width = 72
        '
        'JyuClaName
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.DefaultCellStyle = DataGridViewCellStyle5
        Me.JyuClaName.FillWeight = 262.9731!
        Me.JyuClaName.HeaderText = "クラス"
        Me.JyuClaName.Name = "JyuClaName"
        Me.JyuClaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuClaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuClaName.Width = 60
        '
        'JyuRomName
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.DefaultCellStyle = DataGridViewCellStyle6
        Me.JyuRomName.FillWeight = 233.4584!
        Me.JyuRomName.HeaderText = "教室"
        Me.JyuRomName.Name = "JyuRomName"
        Me.JyuRomName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuRomName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuRomName.Width = 60
        '
        'JyuTanISu
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.DefaultCellStyle = DataGridViewCellStyle7
        Me.JyuTanISu.FillWeight = 260.9752!
        Me.JyuTanISu.HeaderText = "単位数"
        Me.JyuTanISu.Name = "JyuTanISu"
        Me.JyuTanISu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.JyuTanISu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.JyuTanISu.Width = 50
        '
        'TanIValues１
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues１.DefaultCellStyle = DataGridViewCellStyle8
        Me.TanIValues１.FillWeight = 125.9558!
        Me.TanIValues１.HeaderText = "1"
        Me.TanIValues１.Name = "TanIValues１"
        Me.TanIValues１.ReadOnly = True
        Me.TanIValues１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues１.Width = 18
        '
        'TanIValues2
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues2.DefaultCellStyle = DataGridViewCellStyle9
        Me.TanIValues2.FillWeight = 118.9038!
        Me.TanIValues2.HeaderText = "2"
        Me.TanIValues2.Name = "TanIValues2"
        Me.TanIValues2.ReadOnly = True
        Me.TanIValues2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues2.Width = 18
        '
        'TanIValues3
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues3.DefaultCellStyle = DataGridViewCellStyle10
        Me.TanIValues3.FillWeight = 112.2765!
        Me.TanIValues3.HeaderText = "3"
        Me.TanIValues3.Name = "TanIValues3"
        Me.TanIValues3.ReadOnly = True
        Me.TanIValues3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues3.Width = 18
        '
        'TanIValues4
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues4.DefaultCellStyle = DataGridViewCellStyle11
        Me.TanIValues4.FillWeight = 106.0484!
        Me.TanIValues4.HeaderText = "4"
        Me.TanIValues4.Name = "TanIValues4"
        Me.TanIValues4.ReadOnly = True
        Me.TanIValues4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues4.Width = 18
        '
        'TanIValues5
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues5.DefaultCellStyle = DataGridViewCellStyle12
        Me.TanIValues5.FillWeight = 100.1953!
        Me.TanIValues5.HeaderText = "5"
        Me.TanIValues5.Name = "TanIValues5"
        Me.TanIValues5.ReadOnly = True
        Me.TanIValues5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues5.Width = 18
        '
        'TanIValues6
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues6.DefaultCellStyle = DataGridViewCellStyle13
        Me.TanIValues6.FillWeight = 94.69484!
        Me.TanIValues6.HeaderText = "6"
        Me.TanIValues6.Name = "TanIValues6"
        Me.TanIValues6.ReadOnly = True
        Me.TanIValues6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues6.Width = 18
        '
        'TanIValues7
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues7.DefaultCellStyle = DataGridViewCellStyle14
        Me.TanIValues7.FillWeight = 89.5256!
        Me.TanIValues7.HeaderText = "7"
        Me.TanIValues7.Name = "TanIValues7"
        Me.TanIValues7.ReadOnly = True
        Me.TanIValues7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues7.Width = 18
        '
        'TanIValues8
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues8.DefaultCellStyle = DataGridViewCellStyle15
        Me.TanIValues8.FillWeight = 84.66769!
        Me.TanIValues8.HeaderText = "8"
        Me.TanIValues8.Name = "TanIValues8"
        Me.TanIValues8.ReadOnly = True
        Me.TanIValues8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues8.Width = 18
        '
        'TanIValues9
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues9.DefaultCellStyle = DataGridViewCellStyle16
        Me.TanIValues9.FillWeight = 80.10238!
        Me.TanIValues9.HeaderText = "9"
        Me.TanIValues9.Name = "TanIValues9"
        Me.TanIValues9.ReadOnly = True
        Me.TanIValues9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues9.Width = 18
        '
        'TanIValues10
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues10.DefaultCellStyle = DataGridViewCellStyle17
        Me.TanIValues10.FillWeight = 88.68574!
        Me.TanIValues10.HeaderText = "10"
        Me.TanIValues10.Name = "TanIValues10"
        Me.TanIValues10.ReadOnly = True
        Me.TanIValues10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues10.Width = 18
        '
        'TanIValues11
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues11.DefaultCellStyle = DataGridViewCellStyle18
        Me.TanIValues11.FillWeight = 83.06207!
        Me.TanIValues11.HeaderText = "11"
        Me.TanIValues11.Name = "TanIValues11"
        Me.TanIValues11.ReadOnly = True
        Me.TanIValues11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues11.Width = 18
        '
        'TanIValues12
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues12.DefaultCellStyle = DataGridViewCellStyle19
        Me.TanIValues12.FillWeight = 77.83465!
        Me.TanIValues12.HeaderText = "12"
        Me.TanIValues12.Name = "TanIValues12"
        Me.TanIValues12.ReadOnly = True
        Me.TanIValues12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues12.Width = 18
        '
        'TanIValues13
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues13.DefaultCellStyle = DataGridViewCellStyle20
        Me.TanIValues13.FillWeight = 72.97549!
        Me.TanIValues13.HeaderText = "13"
        Me.TanIValues13.Name = "TanIValues13"
        Me.TanIValues13.ReadOnly = True
        Me.TanIValues13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues13.Width = 18
        '
        'TanIValues14
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues14.DefaultCellStyle = DataGridViewCellStyle21
        Me.TanIValues14.FillWeight = 68.45869!
        Me.TanIValues14.HeaderText = "14"
        Me.TanIValues14.Name = "TanIValues14"
        Me.TanIValues14.ReadOnly = True
        Me.TanIValues14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues14.Width = 18
        '
        'TanIValues15
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TanIValues15.DefaultCellStyle = DataGridViewCellStyle22
        Me.TanIValues15.FillWeight = 64.26011!
        Me.TanIValues15.HeaderText = "15"
        Me.TanIValues15.Name = "TanIValues15"
        Me.TanIValues15.ReadOnly = True
        Me.TanIValues15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues15.Width = 18
        '
        'TanIValues16
        '
        Me.TanIValues16.FillWeight = 60.35735!
        Me.TanIValues16.HeaderText = "16"
        Me.TanIValues16.Name = "TanIValues16"
        Me.TanIValues16.ReadOnly = True
        Me.TanIValues16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues16.Width = 18
        '
        'TanIValues17
        '
        Me.TanIValues17.FillWeight = 56.72955!
        Me.TanIValues17.HeaderText = "17"
        Me.TanIValues17.Name = "TanIValues17"
        Me.TanIValues17.ReadOnly = True
        Me.TanIValues17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues17.Width = 18
        '
        'TanIValues18
        '
        Me.TanIValues18.FillWeight = 53.35735!
        Me.TanIValues18.HeaderText = "18"
        Me.TanIValues18.Name = "TanIValues18"
        Me.TanIValues18.ReadOnly = True
        Me.TanIValues18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues18.Width = 18
        '
        'TanIValues19
        '
        Me.TanIValues19.FillWeight = 50.22274!
        Me.TanIValues19.HeaderText = "19"
        Me.TanIValues19.Name = "TanIValues19"
        Me.TanIValues19.ReadOnly = True
        Me.TanIValues19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues19.Width = 18
        '
        'TanIValues20
        '
        Me.TanIValues20.FillWeight = 47.30896!
        Me.TanIValues20.HeaderText = "20"
        Me.TanIValues20.Name = "TanIValues20"
        Me.TanIValues20.ReadOnly = True
        Me.TanIValues20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues20.Width = 18
        '
        'TanIValues21
        '
        Me.TanIValues21.FillWeight = 44.6005!
        Me.TanIValues21.HeaderText = "21"
        Me.TanIValues21.Name = "TanIValues21"
        Me.TanIValues21.ReadOnly = True
        Me.TanIValues21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues21.Width = 18
        '
        'TanIValues22
        '
        Me.TanIValues22.FillWeight = 42.08285!
        Me.TanIValues22.HeaderText = "22"
        Me.TanIValues22.Name = "TanIValues22"
        Me.TanIValues22.ReadOnly = True
        Me.TanIValues22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues22.Width = 18
        '
        'TanIValues23
        '
        Me.TanIValues23.FillWeight = 39.74257!
        Me.TanIValues23.HeaderText = "23"
        Me.TanIValues23.Name = "TanIValues23"
        Me.TanIValues23.ReadOnly = True
        Me.TanIValues23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues23.Width = 18
        '
        'TanIValues24
        '
        Me.TanIValues24.FillWeight = 37.56718!
        Me.TanIValues24.HeaderText = "24"
        Me.TanIValues24.Name = "TanIValues24"
        Me.TanIValues24.ReadOnly = True
        Me.TanIValues24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues24.Width = 18
        '
        'TanIValues25
        '
        Me.TanIValues25.FillWeight = 35.54506!
        Me.TanIValues25.HeaderText = "25"
        Me.TanIValues25.Name = "TanIValues25"
        Me.TanIValues25.ReadOnly = True
        Me.TanIValues25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues25.Width = 18
        '
        'TanIValues26
        '
        Me.TanIValues26.FillWeight = 33.6654!
        Me.TanIValues26.HeaderText = "26"
        Me.TanIValues26.Name = "TanIValues26"
        Me.TanIValues26.ReadOnly = True
        Me.TanIValues26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues26.Width = 18
        '
        'TanIValues27
        '
        Me.TanIValues27.FillWeight = 31.91817!
        Me.TanIValues27.HeaderText = "27"
        Me.TanIValues27.Name = "TanIValues27"
        Me.TanIValues27.ReadOnly = True
        Me.TanIValues27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues27.Width = 18
        '
        'TanIValues28
        '
        Me.TanIValues28.FillWeight = 30.29406!
        Me.TanIValues28.HeaderText = "28"
        Me.TanIValues28.Name = "TanIValues28"
        Me.TanIValues28.ReadOnly = True
        Me.TanIValues28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues28.Width = 18
        '
        'TanIValues29
        '
        Me.TanIValues29.FillWeight = 28.78434!
        Me.TanIValues29.HeaderText = "29"
        Me.TanIValues29.Name = "TanIValues29"
        Me.TanIValues29.ReadOnly = True
        Me.TanIValues29.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues29.Width = 18
        '
        'TanIValues30
        '
        Me.TanIValues30.FillWeight = 27.38102!
        Me.TanIValues30.HeaderText = "30"
        Me.TanIValues30.Name = "TanIValues30"
        Me.TanIValues30.ReadOnly = True
        Me.TanIValues30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues30.Width = 18
        '
        'TanIValues31
        '
        Me.TanIValues31.FillWeight = 26.07655!
        Me.TanIValues31.HeaderText = "31"
        Me.TanIValues31.Name = "TanIValues31"
        Me.TanIValues31.ReadOnly = True
        Me.TanIValues31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues31.Width = 18
        '
        'TanIValues32
        '
        Me.TanIValues32.FillWeight = 24.864!
        Me.TanIValues32.HeaderText = "32"
        Me.TanIValues32.Name = "TanIValues32"
        Me.TanIValues32.ReadOnly = True
        Me.TanIValues32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.TanIValues32.Width = 18
        '
        'frmJyugyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(587, 407)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmJyugyo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "授業の設定"
        CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
