<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSClassSEL
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンァップします。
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
	Public WithEvents LblTeach As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_9 As System.Windows.Forms.RadioButton
	Public WithEvents ComboZ As System.Windows.Forms.ComboBox
	Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _txtSenPrin_0 As System.Windows.Forms.TextBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents _comSenPrn1_5 As System.Windows.Forms.Button
	Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.CheckBox
	Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_2 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_3 As System.Windows.Forms.Button
	Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSClassSEL))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me._comSenPrn1_0 = New System.Windows.Forms.Button
		Me._comSenPrn1_1 = New System.Windows.Forms.Button
		Me._comSenPrn1_2 = New System.Windows.Forms.Button
		Me._comSenPrn1_3 = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.LblTeach = New System.Windows.Forms.Label
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._Option2_0 = New System.Windows.Forms.RadioButton
		Me._Option2_1 = New System.Windows.Forms.RadioButton
		Me._Option2_2 = New System.Windows.Forms.RadioButton
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._Option1_9 = New System.Windows.Forms.RadioButton
		Me.ComboZ = New System.Windows.Forms.ComboBox
		Me._Option1_5 = New System.Windows.Forms.RadioButton
		Me._Option1_6 = New System.Windows.Forms.RadioButton
		Me._Option1_3 = New System.Windows.Forms.RadioButton
		Me._Option1_2 = New System.Windows.Forms.RadioButton
		Me._Option1_1 = New System.Windows.Forms.RadioButton
		Me._Option1_0 = New System.Windows.Forms.RadioButton
		Me.Label3 = New System.Windows.Forms.Label
		Me._txtSenPrin_0 = New System.Windows.Forms.TextBox
		Me._comSenPrn1_5 = New System.Windows.Forms.Button
		Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox
		Me._comSenPrn1_4 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(290, 10)
		Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(94, 23)
		Me.Combo2.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年にチェックをつけます")
		'
		'_comSenPrn1_0
		'
		Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_0.Location = New System.Drawing.Point(10, 10)
		Me._comSenPrn1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_0.Name = "_comSenPrn1_0"
		Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_0.Size = New System.Drawing.Size(71, 25)
		Me._comSenPrn1_0.TabIndex = 0
		Me._comSenPrn1_0.Tag = CType(0, Object)
		Me._comSenPrn1_0.Text = "完 了"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_0, "選択されたクラスを出力します")
		Me._comSenPrn1_0.UseVisualStyleBackColor = False
		'
		'_comSenPrn1_1
		'
		Me._comSenPrn1_1.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me._comSenPrn1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_1.Location = New System.Drawing.Point(88, 10)
		Me._comSenPrn1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_1.Name = "_comSenPrn1_1"
		Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_1.Size = New System.Drawing.Size(70, 25)
		Me._comSenPrn1_1.TabIndex = 5
		Me._comSenPrn1_1.Tag = CType(1, Object)
		Me._comSenPrn1_1.Text = "ｷｬﾝｾﾙ"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_1, "取りやめます")
		Me._comSenPrn1_1.UseVisualStyleBackColor = False
		'
		'_comSenPrn1_2
		'
		Me._comSenPrn1_2.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_2.Location = New System.Drawing.Point(162, 10)
		Me._comSenPrn1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_2.Name = "_comSenPrn1_2"
		Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_2.Size = New System.Drawing.Size(61, 25)
		Me._comSenPrn1_2.TabIndex = 4
		Me._comSenPrn1_2.Tag = CType(2, Object)
		Me._comSenPrn1_2.Text = "全選択"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_2, "すべての先生にチェックをつけます")
		Me._comSenPrn1_2.UseVisualStyleBackColor = False
		'
		'_comSenPrn1_3
		'
		Me._comSenPrn1_3.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_3.Location = New System.Drawing.Point(225, 10)
		Me._comSenPrn1_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_3.Name = "_comSenPrn1_3"
		Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_3.Size = New System.Drawing.Size(61, 25)
		Me._comSenPrn1_3.TabIndex = 3
		Me._comSenPrn1_3.Tag = CType(3, Object)
		Me._comSenPrn1_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
		Me._comSenPrn1_3.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.LblTeach)
		Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(10, 130)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(571, 41)
		Me.Frame2.TabIndex = 21
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "選択されている先生(科目：教室)"
		'
		'LblTeach
		'
		Me.LblTeach.BackColor = System.Drawing.Color.Transparent
		Me.LblTeach.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblTeach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.LblTeach.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblTeach.Location = New System.Drawing.Point(10, 18)
		Me.LblTeach.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.LblTeach.Name = "LblTeach"
		Me.LblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblTeach.Size = New System.Drawing.Size(571, 21)
		Me.LblTeach.TabIndex = 22
		Me.LblTeach.Text = "先生"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._Option2_0)
		Me.Frame3.Controls.Add(Me._Option2_1)
		Me.Frame3.Controls.Add(Me._Option2_2)
		Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(10, 90)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(571, 35)
		Me.Frame3.TabIndex = 15
		Me.Frame3.TabStop = False
		'
		'_Option2_0
		'
		Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_0.Checked = True
		Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_0.Location = New System.Drawing.Point(10, 12)
		Me._Option2_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option2_0.Name = "_Option2_0"
		Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_0.Size = New System.Drawing.Size(191, 15)
		Me._Option2_0.TabIndex = 18
		Me._Option2_0.TabStop = True
		Me._Option2_0.Tag = CType(0, Object)
		Me._Option2_0.Text = "１時限ごとの授業（通常）"
		Me._Option2_0.UseVisualStyleBackColor = False
		'
		'_Option2_1
		'
		Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_1.Enabled = False
		Me._Option2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_1.Location = New System.Drawing.Point(210, 12)
		Me._Option2_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option2_1.Name = "_Option2_1"
		Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_1.Size = New System.Drawing.Size(141, 15)
		Me._Option2_1.TabIndex = 17
		Me._Option2_1.TabStop = True
		Me._Option2_1.Tag = CType(1, Object)
		Me._Option2_1.Text = "２時限連続授業"
		Me._Option2_1.UseVisualStyleBackColor = False
		'
		'_Option2_2
		'
		Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option2_2.Enabled = False
		Me._Option2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option2_2.Location = New System.Drawing.Point(400, 12)
		Me._Option2_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option2_2.Name = "_Option2_2"
		Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option2_2.Size = New System.Drawing.Size(151, 15)
		Me._Option2_2.TabIndex = 16
		Me._Option2_2.TabStop = True
		Me._Option2_2.Tag = CType(2, Object)
		Me._Option2_2.Text = "３時限連続授業"
		Me._Option2_2.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._Option1_9)
		Me.Frame1.Controls.Add(Me.ComboZ)
		Me.Frame1.Controls.Add(Me._Option1_5)
		Me.Frame1.Controls.Add(Me._Option1_6)
		Me.Frame1.Controls.Add(Me._Option1_3)
		Me.Frame1.Controls.Add(Me._Option1_2)
		Me.Frame1.Controls.Add(Me._Option1_1)
		Me.Frame1.Controls.Add(Me._Option1_0)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(10, 35)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(571, 54)
		Me.Frame1.TabIndex = 10
		Me.Frame1.TabStop = False
		'
		'_Option1_9
		'
		Me._Option1_9.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_9.Location = New System.Drawing.Point(410, 10)
		Me._Option1_9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_9.Name = "_Option1_9"
		Me._Option1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_9.Size = New System.Drawing.Size(20, 18)
		Me._Option1_9.TabIndex = 25
		Me._Option1_9.TabStop = True
		Me._Option1_9.Tag = CType(9, Object)
		Me._Option1_9.UseVisualStyleBackColor = False
		Me._Option1_9.Visible = False
		'
		'ComboZ
		'
		Me.ComboZ.BackColor = System.Drawing.SystemColors.Window
		Me.ComboZ.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboZ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ComboZ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboZ.Location = New System.Drawing.Point(459, 30)
		Me.ComboZ.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.ComboZ.Name = "ComboZ"
		Me.ComboZ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboZ.Size = New System.Drawing.Size(108, 21)
		Me.ComboZ.TabIndex = 23
		Me.ComboZ.Visible = False
		'
		'_Option1_5
		'
		Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_5.Location = New System.Drawing.Point(10, 30)
		Me._Option1_5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_5.Name = "_Option1_5"
		Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_5.Size = New System.Drawing.Size(150, 21)
		Me._Option1_5.TabIndex = 20
		Me._Option1_5.TabStop = True
		Me._Option1_5.Tag = CType(5, Object)
		Me._Option1_5.Text = "２クラスの男女別展開"
		Me._Option1_5.UseVisualStyleBackColor = False
		'
		'_Option1_6
		'
		Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_6.Location = New System.Drawing.Point(160, 30)
		Me._Option1_6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_6.Name = "_Option1_6"
		Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_6.Size = New System.Drawing.Size(228, 21)
		Me._Option1_6.TabIndex = 19
		Me._Option1_6.TabStop = True
		Me._Option1_6.Tag = CType(6, Object)
		Me._Option1_6.Text = "１クラスを展開しての少人数制授業"
		Me._Option1_6.UseVisualStyleBackColor = False
		'
		'_Option1_3
		'
		Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_3.Location = New System.Drawing.Point(130, 10)
		Me._Option1_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_3.Name = "_Option1_3"
		Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_3.Size = New System.Drawing.Size(131, 21)
		Me._Option1_3.TabIndex = 14
		Me._Option1_3.TabStop = True
		Me._Option1_3.Tag = CType(3, Object)
		Me._Option1_3.Text = "１クラス単位のＴＴ"
		Me._Option1_3.UseVisualStyleBackColor = False
		'
		'_Option1_2
		'
		Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_2.Location = New System.Drawing.Point(430, 10)
		Me._Option1_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_2.Name = "_Option1_2"
		Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_2.Size = New System.Drawing.Size(135, 21)
		Me._Option1_2.TabIndex = 13
		Me._Option1_2.TabStop = True
		Me._Option1_2.Tag = CType(2, Object)
		Me._Option1_2.Text = "３クラス同時の展開"
		Me._Option1_2.UseVisualStyleBackColor = False
		'
		'_Option1_1
		'
		Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_1.Location = New System.Drawing.Point(270, 10)
		Me._Option1_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_1.Size = New System.Drawing.Size(141, 21)
		Me._Option1_1.TabIndex = 12
		Me._Option1_1.TabStop = True
		Me._Option1_1.Tag = CType(1, Object)
		Me._Option1_1.Text = "２クラス同時の展開"
		Me._Option1_1.UseVisualStyleBackColor = False
		'
		'_Option1_0
		'
		Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_0.Location = New System.Drawing.Point(10, 10)
		Me._Option1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_0.Size = New System.Drawing.Size(131, 21)
		Me._Option1_0.TabIndex = 11
		Me._Option1_0.TabStop = True
		Me._Option1_0.Tag = CType(0, Object)
		Me._Option1_0.Text = "同時に展開"
		Me._Option1_0.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(400, 34)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(61, 15)
		Me.Label3.TabIndex = 24
		Me.Label3.Text = "授業タイプ"
		'
		'_txtSenPrin_0
		'
		Me._txtSenPrin_0.AcceptsReturn = True
		Me._txtSenPrin_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtSenPrin_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._txtSenPrin_0.CausesValidation = False
		Me._txtSenPrin_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSenPrin_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtSenPrin_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSenPrin_0.Location = New System.Drawing.Point(10, 190)
		Me._txtSenPrin_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._txtSenPrin_0.MaxLength = 0
		Me._txtSenPrin_0.Name = "_txtSenPrin_0"
		Me._txtSenPrin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSenPrin_0.Size = New System.Drawing.Size(27, 20)
		Me._txtSenPrin_0.TabIndex = 0
		Me._txtSenPrin_0.TabStop = False
		Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me._txtSenPrin_0.Visible = False
		'
		'_comSenPrn1_5
		'
		Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_5.Location = New System.Drawing.Point(390, 10)
		Me._comSenPrn1_5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_5.Name = "_comSenPrn1_5"
		Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_5.Size = New System.Drawing.Size(71, 25)
		Me._comSenPrn1_5.TabIndex = 8
		Me._comSenPrn1_5.Tag = CType(5, Object)
		Me._comSenPrn1_5.Text = "変更分"
		Me._comSenPrn1_5.UseVisualStyleBackColor = False
		Me._comSenPrn1_5.Visible = False
		'
		'_chkSenPrn1_0
		'
		Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSenPrn1_0.Location = New System.Drawing.Point(20, 230)
		Me._chkSenPrn1_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
		Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSenPrn1_0.Size = New System.Drawing.Size(108, 19)
		Me._chkSenPrn1_0.TabIndex = 7
		Me._chkSenPrn1_0.UseVisualStyleBackColor = False
		Me._chkSenPrn1_0.Visible = False
		'
		'_comSenPrn1_4
		'
		Me._comSenPrn1_4.BackColor = System.Drawing.SystemColors.Control
		Me._comSenPrn1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._comSenPrn1_4.Enabled = False
		Me._comSenPrn1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._comSenPrn1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comSenPrn1_4.Location = New System.Drawing.Point(470, 10)
		Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._comSenPrn1_4.Name = "_comSenPrn1_4"
		Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comSenPrn1_4.Size = New System.Drawing.Size(101, 25)
		Me._comSenPrn1_4.TabIndex = 2
		Me._comSenPrn1_4.Tag = CType(4, Object)
		Me._comSenPrn1_4.Text = "表示頁切替"
		Me._comSenPrn1_4.UseVisualStyleBackColor = False
		Me._comSenPrn1_4.Visible = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(390, 10)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(81, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "ﾍﾙﾌﾟ"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'frmSClassSEL
		'
		Me.AcceptButton = Me._comSenPrn1_0
		Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me._comSenPrn1_1
		Me.ClientSize = New System.Drawing.Size(592, 278)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me._txtSenPrin_0)
		Me.Controls.Add(Me.Combo2)
		Me.Controls.Add(Me._comSenPrn1_5)
		Me.Controls.Add(Me._chkSenPrn1_0)
		Me.Controls.Add(Me._comSenPrn1_0)
		Me.Controls.Add(Me._comSenPrn1_1)
		Me.Controls.Add(Me._comSenPrn1_2)
		Me.Controls.Add(Me._comSenPrn1_3)
		Me.Controls.Add(Me._comSenPrn1_4)
		Me.Controls.Add(Me.Command1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Name = "frmSClassSEL"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "選択・合同・展開授業のクラス設定"
		Me.Frame2.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#End Region 
End Class
