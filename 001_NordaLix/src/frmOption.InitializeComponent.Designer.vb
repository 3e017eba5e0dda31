Partial Friend Class frmOption
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOption))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckNoTndm = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOSEN = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOJS = New System.Windows.Forms.CheckBox()
        Me.CheckABC = New System.Windows.Forms.CheckBox()
        Me.CommandABC = New System.Windows.Forms.Button()
        Me.CheckNIDO = New System.Windows.Forms.CheckBox()
        Me.CheckSMASK = New System.Windows.Forms.CheckBox()
        Me.CheckMASKT = New System.Windows.Forms.CheckBox()
        Me.CommandMASKT = New System.Windows.Forms.Button()
        Me.CheckMASK = New System.Windows.Forms.CheckBox()
        Me.CommandMASK = New System.Windows.Forms.Button()
        Me.CheckCLREN = New System.Windows.Forms.CheckBox()
        Me.CheckRENBRK = New System.Windows.Forms.CheckBox()
        Me.CheckJIKAN = New System.Windows.Forms.CheckBox()
        Me.CheckREN = New System.Windows.Forms.CheckBox()
        Me.CheckGOZEN = New System.Windows.Forms.CheckBox()
        Me.CheckNARABI = New System.Windows.Forms.CheckBox()
        Me.Check1JKin = New System.Windows.Forms.CheckBox()
        Me.Check1Jikan = New System.Windows.Forms.CheckBox()
        Me.CheckNIDOBI = New System.Windows.Forms.CheckBox()
        Me.CheckObi = New System.Windows.Forms.CheckBox()
        Me.CheckTryLIMIT = New System.Windows.Forms.CheckBox()
        Me.CheckOSIDASIRoom = New System.Windows.Forms.CheckBox()
        Me.CheckChoukou = New System.Windows.Forms.CheckBox()
        Me.CheckTEIAN = New System.Windows.Forms.CheckBox()
        Me.CheckOSIDASI = New System.Windows.Forms.CheckBox()
        Me._Option1_18 = New System.Windows.Forms.RadioButton()
        Me._Option1_10 = New System.Windows.Forms.RadioButton()
        Me._Option1_6 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.grdABC = New NordaLix.DBDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboL = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Picture5 = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Picture3_1 = New System.Windows.Forms.Panel()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.Command3 = New System.Windows.Forms.Button()
        Me._Picture3_0 = New System.Windows.Forms.Panel()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Text1JKN = New System.Windows.Forms.TextBox()
        Me.TextDAY = New System.Windows.Forms.TextBox()
        Me.TextRen = New System.Windows.Forms.TextBox()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.TextObi = New System.Windows.Forms.TextBox()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.TextTRY = New System.Windows.Forms.TextBox()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me._Option2_4 = New System.Windows.Forms.RadioButton()
        Me._Option2_3 = New System.Windows.Forms.RadioButton()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me.Picture2.SuspendLayout()
        CType(Me.grdABC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture5.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me._Picture3_1.SuspendLayout()
        Me._Picture3_0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckNoTndm
        '
        Me.CheckNoTndm.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNoTndm.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNoTndm.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNoTndm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNoTndm.Location = New System.Drawing.Point(12, 132)
        Me.CheckNoTndm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNoTndm.Name = "CheckNoTndm"
        Me.CheckNoTndm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNoTndm.Size = New System.Drawing.Size(266, 22)
        Me.CheckNoTndm.TabIndex = 69
        Me.CheckNoTndm.Text = "同じ教科の科目を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckNoTndm, "同じ教科の科目が２つ連続にならないように制限します")
        Me.CheckNoTndm.UseVisualStyleBackColor = False
        '
        'CheckNIDOSEN
        '
        Me.CheckNIDOSEN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOSEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOSEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOSEN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDOSEN.Location = New System.Drawing.Point(36, 74)
        Me.CheckNIDOSEN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNIDOSEN.Name = "CheckNIDOSEN"
        Me.CheckNIDOSEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOSEN.Size = New System.Drawing.Size(398, 22)
        Me.CheckNIDOSEN.TabIndex = 29
        Me.CheckNIDOSEN.Text = "同じ科目でも別の選択授業であれば別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOSEN, "クラスからみて別の選択授業は別の授業として同じ日に配置できるようにします")
        Me.CheckNIDOSEN.UseVisualStyleBackColor = False
        '
        'CheckNIDOJS
        '
        Me.CheckNIDOJS.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOJS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOJS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOJS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDOJS.Location = New System.Drawing.Point(36, 50)
        Me.CheckNIDOJS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNIDOJS.Name = "CheckNIDOJS"
        Me.CheckNIDOJS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOJS.Size = New System.Drawing.Size(422, 22)
        Me.CheckNIDOJS.TabIndex = 28
        Me.CheckNIDOJS.Text = "同じ科目でも授業と選択授業の科目を別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOJS, "クラスからみて授業と選択授業を同じ科目であっても同じ日に配置できるようにします")
        Me.CheckNIDOJS.UseVisualStyleBackColor = False
        '
        'CheckABC
        '
        Me.CheckABC.BackColor = System.Drawing.SystemColors.Control
        Me.CheckABC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckABC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckABC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckABC.Location = New System.Drawing.Point(12, 104)
        Me.CheckABC.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckABC.Name = "CheckABC"
        Me.CheckABC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckABC.Size = New System.Drawing.Size(278, 22)
        Me.CheckABC.TabIndex = 27
        Me.CheckABC.Text = "同じ日に授業できない科目がある"
        Me.ToolTip1.SetToolTip(Me.CheckABC, "指定のＡＢ２科目あるいはＡＢＣ３科目の授業がクラスからみて同じ日に配置されないようになります")
        Me.CheckABC.UseVisualStyleBackColor = False
        '
        'CommandABC
        '
        Me.CommandABC.BackColor = System.Drawing.SystemColors.Control
        Me.CommandABC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandABC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandABC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandABC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandABC.Location = New System.Drawing.Point(288, 104)
        Me.CommandABC.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CommandABC.Name = "CommandABC"
        Me.CommandABC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandABC.Size = New System.Drawing.Size(158, 26)
        Me.CommandABC.TabIndex = 26
        Me.CommandABC.Text = "科目の組合せ設定"
        Me.ToolTip1.SetToolTip(Me.CommandABC, "ＡＢＣ科目の設定モードになります")
        Me.CommandABC.UseVisualStyleBackColor = False
        '
        'CheckNIDO
        '
        Me.CheckNIDO.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDO.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNIDO.Location = New System.Drawing.Point(12, 24)
        Me.CheckNIDO.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNIDO.Name = "CheckNIDO"
        Me.CheckNIDO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDO.Size = New System.Drawing.Size(302, 22)
        Me.CheckNIDO.TabIndex = 25
        Me.CheckNIDO.Text = "同じ科目を一日に二度授業しない"
        Me.ToolTip1.SetToolTip(Me.CheckNIDO, "クラスからみて１日同じ科目の授業を一度だけに制限しますす")
        Me.CheckNIDO.UseVisualStyleBackColor = False
        '
        'CheckSMASK
        '
        Me.CheckSMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSMASK.Location = New System.Drawing.Point(12, 78)
        Me.CheckSMASK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckSMASK.Name = "CheckSMASK"
        Me.CheckSMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSMASK.Size = New System.Drawing.Size(278, 22)
        Me.CheckSMASK.TabIndex = 48
        Me.CheckSMASK.Text = "マスクを作成時も使用する"
        Me.ToolTip1.SetToolTip(Me.CheckSMASK, "マスク（処理対象外にする）を自動作成でも有効にします")
        Me.CheckSMASK.UseVisualStyleBackColor = False
        '
        'CheckMASKT
        '
        Me.CheckMASKT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASKT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASKT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMASKT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASKT.Location = New System.Drawing.Point(12, 52)
        Me.CheckMASKT.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckMASKT.Name = "CheckMASKT"
        Me.CheckMASKT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASKT.Size = New System.Drawing.Size(242, 22)
        Me.CheckMASKT.TabIndex = 47
        Me.CheckMASKT.Text = "先生マスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASKT, "先生単位でマスクを指定します。マスクした先生は提案から除外されます")
        Me.CheckMASKT.UseVisualStyleBackColor = False
        '
        'CommandMASKT
        '
        Me.CommandMASKT.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASKT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASKT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASKT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASKT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASKT.Location = New System.Drawing.Point(264, 48)
        Me.CommandMASKT.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CommandMASKT.Name = "CommandMASKT"
        Me.CommandMASKT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASKT.Size = New System.Drawing.Size(158, 26)
        Me.CommandMASKT.TabIndex = 46
        Me.CommandMASKT.Text = "先生マスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASKT, "先生にチェックをつけてマスクする先生を設定します")
        Me.CommandMASKT.UseVisualStyleBackColor = False
        '
        'CheckMASK
        '
        Me.CheckMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMASK.Location = New System.Drawing.Point(12, 24)
        Me.CheckMASK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckMASK.Name = "CheckMASK"
        Me.CheckMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMASK.Size = New System.Drawing.Size(242, 22)
        Me.CheckMASK.TabIndex = 45
        Me.CheckMASK.Text = "提案マスクを使用する"
        Me.ToolTip1.SetToolTip(Me.CheckMASK, "時限単位でマスクを指定します。マスクした時限は提案から除外されます")
        Me.CheckMASK.UseVisualStyleBackColor = False
        '
        'CommandMASK
        '
        Me.CommandMASK.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMASK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMASK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CommandMASK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommandMASK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMASK.Location = New System.Drawing.Point(264, 20)
        Me.CommandMASK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CommandMASK.Name = "CommandMASK"
        Me.CommandMASK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMASK.Size = New System.Drawing.Size(158, 26)
        Me.CommandMASK.TabIndex = 44
        Me.CommandMASK.Text = "提案マスクの設定"
        Me.ToolTip1.SetToolTip(Me.CommandMASK, "マスクする時間にチェックをつけてマスクを設定します")
        Me.CommandMASK.UseVisualStyleBackColor = False
        '
        'CheckCLREN
        '
        Me.CheckCLREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckCLREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckCLREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckCLREN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckCLREN.Location = New System.Drawing.Point(12, 178)
        Me.CheckCLREN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckCLREN.Name = "CheckCLREN"
        Me.CheckCLREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckCLREN.Size = New System.Drawing.Size(458, 22)
        Me.CheckCLREN.TabIndex = 63
        Me.CheckCLREN.Text = "同じクラスの授業を連続させない"
        Me.ToolTip1.SetToolTip(Me.CheckCLREN, "同じクラスの授業が連続しないように制限します")
        Me.CheckCLREN.UseVisualStyleBackColor = False
        '
        'CheckRENBRK
        '
        Me.CheckRENBRK.BackColor = System.Drawing.SystemColors.Control
        Me.CheckRENBRK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckRENBRK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckRENBRK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckRENBRK.Location = New System.Drawing.Point(36, 78)
        Me.CheckRENBRK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckRENBRK.Name = "CheckRENBRK"
        Me.CheckRENBRK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckRENBRK.Size = New System.Drawing.Size(338, 22)
        Me.CheckRENBRK.TabIndex = 38
        Me.CheckRENBRK.Text = "連続のカウントは昼休みで区切る"
        Me.ToolTip1.SetToolTip(Me.CheckRENBRK, "授業の連続カウントを昼休みで区切ります")
        Me.CheckRENBRK.UseVisualStyleBackColor = False
        '
        'CheckJIKAN
        '
        Me.CheckJIKAN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckJIKAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckJIKAN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckJIKAN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckJIKAN.Location = New System.Drawing.Point(12, 26)
        Me.CheckJIKAN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckJIKAN.Name = "CheckJIKAN"
        Me.CheckJIKAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckJIKAN.Size = New System.Drawing.Size(254, 24)
        Me.CheckJIKAN.TabIndex = 37
        Me.CheckJIKAN.Text = "一日の授業時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckJIKAN, "先生の１日あたりの授業時間数を制限します")
        Me.CheckJIKAN.UseVisualStyleBackColor = False
        '
        'CheckREN
        '
        Me.CheckREN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckREN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckREN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckREN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckREN.Location = New System.Drawing.Point(12, 54)
        Me.CheckREN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckREN.Name = "CheckREN"
        Me.CheckREN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckREN.Size = New System.Drawing.Size(242, 22)
        Me.CheckREN.TabIndex = 35
        Me.CheckREN.Text = "授業の連続を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckREN, "先生の授業の連続を制限します")
        Me.CheckREN.UseVisualStyleBackColor = False
        '
        'CheckGOZEN
        '
        Me.CheckGOZEN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckGOZEN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGOZEN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckGOZEN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckGOZEN.Location = New System.Drawing.Point(36, 152)
        Me.CheckGOZEN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckGOZEN.Name = "CheckGOZEN"
        Me.CheckGOZEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGOZEN.Size = New System.Drawing.Size(338, 22)
        Me.CheckGOZEN.TabIndex = 33
        Me.CheckGOZEN.Text = "午前中に空き時間を確保する"
        Me.ToolTip1.SetToolTip(Me.CheckGOZEN, "休憩不要の先生を除いて、午前中に１時間以上の空き時間を確保します")
        Me.CheckGOZEN.UseVisualStyleBackColor = False
        '
        'CheckNARABI
        '
        Me.CheckNARABI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNARABI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNARABI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNARABI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckNARABI.Location = New System.Drawing.Point(12, 202)
        Me.CheckNARABI.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNARABI.Name = "CheckNARABI"
        Me.CheckNARABI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNARABI.Size = New System.Drawing.Size(338, 22)
        Me.CheckNARABI.TabIndex = 32
        Me.CheckNARABI.Text = "なるべく同じ時限の横並びをさける"
        Me.ToolTip1.SetToolTip(Me.CheckNARABI, "なるべく同じ授業が同じ時限に横並びしないように配慮します")
        Me.CheckNARABI.UseVisualStyleBackColor = False
        '
        'Check1JKin
        '
        Me.Check1JKin.BackColor = System.Drawing.SystemColors.Control
        Me.Check1JKin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1JKin.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1JKin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Check1JKin.Location = New System.Drawing.Point(36, 128)
        Me.Check1JKin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Check1JKin.Name = "Check1JKin"
        Me.Check1JKin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1JKin.Size = New System.Drawing.Size(338, 22)
        Me.Check1JKin.TabIndex = 31
        Me.Check1JKin.Text = "先生禁制を空き時間とみなす"
        Me.ToolTip1.SetToolTip(Me.Check1JKin, "先生禁制も空き時間として処理します")
        Me.Check1JKin.UseVisualStyleBackColor = False
        '
        'Check1Jikan
        '
        Me.Check1Jikan.BackColor = System.Drawing.SystemColors.Control
        Me.Check1Jikan.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1Jikan.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1Jikan.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Check1Jikan.Location = New System.Drawing.Point(12, 104)
        Me.Check1Jikan.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Check1Jikan.Name = "Check1Jikan"
        Me.Check1Jikan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1Jikan.Size = New System.Drawing.Size(362, 22)
        Me.Check1Jikan.TabIndex = 40
        Me.Check1Jikan.Text = "どの先生も一日に最低　　　　　時間は空ける"
        Me.ToolTip1.SetToolTip(Me.Check1Jikan, "休憩不要の先生を除いて、どの日も指定時間の空き時間を確保します")
        Me.Check1Jikan.UseVisualStyleBackColor = False
        '
        'CheckNIDOBI
        '
        Me.CheckNIDOBI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckNIDOBI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNIDOBI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckNIDOBI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckNIDOBI.Location = New System.Drawing.Point(36, 44)
        Me.CheckNIDOBI.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckNIDOBI.Name = "CheckNIDOBI"
        Me.CheckNIDOBI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNIDOBI.Size = New System.Drawing.Size(422, 26)
        Me.CheckNIDOBI.TabIndex = 52
        Me.CheckNIDOBI.Text = "同じ科目でも授業と選択授業の科目を別の科目とする"
        Me.ToolTip1.SetToolTip(Me.CheckNIDOBI, "クラスからみて授業と選択授業を同じ科目であっても間隔を空けずに配置できるようにします")
        Me.CheckNIDOBI.UseVisualStyleBackColor = False
        '
        'CheckObi
        '
        Me.CheckObi.BackColor = System.Drawing.SystemColors.Control
        Me.CheckObi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckObi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckObi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckObi.Location = New System.Drawing.Point(12, 22)
        Me.CheckObi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckObi.Name = "CheckObi"
        Me.CheckObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckObi.Size = New System.Drawing.Size(242, 20)
        Me.CheckObi.TabIndex = 51
        Me.CheckObi.Text = "帯(スライド)時間割を設定する"
        Me.ToolTip1.SetToolTip(Me.CheckObi, "時間割を中学校でのスライド（サイクル）方式の帯時間割にします")
        Me.CheckObi.UseVisualStyleBackColor = False
        '
        'CheckTryLIMIT
        '
        Me.CheckTryLIMIT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTryLIMIT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTryLIMIT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTryLIMIT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTryLIMIT.Location = New System.Drawing.Point(12, 120)
        Me.CheckTryLIMIT.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckTryLIMIT.Name = "CheckTryLIMIT"
        Me.CheckTryLIMIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTryLIMIT.Size = New System.Drawing.Size(254, 22)
        Me.CheckTryLIMIT.TabIndex = 59
        Me.CheckTryLIMIT.Text = "提案作成の考慮時間を制限する"
        Me.ToolTip1.SetToolTip(Me.CheckTryLIMIT, "提案作成を行う時間の上限を指定します")
        Me.CheckTryLIMIT.UseVisualStyleBackColor = False
        '
        'CheckOSIDASIRoom
        '
        Me.CheckOSIDASIRoom.BackColor = System.Drawing.SystemColors.Control
        Me.CheckOSIDASIRoom.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckOSIDASIRoom.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOSIDASIRoom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckOSIDASIRoom.Location = New System.Drawing.Point(12, 38)
        Me.CheckOSIDASIRoom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckOSIDASIRoom.Name = "CheckOSIDASIRoom"
        Me.CheckOSIDASIRoom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckOSIDASIRoom.Size = New System.Drawing.Size(410, 22)
        Me.CheckOSIDASIRoom.TabIndex = 58
        Me.CheckOSIDASIRoom.Text = "移動提案で使用教室の授業を押し出してもよい"
        Me.ToolTip1.SetToolTip(Me.CheckOSIDASIRoom, "移動提案で使用する教室に配置済みの他の授業を押し出す提案も作成します")
        Me.CheckOSIDASIRoom.UseVisualStyleBackColor = False
        '
        'CheckChoukou
        '
        Me.CheckChoukou.BackColor = System.Drawing.SystemColors.Control
        Me.CheckChoukou.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckChoukou.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckChoukou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckChoukou.Location = New System.Drawing.Point(12, 94)
        Me.CheckChoukou.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckChoukou.Name = "CheckChoukou"
        Me.CheckChoukou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckChoukou.Size = New System.Drawing.Size(278, 22)
        Me.CheckChoukou.TabIndex = 57
        Me.CheckChoukou.Text = "提案作成の長考を許容する"
        Me.ToolTip1.SetToolTip(Me.CheckChoukou, "提案が見つかるまで時間をかけて提案作成を行います")
        Me.CheckChoukou.UseVisualStyleBackColor = False
        '
        'CheckTEIAN
        '
        Me.CheckTEIAN.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTEIAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTEIAN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTEIAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTEIAN.Location = New System.Drawing.Point(12, 68)
        Me.CheckTEIAN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckTEIAN.Name = "CheckTEIAN"
        Me.CheckTEIAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTEIAN.Size = New System.Drawing.Size(242, 22)
        Me.CheckTEIAN.TabIndex = 56
        Me.CheckTEIAN.Text = "複数提案の作成"
        Me.ToolTip1.SetToolTip(Me.CheckTEIAN, "より多くの提案を作成して少しの違いの提案も作成するようにします")
        Me.CheckTEIAN.UseVisualStyleBackColor = False
        '
        'CheckOSIDASI
        '
        Me.CheckOSIDASI.BackColor = System.Drawing.SystemColors.Control
        Me.CheckOSIDASI.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckOSIDASI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckOSIDASI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckOSIDASI.Location = New System.Drawing.Point(12, 12)
        Me.CheckOSIDASI.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckOSIDASI.Name = "CheckOSIDASI"
        Me.CheckOSIDASI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckOSIDASI.Size = New System.Drawing.Size(314, 22)
        Me.CheckOSIDASI.TabIndex = 55
        Me.CheckOSIDASI.Text = "他の選択授業を押し出さない"
        Me.ToolTip1.SetToolTip(Me.CheckOSIDASI, "移動提案などで他の選択授業を押し出す提案を作成しません")
        Me.CheckOSIDASI.UseVisualStyleBackColor = False
        '
        '_Option1_18
        '
        Me._Option1_18.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_18.Location = New System.Drawing.Point(366, 20)
        Me._Option1_18.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_18.Name = "_Option1_18"
        Me._Option1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_18.Size = New System.Drawing.Size(80, 18)
        Me._Option1_18.TabIndex = 19
        Me._Option1_18.Tag = 18
        Me._Option1_18.Text = "熟考"
        Me.ToolTip1.SetToolTip(Me._Option1_18, "深い読み優先で試行します。どうしても提案がほしいときだけ使用してください")
        Me._Option1_18.UseVisualStyleBackColor = False
        '
        '_Option1_10
        '
        Me._Option1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_10.Location = New System.Drawing.Point(236, 20)
        Me._Option1_10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_10.Name = "_Option1_10"
        Me._Option1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_10.Size = New System.Drawing.Size(122, 18)
        Me._Option1_10.TabIndex = 18
        Me._Option1_10.Tag = 10
        Me._Option1_10.Text = "深読み優先"
        Me.ToolTip1.SetToolTip(Me._Option1_10, "深い読み優先で試行します")
        Me._Option1_10.UseVisualStyleBackColor = False
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_6.Location = New System.Drawing.Point(140, 20)
        Me._Option1_6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(98, 18)
        Me._Option1_6.TabIndex = 17
        Me._Option1_6.Tag = 6
        Me._Option1_6.Text = "標準"
        Me.ToolTip1.SetToolTip(Me._Option1_6, "通常はこれを指定して下さい")
        Me._Option1_6.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(32, 20)
        Me._Option1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(110, 18)
        Me._Option1_2.TabIndex = 16
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "速度優先"
        Me.ToolTip1.SetToolTip(Me._Option1_2, "速度優先で試行します")
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(6, 4)
        Me.Command5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(210, 38)
        Me.Command5.TabIndex = 23
        Me.Command5.Text = "表示＆その他ｵﾌﾟｼｮﾝを開く"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Controls.Add(Me.ComboL)
        Me.Picture2.Controls.Add(Me.grdABC)
        Me.Picture2.Controls.Add(Me.Command2)
        Me.Picture2.Controls.Add(Me.Label7)
        Me.Picture2.Controls.Add(Me.Label6)
        Me.Picture2.Controls.Add(Me.Label5)
        Me.Picture2.Controls.Add(Me.Label4)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(648, 24)
        Me.Picture2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(456, 768)
        Me.Picture2.TabIndex = 10
        Me.Picture2.TabStop = True
        Me.Picture2.Visible = False
        '
        'grdABC
        '
        Me.grdABC.AllowUserToResizeColumns = False
        Me.grdABC.AllowUserToResizeRows = False
        Me.grdABC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdABC.ColumnHeadersVisible = False
        Me.grdABC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.grdABC.Location = New System.Drawing.Point(12, 60)
        Me.grdABC.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grdABC.Name = "grdABC"
        Me.grdABC.Pasting = False
        Me.grdABC.RowHeadersVisible = False
        Me.grdABC.RowTemplate.Height = 21
        Me.grdABC.Size = New System.Drawing.Size(434, 434)
        Me.grdABC.StartingIndex = 0
        Me.grdABC.TabIndex = 23
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'ComboL
        '
        Me.ComboL.BackColor = System.Drawing.SystemColors.Window
        Me.ComboL.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboL.Location = New System.Drawing.Point(60, 96)
        Me.ComboL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ComboL.Name = "ComboL"
        Me.ComboL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboL.Size = New System.Drawing.Size(108, 26)
        Me.ComboL.TabIndex = 8
        Me.ComboL.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(336, 12)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(110, 38)
        Me.Command2.TabIndex = 9
        Me.Command2.Text = "戻 る"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(24, 528)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(410, 50)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "[A科目][B科目][C科目]のセルをダブルクリックして、同じ日に配置しない科目を同じ行に登録しま" & _
    "す"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 708)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(410, 38)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Ｃ科目を空欄にするとＡＢの２科目のみ指定となります"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(24, 648)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(410, 50)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "[無効]のセルをダブルクリックすると設定を無効に、もう一度ダブルクリックで有効"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(24, 600)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(410, 26)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "[行削除]のセルをダブルクリックすると行削除"
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.SystemColors.Control
        Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture5.Controls.Add(Me.Picture1)
        Me.Picture5.Controls.Add(Me.Command4)
        Me.Picture5.Controls.Add(Me.Label3)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture5.Location = New System.Drawing.Point(576, 72)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(458, 472)
        Me.Picture5.TabIndex = 11
        Me.Picture5.TabStop = True
        Me.Picture5.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(24, 72)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(408, 288)
        Me.Picture1.TabIndex = 13
        Me.Picture1.TabStop = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(336, 12)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(110, 38)
        Me.Command4.TabIndex = 12
        Me.Command4.Text = "戻 る"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(24, 396)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(410, 74)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "クリックしてマスクを設定/解除できます。マスクされた時間は、ＡＩ手直しの候補から除外されます。"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(408, 4)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(88, 38)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option1_18)
        Me.Frame1.Controls.Add(Me._Option1_10)
        Me.Frame1.Controls.Add(Me._Option1_6)
        Me.Frame1.Controls.Add(Me._Option1_2)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 132)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(482, 48)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "試行方針"
        '
        '_Picture3_1
        '
        Me._Picture3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Picture3_1.Controls.Add(Me._Label1_1)
        Me._Picture3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_1.Location = New System.Drawing.Point(12, 776)
        Me._Picture3_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Picture3_1.Name = "_Picture3_1"
        Me._Picture3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_1.Size = New System.Drawing.Size(218, 32)
        Me._Picture3_1.TabIndex = 0
        Me._Picture3_1.TabStop = True
        Me._Picture3_1.Tag = 1
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(12, 8)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(160, 18)
        Me._Label1_1.TabIndex = 1
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "ＡＩ 手直しのオプション"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(220, 4)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(186, 38)
        Me.Command3.TabIndex = 16
        Me.Command3.Text = "ｽｸｰﾙパックｵﾌﾟｼｮﾝを開く"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command3.Visible = False
        '
        '_Picture3_0
        '
        Me._Picture3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture3_0.Controls.Add(Me._Label1_0)
        Me._Picture3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture3_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture3_0.Location = New System.Drawing.Point(12, 98)
        Me._Picture3_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Picture3_0.Name = "_Picture3_0"
        Me._Picture3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture3_0.Size = New System.Drawing.Size(254, 32)
        Me._Picture3_0.TabIndex = 18
        Me._Picture3_0.TabStop = True
        Me._Picture3_0.Tag = 0
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(16, 8)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(221, 18)
        Me._Label1_0.TabIndex = 19
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "作成・ＡＩ手直し共通オプション"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.CommandABC)
        Me.Frame2.Controls.Add(Me.CheckNoTndm)
        Me.Frame2.Controls.Add(Me.CheckNIDOSEN)
        Me.Frame2.Controls.Add(Me.CheckNIDOJS)
        Me.Frame2.Controls.Add(Me.CheckABC)
        Me.Frame2.Controls.Add(Me.CheckNIDO)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(12, 180)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(482, 162)
        Me.Frame2.TabIndex = 24
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "クラスの駒入れ条件"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.CheckSMASK)
        Me.Frame4.Controls.Add(Me.CheckMASKT)
        Me.Frame4.Controls.Add(Me.CommandMASKT)
        Me.Frame4.Controls.Add(Me.CheckMASK)
        Me.Frame4.Controls.Add(Me.CommandMASK)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 588)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(482, 104)
        Me.Frame4.TabIndex = 43
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "提案の除外"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.CheckCLREN)
        Me.Frame3.Controls.Add(Me.Text1JKN)
        Me.Frame3.Controls.Add(Me.CheckRENBRK)
        Me.Frame3.Controls.Add(Me.CheckJIKAN)
        Me.Frame3.Controls.Add(Me.TextDAY)
        Me.Frame3.Controls.Add(Me.CheckREN)
        Me.Frame3.Controls.Add(Me.TextRen)
        Me.Frame3.Controls.Add(Me.CheckGOZEN)
        Me.Frame3.Controls.Add(Me.CheckNARABI)
        Me.Frame3.Controls.Add(Me.Check1JKin)
        Me.Frame3.Controls.Add(Me.Check1Jikan)
        Me.Frame3.Controls.Add(Me._Label2_0)
        Me.Frame3.Controls.Add(Me._Label2_1)
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(12, 348)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(482, 234)
        Me.Frame3.TabIndex = 30
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "先生の駒入れ条件"
        '
        'Text1JKN
        '
        Me.Text1JKN.AcceptsReturn = True
        Me.Text1JKN.BackColor = System.Drawing.SystemColors.Window
        Me.Text1JKN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1JKN.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1JKN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1JKN.Location = New System.Drawing.Point(202, 100)
        Me.Text1JKN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Text1JKN.MaxLength = 0
        Me.Text1JKN.Name = "Text1JKN"
        Me.Text1JKN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1JKN.Size = New System.Drawing.Size(34, 23)
        Me.Text1JKN.TabIndex = 39
        Me.Text1JKN.Text = "1"
        '
        'TextDAY
        '
        Me.TextDAY.AcceptsReturn = True
        Me.TextDAY.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextDAY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAY.Location = New System.Drawing.Point(266, 24)
        Me.TextDAY.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextDAY.MaxLength = 0
        Me.TextDAY.Name = "TextDAY"
        Me.TextDAY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAY.Size = New System.Drawing.Size(60, 23)
        Me.TextDAY.TabIndex = 36
        Me.TextDAY.Text = "Text1"
        '
        'TextRen
        '
        Me.TextRen.AcceptsReturn = True
        Me.TextRen.BackColor = System.Drawing.SystemColors.Window
        Me.TextRen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRen.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextRen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRen.Location = New System.Drawing.Point(266, 50)
        Me.TextRen.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextRen.MaxLength = 0
        Me.TextRen.Name = "TextRen"
        Me.TextRen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRen.Size = New System.Drawing.Size(60, 23)
        Me.TextRen.TabIndex = 34
        Me.TextRen.Text = "Text1"
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Label2_0.Location = New System.Drawing.Point(330, 30)
        Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(68, 16)
        Me._Label2_0.TabIndex = 42
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "時間まで"
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Label2_1.Location = New System.Drawing.Point(330, 56)
        Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(68, 16)
        Me._Label2_1.TabIndex = 41
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "時間まで"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.CheckNIDOBI)
        Me.Frame5.Controls.Add(Me.CheckObi)
        Me.Frame5.Controls.Add(Me.TextObi)
        Me.Frame5.Controls.Add(Me._Label2_2)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 696)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(482, 74)
        Me.Frame5.TabIndex = 49
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "中学校の帯時間割設定"
        '
        'TextObi
        '
        Me.TextObi.AcceptsReturn = True
        Me.TextObi.BackColor = System.Drawing.SystemColors.Window
        Me.TextObi.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextObi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextObi.Location = New System.Drawing.Point(264, 18)
        Me.TextObi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextObi.MaxLength = 0
        Me.TextObi.Name = "TextObi"
        Me.TextObi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextObi.Size = New System.Drawing.Size(60, 25)
        Me.TextObi.TabIndex = 50
        Me.TextObi.Text = "Text1"
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(330, 24)
        Me._Label2_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(84, 16)
        Me._Label2_2.TabIndex = 53
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "時間あける"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.TextTRY)
        Me.Frame6.Controls.Add(Me.CheckTryLIMIT)
        Me.Frame6.Controls.Add(Me.CheckOSIDASIRoom)
        Me.Frame6.Controls.Add(Me.CheckChoukou)
        Me.Frame6.Controls.Add(Me.CheckTEIAN)
        Me.Frame6.Controls.Add(Me.CheckOSIDASI)
        Me.Frame6.Controls.Add(Me._Label2_4)
        Me.Frame6.Controls.Add(Me._Label2_3)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(12, 806)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(482, 152)
        Me.Frame6.TabIndex = 54
        Me.Frame6.TabStop = False
        '
        'TextTRY
        '
        Me.TextTRY.AcceptsReturn = True
        Me.TextTRY.BackColor = System.Drawing.SystemColors.Window
        Me.TextTRY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTRY.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextTRY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextTRY.Location = New System.Drawing.Point(300, 118)
        Me.TextTRY.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextTRY.MaxLength = 0
        Me.TextTRY.Name = "TextTRY"
        Me.TextTRY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTRY.Size = New System.Drawing.Size(42, 23)
        Me.TextTRY.TabIndex = 62
        Me.TextTRY.Text = "30"
        '
        '_Label2_4
        '
        Me._Label2_4.AutoSize = True
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_4.Location = New System.Drawing.Point(280, 124)
        Me._Label2_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(24, 16)
        Me._Label2_4.TabIndex = 61
        Me._Label2_4.Tag = 4
        Me._Label2_4.Text = "約"
        '
        '_Label2_3
        '
        Me._Label2_3.AutoSize = True
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_3.Location = New System.Drawing.Point(350, 124)
        Me._Label2_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(101, 16)
        Me._Label2_3.TabIndex = 60
        Me._Label2_3.Tag = 3
        Me._Label2_3.Text = "秒（5～600秒)"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._Option2_4)
        Me.Frame7.Controls.Add(Me._Option2_3)
        Me.Frame7.Controls.Add(Me._Option2_2)
        Me.Frame7.Controls.Add(Me._Option2_0)
        Me.Frame7.Controls.Add(Me._Option2_1)
        Me.Frame7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(12, 48)
        Me.Frame7.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(482, 48)
        Me.Frame7.TabIndex = 64
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "オプション設定の切り替え"
        '
        '_Option2_4
        '
        Me._Option2_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Option2_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me._Option2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_4.Location = New System.Drawing.Point(395, -1)
        Me._Option2_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option2_4.Name = "_Option2_4"
        Me._Option2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_4.Size = New System.Drawing.Size(84, 22)
        Me._Option2_4.TabIndex = 70
        Me._Option2_4.Tag = "4"
        Me._Option2_4.Text = "全解除"
        Me._Option2_4.UseVisualStyleBackColor = False
        '
        '_Option2_3
        '
        Me._Option2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_3.Location = New System.Drawing.Point(324, 22)
        Me._Option2_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option2_3.Name = "_Option2_3"
        Me._Option2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_3.Size = New System.Drawing.Size(146, 18)
        Me._Option2_3.TabIndex = 67
        Me._Option2_3.Tag = 3
        Me._Option2_3.Text = "オプション３"
        Me._Option2_3.UseVisualStyleBackColor = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(168, 22)
        Me._Option2_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(146, 18)
        Me._Option2_2.TabIndex = 66
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "オプション2"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_0.Location = New System.Drawing.Point(202, 0)
        Me._Option2_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(206, 20)
        Me._Option2_0.TabIndex = 68
        Me._Option2_0.Tag = 0
        Me._Option2_0.Text = "読み込んだ時間割から"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(12, 22)
        Me._Option2_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(146, 18)
        Me._Option2_1.TabIndex = 65
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "オプション1"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1188, 1039)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.Picture5)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._Picture3_1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me._Picture3_0)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame7)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmOption"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "オプション（駒入れ・手直し）"
        Me.Picture2.ResumeLayout(False)
        CType(Me.grdABC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture5.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me._Picture3_1.ResumeLayout(False)
        Me._Picture3_1.PerformLayout()
        Me._Picture3_0.ResumeLayout(False)
        Me._Picture3_0.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
