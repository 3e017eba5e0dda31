<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJyugyo
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Public WithEvents _lblK_0 As System.Windows.Forms.Label
	Public WithEvents _lblK_1 As System.Windows.Forms.Label
	Public WithEvents _lblT_0 As System.Windows.Forms.Label
	Public WithEvents _lblC_0 As System.Windows.Forms.Label
	Public WithEvents _lblT_1 As System.Windows.Forms.Label
	Public WithEvents _lblC_1 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public Command4() As System.Windows.Forms.Button
	Public lblC() As System.Windows.Forms.Label
	Public lblK() As System.Windows.Forms.Label
	Public lblT() As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJyugyo))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._lblT_0 = New System.Windows.Forms.Label()
		Me._lblC_0 = New System.Windows.Forms.Label()
		Me.Command5 = New System.Windows.Forms.Button()
		Me.Picture3 = New System.Windows.Forms.PictureBox()
		Me.Picture1 = New System.Windows.Forms.PictureBox()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command1 = New System.Windows.Forms.Button()
		Me._Command4_1 = New System.Windows.Forms.Button()
		Me._Command4_0 = New System.Windows.Forms.Button()
		Me.grdJyu = New DBDataGridView()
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
		Me._Command4_2 = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me._lblC_1 = New System.Windows.Forms.Label()
		Me._lblK_0 = New System.Windows.Forms.Label()
		Me._lblK_1 = New System.Windows.Forms.Label()
		Me._lblT_1 = New System.Windows.Forms.Label()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Panel3 = New System.Windows.Forms.Panel()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'_lblT_0
		'
		Me._lblT_0.BackColor = System.Drawing.Color.Transparent
		Me._lblT_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblT_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblT_0.Location = New System.Drawing.Point(6, 20)
		Me._lblT_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblT_0.Name = "_lblT_0"
		Me._lblT_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblT_0.Size = New System.Drawing.Size(179, 15)
		Me._lblT_0.TabIndex = 33
		Me._lblT_0.Tag = 0
		Me._lblT_0.Text = "先生"
		Me.ToolTip1.SetToolTip(Me._lblT_0, "先生の授業がオプションなどを考慮して残り駒が非常に出やすいと判断されると赤い字で表示されます")
		'
		'_lblC_0
		'
		Me._lblC_0.BackColor = System.Drawing.Color.Transparent
		Me._lblC_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblC_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblC_0.Location = New System.Drawing.Point(6, 40)
		Me._lblC_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblC_0.Name = "_lblC_0"
		Me._lblC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblC_0.Size = New System.Drawing.Size(190, 15)
		Me._lblC_0.TabIndex = 32
		Me._lblC_0.Tag = 0
		Me._lblC_0.Text = "クラス"
		Me.ToolTip1.SetToolTip(Me._lblC_0, "クラスの授業可能時間数を超過すると赤い字で表示されます")
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(611, 118)
		Me.Command5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(112, 31)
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
		Me.Picture3.Location = New System.Drawing.Point(380, 130)
		Me.Picture3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(223, 152)
		Me.Picture3.TabIndex = 18
		Me.Picture3.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Picture3, "サーチする先生をクリックして下さい")
		Me.Picture3.Visible = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture1.Location = New System.Drawing.Point(395, 1)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(208, 147)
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
		Me.Command2.Location = New System.Drawing.Point(611, 66)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(112, 44)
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
		Me.Command1.Location = New System.Drawing.Point(6, 6)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(112, 54)
		Me.Command1.TabIndex = 0
		Me.Command1.Text = "閉じる"
		Me.ToolTip1.SetToolTip(Me.Command1, "授業の設定を閉じます")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'_Command4_1
		'
		Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_1.Enabled = False
		Me._Command4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command4_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command4_1.Location = New System.Drawing.Point(6, 128)
		Me._Command4_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Command4_1.Name = "_Command4_1"
		Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_1.Size = New System.Drawing.Size(56, 21)
		Me._Command4_1.TabIndex = 26
		Me._Command4_1.Tag = 1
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
		Me._Command4_0.Location = New System.Drawing.Point(6, 72)
		Me._Command4_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Command4_0.Name = "_Command4_0"
		Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_0.Size = New System.Drawing.Size(112, 30)
		Me._Command4_0.TabIndex = 25
		Me._Command4_0.Tag = 0
		Me._Command4_0.Text = "先生サーチ"
		Me.ToolTip1.SetToolTip(Me._Command4_0, "指定した先生の授業を探します")
		Me._Command4_0.UseVisualStyleBackColor = False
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
		Me.grdJyu.Location = New System.Drawing.Point(0, 0)
		Me.grdJyu.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.grdJyu.Name = "grdJyu"
		Me.grdJyu.Pasting = False
		Me.grdJyu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
		Me.grdJyu.RowHeadersVisible = False
		Me.grdJyu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.grdJyu.RowTemplate.Height = 21
		Me.grdJyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
		Me.grdJyu.ShowCellErrors = False
		Me.grdJyu.ShowRowErrors = False
		Me.grdJyu.Size = New System.Drawing.Size(726, 340)
		Me.grdJyu.StartingIndex = 0
		Me.grdJyu.TabIndex = 31
		Me.ToolTip1.SetToolTip(Me.grdJyu, "「○」をドラッグすると「＜＞」連続授業の設定")
		'
		'JyuNum
		'
		Me.JyuNum.HeaderText = "Number"
		Me.JyuNum.Name = "JyuNum"
		Me.JyuNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuNum.Visible = False
		Me.JyuNum.Width = 5
		'
		'JyuID
		'
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuID.DefaultCellStyle = DataGridViewCellStyle1
		Me.JyuID.FillWeight = 414.5453!
		Me.JyuID.HeaderText = "授業ID"
		Me.JyuID.Name = "JyuID"
		Me.JyuID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuID.Width = 66
		'
		'JyuTeaName
		'
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuTeaName.DefaultCellStyle = DataGridViewCellStyle2
		Me.JyuTeaName.FillWeight = 308.5746!
		Me.JyuTeaName.HeaderText = "先生"
		Me.JyuTeaName.Name = "JyuTeaName"
		Me.JyuTeaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuTeaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuTeaName.Width = 72
		'
		'JyuLesName
		'
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuLesName.DefaultCellStyle = DataGridViewCellStyle3
		Me.JyuLesName.FillWeight = 281.3283!
		Me.JyuLesName.HeaderText = "科目"
		Me.JyuLesName.Name = "JyuLesName"
		Me.JyuLesName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuLesName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuLesName.Width = 72
		'
		'JyuClaName
		'
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuClaName.DefaultCellStyle = DataGridViewCellStyle4
		Me.JyuClaName.FillWeight = 262.9731!
		Me.JyuClaName.HeaderText = "クラス"
		Me.JyuClaName.Name = "JyuClaName"
		Me.JyuClaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuClaName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuClaName.Width = 60
		'
		'JyuRomName
		'
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuRomName.DefaultCellStyle = DataGridViewCellStyle5
		Me.JyuRomName.FillWeight = 233.4584!
		Me.JyuRomName.HeaderText = "教室"
		Me.JyuRomName.Name = "JyuRomName"
		Me.JyuRomName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuRomName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuRomName.Width = 60
		'
		'JyuTanISu
		'
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuTanISu.DefaultCellStyle = DataGridViewCellStyle6
		Me.JyuTanISu.FillWeight = 260.9752!
		Me.JyuTanISu.HeaderText = "単位数"
		Me.JyuTanISu.Name = "JyuTanISu"
		Me.JyuTanISu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.JyuTanISu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.JyuTanISu.Width = 50
		'
		'TanIValues１
		'
		DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues１.DefaultCellStyle = DataGridViewCellStyle7
		Me.TanIValues１.FillWeight = 125.9558!
		Me.TanIValues１.HeaderText = "1"
		Me.TanIValues１.Name = "TanIValues１"
		Me.TanIValues１.ReadOnly = True
		Me.TanIValues１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues１.Width = 18
		'
		'TanIValues2
		'
		DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues2.DefaultCellStyle = DataGridViewCellStyle8
		Me.TanIValues2.FillWeight = 118.9038!
		Me.TanIValues2.HeaderText = "2"
		Me.TanIValues2.Name = "TanIValues2"
		Me.TanIValues2.ReadOnly = True
		Me.TanIValues2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues2.Width = 18
		'
		'TanIValues3
		'
		DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues3.DefaultCellStyle = DataGridViewCellStyle9
		Me.TanIValues3.FillWeight = 112.2765!
		Me.TanIValues3.HeaderText = "3"
		Me.TanIValues3.Name = "TanIValues3"
		Me.TanIValues3.ReadOnly = True
		Me.TanIValues3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues3.Width = 18
		'
		'TanIValues4
		'
		DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues4.DefaultCellStyle = DataGridViewCellStyle10
		Me.TanIValues4.FillWeight = 106.0484!
		Me.TanIValues4.HeaderText = "4"
		Me.TanIValues4.Name = "TanIValues4"
		Me.TanIValues4.ReadOnly = True
		Me.TanIValues4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues4.Width = 18
		'
		'TanIValues5
		'
		DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues5.DefaultCellStyle = DataGridViewCellStyle11
		Me.TanIValues5.FillWeight = 100.1953!
		Me.TanIValues5.HeaderText = "5"
		Me.TanIValues5.Name = "TanIValues5"
		Me.TanIValues5.ReadOnly = True
		Me.TanIValues5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues5.Width = 18
		'
		'TanIValues6
		'
		DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues6.DefaultCellStyle = DataGridViewCellStyle12
		Me.TanIValues6.FillWeight = 94.69484!
		Me.TanIValues6.HeaderText = "6"
		Me.TanIValues6.Name = "TanIValues6"
		Me.TanIValues6.ReadOnly = True
		Me.TanIValues6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues6.Width = 18
		'
		'TanIValues7
		'
		DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues7.DefaultCellStyle = DataGridViewCellStyle13
		Me.TanIValues7.FillWeight = 89.5256!
		Me.TanIValues7.HeaderText = "7"
		Me.TanIValues7.Name = "TanIValues7"
		Me.TanIValues7.ReadOnly = True
		Me.TanIValues7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues7.Width = 18
		'
		'TanIValues8
		'
		DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues8.DefaultCellStyle = DataGridViewCellStyle14
		Me.TanIValues8.FillWeight = 84.66769!
		Me.TanIValues8.HeaderText = "8"
		Me.TanIValues8.Name = "TanIValues8"
		Me.TanIValues8.ReadOnly = True
		Me.TanIValues8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues8.Width = 18
		'
		'TanIValues9
		'
		DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues9.DefaultCellStyle = DataGridViewCellStyle15
		Me.TanIValues9.FillWeight = 80.10238!
		Me.TanIValues9.HeaderText = "9"
		Me.TanIValues9.Name = "TanIValues9"
		Me.TanIValues9.ReadOnly = True
		Me.TanIValues9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues9.Width = 18
		'
		'TanIValues10
		'
		DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues10.DefaultCellStyle = DataGridViewCellStyle16
		Me.TanIValues10.FillWeight = 88.68574!
		Me.TanIValues10.HeaderText = "10"
		Me.TanIValues10.Name = "TanIValues10"
		Me.TanIValues10.ReadOnly = True
		Me.TanIValues10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues10.Width = 18
		'
		'TanIValues11
		'
		DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues11.DefaultCellStyle = DataGridViewCellStyle17
		Me.TanIValues11.FillWeight = 83.06207!
		Me.TanIValues11.HeaderText = "11"
		Me.TanIValues11.Name = "TanIValues11"
		Me.TanIValues11.ReadOnly = True
		Me.TanIValues11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues11.Width = 18
		'
		'TanIValues12
		'
		DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues12.DefaultCellStyle = DataGridViewCellStyle18
		Me.TanIValues12.FillWeight = 77.83465!
		Me.TanIValues12.HeaderText = "12"
		Me.TanIValues12.Name = "TanIValues12"
		Me.TanIValues12.ReadOnly = True
		Me.TanIValues12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues12.Width = 18
		'
		'TanIValues13
		'
		DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues13.DefaultCellStyle = DataGridViewCellStyle19
		Me.TanIValues13.FillWeight = 72.97549!
		Me.TanIValues13.HeaderText = "13"
		Me.TanIValues13.Name = "TanIValues13"
		Me.TanIValues13.ReadOnly = True
		Me.TanIValues13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues13.Width = 18
		'
		'TanIValues14
		'
		DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues14.DefaultCellStyle = DataGridViewCellStyle20
		Me.TanIValues14.FillWeight = 68.45869!
		Me.TanIValues14.HeaderText = "14"
		Me.TanIValues14.Name = "TanIValues14"
		Me.TanIValues14.ReadOnly = True
		Me.TanIValues14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.TanIValues14.Width = 18
		'
		'TanIValues15
		'
		DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.TanIValues15.DefaultCellStyle = DataGridViewCellStyle21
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
		'_Command4_2
		'
		Me._Command4_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_2.Enabled = False
		Me._Command4_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command4_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command4_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command4_2.Location = New System.Drawing.Point(62, 128)
		Me._Command4_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Command4_2.Name = "_Command4_2"
		Me._Command4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_2.Size = New System.Drawing.Size(56, 21)
		Me._Command4_2.TabIndex = 27
		Me._Command4_2.Tag = 2
		Me._Command4_2.Text = "前へ"
		Me.ToolTip1.SetToolTip(Me._Command4_2, "前の授業を探します")
		Me._Command4_2.UseVisualStyleBackColor = False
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
		Me.Frame2.Location = New System.Drawing.Point(128, 2)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(250, 91)
		Me.Frame2.TabIndex = 29
		Me.Frame2.TabStop = False
		'
		'_lblC_1
		'
		Me._lblC_1.BackColor = System.Drawing.Color.Transparent
		Me._lblC_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblC_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblC_1.Location = New System.Drawing.Point(139, 40)
		Me._lblC_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblC_1.Name = "_lblC_1"
		Me._lblC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblC_1.Size = New System.Drawing.Size(106, 15)
		Me._lblC_1.TabIndex = 30
		Me._lblC_1.Tag = 1
		Me._lblC_1.Text = "0/0"
		Me._lblC_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblK_0
		'
		Me._lblK_0.BackColor = System.Drawing.Color.Transparent
		Me._lblK_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblK_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblK_0.Location = New System.Drawing.Point(11, 70)
		Me._lblK_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblK_0.Name = "_lblK_0"
		Me._lblK_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblK_0.Size = New System.Drawing.Size(169, 15)
		Me._lblK_0.TabIndex = 35
		Me._lblK_0.Tag = 0
		Me._lblK_0.Text = "授業登録数"
		'
		'_lblK_1
		'
		Me._lblK_1.BackColor = System.Drawing.Color.Transparent
		Me._lblK_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblK_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblK_1.Location = New System.Drawing.Point(156, 70)
		Me._lblK_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblK_1.Name = "_lblK_1"
		Me._lblK_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblK_1.Size = New System.Drawing.Size(84, 15)
		Me._lblK_1.TabIndex = 34
		Me._lblK_1.Tag = 1
		Me._lblK_1.Text = "0"
		Me._lblK_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblT_1
		'
		Me._lblT_1.BackColor = System.Drawing.Color.Transparent
		Me._lblT_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblT_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblT_1.Location = New System.Drawing.Point(139, 20)
		Me._lblT_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._lblT_1.Name = "_lblT_1"
		Me._lblT_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblT_1.Size = New System.Drawing.Size(106, 15)
		Me._lblT_1.TabIndex = 31
		Me._lblT_1.Tag = 1
		Me._lblT_1.Text = "0/0"
		Me._lblT_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(734, 509)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'Panel2
		'
		Me.Panel2.AutoSize = True
		Me.Panel2.Controls.Add(Me.Frame2)
		Me.Panel2.Controls.Add(Me._Command4_2)
		Me.Panel2.Controls.Add(Me._Command4_1)
		Me.Panel2.Controls.Add(Me._Command4_0)
		Me.Panel2.Controls.Add(Me.Command1)
		Me.Panel2.Controls.Add(Me.Command2)
		Me.Panel2.Controls.Add(Me.Command5)
		Me.Panel2.Controls.Add(Me.Picture1)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(4, 4)
		Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(726, 153)
		Me.Panel2.TabIndex = 0
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.Picture3)
		Me.Panel3.Controls.Add(Me.grdJyu)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(4, 165)
		Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(726, 340)
		Me.Panel3.TabIndex = 1
		'
		'frmJyugyo
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(734, 509)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MinimumSize = New System.Drawing.Size(749, 545)
		Me.Name = "frmJyugyo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "授業の設定"
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grdJyu, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents _Command4_1 As System.Windows.Forms.Button
	Public WithEvents _Command4_0 As System.Windows.Forms.Button
	Friend WithEvents grdJyu As DBDataGridView
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents JyuNum As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuID As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuTeaName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuLesName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuClaName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuRomName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents JyuTanISu As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues１ As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues10 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues11 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues12 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues13 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues14 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues15 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues16 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues17 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues18 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues19 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues20 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues21 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues22 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues23 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues24 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues25 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues26 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues27 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues28 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues29 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues30 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues31 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents TanIValues32 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents _Command4_2 As System.Windows.Forms.Button
#End Region 
End Class
