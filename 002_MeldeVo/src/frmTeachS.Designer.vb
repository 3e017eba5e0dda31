<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTeachS
  Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
    If Disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(Disposing)
  End Sub

  'Windows フォーム デザイナで必要です。
  Private components As System.ComponentModel.IContainer

  Public WithEvents PicJ As System.Windows.Forms.PictureBox
  Public WithEvents PicY As System.Windows.Forms.PictureBox
  Public WithEvents Combo2 As System.Windows.Forms.ComboBox
  Public WithEvents Combo1 As System.Windows.Forms.ComboBox
  Public WithEvents Command5 As System.Windows.Forms.Button
  Public WithEvents Command4 As System.Windows.Forms.Button
  Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
  Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
  Public WithEvents Command2 As System.Windows.Forms.Button
  Public WithEvents Picture1 As System.Windows.Forms.PictureBox
  Public WithEvents _Text1_2 As System.Windows.Forms.TextBox
  Public WithEvents Command1 As System.Windows.Forms.Button
  Public WithEvents comMODE As System.Windows.Forms.Button
  Public WithEvents _txtName_2 As System.Windows.Forms.TextBox
  Public WithEvents _txtName_1 As System.Windows.Forms.TextBox
  Public WithEvents _txtName_0 As System.Windows.Forms.TextBox
  Public WithEvents Picture3 As System.Windows.Forms.PictureBox
  Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
  Public WithEvents CheckJIKAN As System.Windows.Forms.CheckBox
  Public WithEvents TextDAY As System.Windows.Forms.TextBox
  Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
  Public WithEvents Text1JKN As System.Windows.Forms.TextBox
  Public WithEvents CheckNJKN As System.Windows.Forms.CheckBox
  Public WithEvents _Text1_3 As System.Windows.Forms.TextBox
  Public WithEvents CheckONAJ As System.Windows.Forms.CheckBox
  Public WithEvents _Label1_7 As System.Windows.Forms.Label
  Public WithEvents lblTeach As System.Windows.Forms.Label
  Public WithEvents _Label1_5 As System.Windows.Forms.Label
  Public WithEvents _Label1_4 As System.Windows.Forms.Label
  Public WithEvents _Label1_3 As System.Windows.Forms.Label
  Public WithEvents _Label1_2 As System.Windows.Forms.Label
  Public WithEvents _Label1_1 As System.Windows.Forms.Label
  Public WithEvents _Label1_0 As System.Windows.Forms.Label
  Public WithEvents _Label1_6 As System.Windows.Forms.Label
  Public WithEvents _Label2_2 As System.Windows.Forms.Label
  Public ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents grdNokori As DBDataGridView
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
  'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTeachS))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.PicJ = New System.Windows.Forms.PictureBox
    Me.PicY = New System.Windows.Forms.PictureBox
    Me.Combo2 = New System.Windows.Forms.ComboBox
    Me.Combo1 = New System.Windows.Forms.ComboBox
    Me._Check1_1 = New System.Windows.Forms.CheckBox
    Me._Check1_0 = New System.Windows.Forms.CheckBox
    Me._Text1_2 = New System.Windows.Forms.TextBox
    Me._Text1_0 = New System.Windows.Forms.TextBox
    Me.CheckJIKAN = New System.Windows.Forms.CheckBox
    Me._Check1_2 = New System.Windows.Forms.CheckBox
    Me.CheckNJKN = New System.Windows.Forms.CheckBox
    Me._Text1_3 = New System.Windows.Forms.TextBox
    Me.CheckONAJ = New System.Windows.Forms.CheckBox
    Me.Command5 = New System.Windows.Forms.Button
    Me.Command4 = New System.Windows.Forms.Button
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
    Me.grdNokori = New DBDataGridView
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
    Me.PicY.Size = New System.Drawing.Size(349, 13)
    Me.PicY.TabIndex = 54
    Me.PicY.TabStop = False
    Me.ToolTip1.SetToolTip(Me.PicY, "曜日をクリックで曜日単位に禁制をon/off　")
    '
    'Combo2
    '
    Me.Combo2.BackColor = System.Drawing.SystemColors.Window
    Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.Combo2.Enabled = False
    Me.Combo2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Combo2.Location = New System.Drawing.Point(95, 82)
    Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.Combo1.Enabled = False
    Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Combo1.Location = New System.Drawing.Point(5, 82)
    Me.Combo1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Check1_1.Enabled = False
    Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me._Check1_1.Location = New System.Drawing.Point(272, 24)
    Me._Check1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Check1_0.Enabled = False
    Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me._Check1_0.Location = New System.Drawing.Point(272, 5)
    Me._Check1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me._Check1_0.Name = "_Check1_0"
    Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Check1_0.Size = New System.Drawing.Size(81, 20)
    Me._Check1_0.TabIndex = 27
    Me._Check1_0.Tag = 0
    Me._Check1_0.Text = "非常勤"
    Me.ToolTip1.SetToolTip(Me._Check1_0, "全体オプションの一日の授業時数の制限を超えて授業を配置したい先生にチェックを付けます")
    Me._Check1_0.UseVisualStyleBackColor = False
    '
    '_Text1_2
    '
    Me._Text1_2.AcceptsReturn = True
    Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
    Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._Text1_2.Enabled = False
    Me._Text1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me._Text1_2.Location = New System.Drawing.Point(178, 82)
    Me._Text1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Text1_0.Enabled = False
    Me._Text1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me._Text1_0.Location = New System.Drawing.Point(262, 82)
    Me._Text1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.CheckJIKAN.Enabled = False
    Me.CheckJIKAN.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CheckJIKAN.Location = New System.Drawing.Point(8, 112)
    Me.CheckJIKAN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Check1_2.Enabled = False
    Me._Check1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me._Check1_2.Location = New System.Drawing.Point(272, 44)
    Me._Check1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.CheckNJKN.Enabled = False
    Me.CheckNJKN.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CheckNJKN.Location = New System.Drawing.Point(8, 132)
    Me.CheckNJKN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Text1_3.Enabled = False
    Me._Text1_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me._Text1_3.Location = New System.Drawing.Point(68, 48)
    Me._Text1_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.CheckONAJ.Enabled = False
    Me.CheckONAJ.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CheckONAJ.Location = New System.Drawing.Point(8, 151)
    Me.CheckONAJ.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.CheckONAJ.Name = "CheckONAJ"
    Me.CheckONAJ.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CheckONAJ.Size = New System.Drawing.Size(301, 18)
    Me.CheckONAJ.TabIndex = 56
    Me.CheckONAJ.Text = "個別に一日に同じクラスで２度授業しない (NW)"
    Me.ToolTip1.SetToolTip(Me.CheckONAJ, "チェックをつけると有効になります")
    Me.CheckONAJ.UseVisualStyleBackColor = False
    '
    'Command5
    '
    Me.Command5.BackColor = System.Drawing.SystemColors.Control
    Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.Command5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Command5.Location = New System.Drawing.Point(10, 56)
    Me.Command5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.Command4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Command4.Name = "Command4"
    Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Command4.Size = New System.Drawing.Size(84, 25)
    Me.Command4.TabIndex = 31
    Me.Command4.Text = "次へ"
    Me.Command4.UseVisualStyleBackColor = False
    '
    'Command2
    '
    Me.Command2.BackColor = System.Drawing.SystemColors.Control
    Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Command2.Enabled = False
    Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Command2.Location = New System.Drawing.Point(10, 109)
    Me.Command2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Picture1.Name = "Picture1"
    Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Picture1.Size = New System.Drawing.Size(349, 234)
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
    Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.comMODE.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._txtName_2.Enabled = False
    Me._txtName_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me._txtName_2.Location = New System.Drawing.Point(188, 22)
    Me._txtName_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._txtName_1.Enabled = False
    Me._txtName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me._txtName_1.Location = New System.Drawing.Point(98, 22)
    Me._txtName_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._txtName_0.Enabled = False
    Me._txtName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me._txtName_0.Location = New System.Drawing.Point(5, 22)
    Me._txtName_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.Picture3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Picture3.Name = "Picture3"
    Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Picture3.Size = New System.Drawing.Size(100, 436)
    Me.Picture3.TabIndex = 38
    Me.Picture3.TabStop = False
    '
    'TextDAY
    '
    Me.TextDAY.AcceptsReturn = True
    Me.TextDAY.BackColor = System.Drawing.SystemColors.Window
    Me.TextDAY.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextDAY.Enabled = False
    Me.TextDAY.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TextDAY.Location = New System.Drawing.Point(245, 109)
    Me.TextDAY.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me.Text1JKN.Enabled = False
    Me.Text1JKN.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Text1JKN.Location = New System.Drawing.Point(138, 129)
    Me.Text1JKN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
    Me._Label1_7.Location = New System.Drawing.Point(41, 51)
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
    Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 2
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.198777!))
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 94.80122!))
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(375, 255)
    Me.TableLayoutPanel2.TabIndex = 2
    '
    'Panel4
    '
    Me.Panel4.AutoSize = True
    Me.Panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Panel4.Controls.Add(Me.lblTeach)
    Me.Panel4.Controls.Add(Me.Command2)
    Me.Panel4.Controls.Add(Me.Command4)
    Me.Panel4.Controls.Add(Me.Command1)
    Me.Panel4.Controls.Add(Me.comMODE)
    Me.Panel4.Controls.Add(Me.Command5)
    Me.Panel4.Controls.Add(Me.Picture3)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel4.Location = New System.Drawing.Point(4, 4)
    Me.Panel4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Panel4.Name = "Panel4"
    Me.TableLayoutPanel3.SetRowSpan(Me.Panel4, 2)
    Me.Panel4.Size = New System.Drawing.Size(100, 436)
    Me.Panel4.TabIndex = 0
    '
    'TableLayoutPanel3
    '
    Me.TableLayoutPanel3.AutoSize = True
    Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.TableLayoutPanel3.ColumnCount = 2
    Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.Panel5, 1, 1)
    Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 0)
    Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
    Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
    Me.TableLayoutPanel3.RowCount = 2
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel3.Size = New System.Drawing.Size(491, 444)
    Me.TableLayoutPanel3.TabIndex = 62
    '
    'Panel5
    '
    Me.Panel5.AutoSize = True
    Me.Panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Panel5.Controls.Add(Me.TableLayoutPanel2)
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel5.Location = New System.Drawing.Point(112, 185)
    Me.Panel5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(375, 255)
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
    Me.Panel3.Location = New System.Drawing.Point(112, 4)
    Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(375, 173)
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
    Me.grdNokori.Location = New System.Drawing.Point(0, 0)
    Me.grdNokori.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.grdNokori.Name = "grdNokori"
    Me.grdNokori.Pasting = False
    Me.grdNokori.RowHeadersVisible = False
    Me.grdNokori.RowTemplate.Height = 21
    Me.grdNokori.Size = New System.Drawing.Size(375, 173)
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
    Me.ClientSize = New System.Drawing.Size(491, 444)
    Me.Controls.Add(Me.TableLayoutPanel3)
    Me.Controls.Add(Me.Panel1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(3, 25)
    Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Name = "frmTeachS"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
    Me.Text = "先生の詳細"
    CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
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
End Class
