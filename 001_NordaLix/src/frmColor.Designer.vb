<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColor
#Region "Windows フォーム デザイナで生成されたコード "
	'フォームは コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _Command5_1 As System.Windows.Forms.Button
    Public WithEvents _Command5_0 As System.Windows.Forms.Button
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents _Command4_0 As System.Windows.Forms.Button
    Public WithEvents _Command4_1 As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command0 As System.Windows.Forms.Button
    Public Command1() As System.Windows.Forms.Button
    Public Command2() As System.Windows.Forms.Button
    Public Command3() As System.Windows.Forms.Button
    Public Command4() As System.Windows.Forms.Button
    Public Command5() As System.Windows.Forms.Button
    Public Option1() As System.Windows.Forms.RadioButton
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColor))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Command5_1 = New System.Windows.Forms.Button()
        Me._Command5_0 = New System.Windows.Forms.Button()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me._Command4_0 = New System.Windows.Forms.Button()
        Me._Command4_1 = New System.Windows.Forms.Button()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me._Command3_0 = New System.Windows.Forms.Button()
        Me._Command3_1 = New System.Windows.Forms.Button()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me._Command2_0 = New System.Windows.Forms.Button()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._Option1_4 = New System.Windows.Forms.RadioButton()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Command0 = New System.Windows.Forms.Button()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Command5_1
        '
        Me._Command5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_1.Location = New System.Drawing.Point(248, 16)
        Me._Command5_1.Name = "_Command5_1"
        Me._Command5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_1.Size = New System.Drawing.Size(73, 20)
        Me._Command5_1.TabIndex = 20
        Me._Command5_1.Tag = 1
        Me._Command5_1.Text = "全クリア"
        Me.ToolTip1.SetToolTip(Me._Command5_1, "カラー設定をクリアし黒色にします")
        Me._Command5_1.UseVisualStyleBackColor = False
        '
        '_Command5_0
        '
        Me._Command5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command5_0.Location = New System.Drawing.Point(168, 16)
        Me._Command5_0.Name = "_Command5_0"
        Me._Command5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command5_0.Size = New System.Drawing.Size(73, 20)
        Me._Command5_0.TabIndex = 19
        Me._Command5_0.Tag = 0
        Me._Command5_0.Text = "自動設定"
        Me.ToolTip1.SetToolTip(Me._Command5_0, "カラーを科目をもとに自動設定します")
        Me._Command5_0.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(8, 20)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(153, 15)
        Me.Check5.TabIndex = 18
        Me.Check5.Text = "選択授業名にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check5, "チェックを付けると選択授業名をカラー表示・印刷します")
        Me.Check5.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(8, 20)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(153, 15)
        Me.Check4.TabIndex = 16
        Me.Check4.Text = "先生名にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check4, "チェックを付けると先生名をカラー表示・印刷します")
        Me.Check4.UseVisualStyleBackColor = False
        '
        '_Command4_0
        '
        Me._Command4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_0.Location = New System.Drawing.Point(168, 16)
        Me._Command4_0.Name = "_Command4_0"
        Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_0.Size = New System.Drawing.Size(73, 20)
        Me._Command4_0.TabIndex = 15
        Me._Command4_0.Tag = 0
        Me._Command4_0.Text = "自動設定"
        Me.ToolTip1.SetToolTip(Me._Command4_0, "カラーを教科ごとに自動設定します")
        Me._Command4_0.UseVisualStyleBackColor = False
        '
        '_Command4_1
        '
        Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command4_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command4_1.Location = New System.Drawing.Point(248, 16)
        Me._Command4_1.Name = "_Command4_1"
        Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command4_1.Size = New System.Drawing.Size(73, 20)
        Me._Command4_1.TabIndex = 14
        Me._Command4_1.Tag = 1
        Me._Command4_1.Text = "全クリア"
        Me.ToolTip1.SetToolTip(Me._Command4_1, "カラー設定をクリアし黒色にします")
        Me._Command4_1.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(8, 20)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(153, 15)
        Me.Check3.TabIndex = 12
        Me.Check3.Text = "科目名にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check3, "チェックを付けると科目名をカラー表示・印刷します")
        Me.Check3.UseVisualStyleBackColor = False
        '
        '_Command3_0
        '
        Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_0.Location = New System.Drawing.Point(168, 16)
        Me._Command3_0.Name = "_Command3_0"
        Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_0.Size = New System.Drawing.Size(73, 20)
        Me._Command3_0.TabIndex = 11
        Me._Command3_0.Tag = 0
        Me._Command3_0.Text = "自動設定"
        Me.ToolTip1.SetToolTip(Me._Command3_0, "カラーを教科ごとに自動設定します")
        Me._Command3_0.UseVisualStyleBackColor = False
        '
        '_Command3_1
        '
        Me._Command3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command3_1.Location = New System.Drawing.Point(248, 16)
        Me._Command3_1.Name = "_Command3_1"
        Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command3_1.Size = New System.Drawing.Size(73, 20)
        Me._Command3_1.TabIndex = 10
        Me._Command3_1.Tag = 1
        Me._Command3_1.Text = "全クリア"
        Me.ToolTip1.SetToolTip(Me._Command3_1, "カラー設定をクリアし黒色にします")
        Me._Command3_1.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(8, 20)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(153, 15)
        Me.Check2.TabIndex = 8
        Me.Check2.Text = "教室名にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check2, "チェックを付けると教室名をカラー表示・印刷します")
        Me.Check2.UseVisualStyleBackColor = False
        '
        '_Command2_0
        '
        Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_0.Location = New System.Drawing.Point(168, 16)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_0.Size = New System.Drawing.Size(73, 20)
        Me._Command2_0.TabIndex = 7
        Me._Command2_0.Tag = 0
        Me._Command2_0.Text = "自動設定"
        Me.ToolTip1.SetToolTip(Me._Command2_0, "カラーを学年をもとに自動設定します")
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        '_Command2_1
        '
        Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_1.Location = New System.Drawing.Point(248, 16)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_1.Size = New System.Drawing.Size(73, 20)
        Me._Command2_1.TabIndex = 6
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = "全クリア"
        Me.ToolTip1.SetToolTip(Me._Command2_1, "カラー設定をクリアし黒色にします")
        Me._Command2_1.UseVisualStyleBackColor = False
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(248, 16)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(73, 20)
        Me._Command1_1.TabIndex = 4
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "全クリア"
        Me.ToolTip1.SetToolTip(Me._Command1_1, "カラー設定をクリアし黒色にします")
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(168, 16)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(73, 20)
        Me._Command1_0.TabIndex = 3
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "自動設定"
        Me.ToolTip1.SetToolTip(Me._Command1_0, "カラーを学年ごとに自動設定します")
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 20)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(153, 15)
        Me.Check1.TabIndex = 2
        Me.Check1.Text = "クラス名にカラーを使用"
        Me.ToolTip1.SetToolTip(Me.Check1, "チェックを付けるとクラス名をカラー表示・印刷します")
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._Option1_4)
        Me.Frame6.Controls.Add(Me._Option1_3)
        Me.Frame6.Controls.Add(Me._Option1_2)
        Me.Frame6.Controls.Add(Me._Option1_1)
        Me.Frame6.Controls.Add(Me._Option1_0)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 272)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(329, 41)
        Me.Frame6.TabIndex = 21
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "授業IDのカラー設定"
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_4.Location = New System.Drawing.Point(256, 16)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(70, 17)
        Me._Option1_4.TabIndex = 26
        Me._Option1_4.TabStop = True
        Me._Option1_4.Tag = 4
        Me._Option1_4.Text = "先生の色"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_3.Location = New System.Drawing.Point(184, 16)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(70, 17)
        Me._Option1_3.TabIndex = 25
        Me._Option1_3.TabStop = True
        Me._Option1_3.Tag = 3
        Me._Option1_3.Text = "科目の色"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(112, 16)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(70, 17)
        Me._Option1_2.TabIndex = 24
        Me._Option1_2.TabStop = True
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "教室の色"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(47, 16)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(73, 17)
        Me._Option1_1.TabIndex = 23
        Me._Option1_1.TabStop = True
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "ｸﾗｽの色"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(8, 16)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(49, 17)
        Me._Option1_0.TabIndex = 22
        Me._Option1_0.TabStop = True
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "黒"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Command5_1)
        Me.Frame5.Controls.Add(Me._Command5_0)
        Me.Frame5.Controls.Add(Me.Check5)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 224)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(329, 41)
        Me.Frame5.TabIndex = 17
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "選択合同展開TT授業のカラー設定"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Check4)
        Me.Frame4.Controls.Add(Me._Command4_0)
        Me.Frame4.Controls.Add(Me._Command4_1)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 176)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(329, 41)
        Me.Frame4.TabIndex = 13
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "先生のカラー設定"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me._Command3_0)
        Me.Frame3.Controls.Add(Me._Command3_1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 128)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(329, 41)
        Me.Frame3.TabIndex = 9
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "科目のカラー設定"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Check2)
        Me.Frame2.Controls.Add(Me._Command2_0)
        Me.Frame2.Controls.Add(Me._Command2_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 80)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(329, 41)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "教室のカラー設定"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Command1_1)
        Me.Frame1.Controls.Add(Me._Command1_0)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 32)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(329, 41)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "クラスのカラー設定"
        '
        'Command0
        '
        Me.Command0.BackColor = System.Drawing.SystemColors.Control
        Me.Command0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command0.Location = New System.Drawing.Point(8, 4)
        Me.Command0.Name = "Command0"
        Me.Command0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command0.Size = New System.Drawing.Size(65, 20)
        Me.Command0.TabIndex = 0
        Me.Command0.Text = "閉じる"
        Me.Command0.UseVisualStyleBackColor = False
        '
        'frmColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(348, 340)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Command0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmColor"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "カラー自動設定"
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
