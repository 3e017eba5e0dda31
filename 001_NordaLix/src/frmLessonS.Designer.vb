<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLessonS
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.MdiParent = mdi2019
		mdi2019.Show()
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
	Public WithEvents _OptGaku_5 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_4 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_3 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_2 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_1 As System.Windows.Forms.RadioButton
	Public WithEvents _OptGaku_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents _Command7_6 As System.Windows.Forms.Button
	Public WithEvents _Command7_5 As System.Windows.Forms.Button
	Public WithEvents _Command7_4 As System.Windows.Forms.Button
	Public WithEvents _Command7_3 As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _Command3_4 As System.Windows.Forms.Button
	Public WithEvents _Command3_3 As System.Windows.Forms.Button
	Public WithEvents _Command3_2 As System.Windows.Forms.Button
	Public WithEvents _Command3_0 As System.Windows.Forms.Button
	Public WithEvents _Command3_1 As System.Windows.Forms.Button
	Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture2_41 As System.Windows.Forms.PictureBox
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _Text1_2 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents comMODE As System.Windows.Forms.Button
	Public WithEvents _txtName_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtName_0 As System.Windows.Forms.TextBox
	Public WithEvents Picture3 As System.Windows.Forms.PictureBox
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents PicJ As System.Windows.Forms.PictureBox
	Public WithEvents PicY As System.Windows.Forms.PictureBox
	Public WithEvents lblLesson As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLessonS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me._Command3_4 = New System.Windows.Forms.Button
		Me._Command3_3 = New System.Windows.Forms.Button
		Me._Command3_2 = New System.Windows.Forms.Button
		Me._Command3_0 = New System.Windows.Forms.Button
		Me._Command3_1 = New System.Windows.Forms.Button
		Me._Picture2_1 = New System.Windows.Forms.PictureBox
		Me._Picture2_41 = New System.Windows.Forms.PictureBox
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.PicJ = New System.Windows.Forms.PictureBox
		Me.PicY = New System.Windows.Forms.PictureBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._OptGaku_5 = New System.Windows.Forms.RadioButton
		Me._OptGaku_4 = New System.Windows.Forms.RadioButton
		Me._OptGaku_3 = New System.Windows.Forms.RadioButton
		Me._OptGaku_2 = New System.Windows.Forms.RadioButton
		Me._OptGaku_1 = New System.Windows.Forms.RadioButton
		Me._OptGaku_0 = New System.Windows.Forms.RadioButton
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Command9 = New System.Windows.Forms.Button
		Me.Command10 = New System.Windows.Forms.Button
		Me._Command7_6 = New System.Windows.Forms.Button
		Me._Command7_5 = New System.Windows.Forms.Button
		Me._Command7_4 = New System.Windows.Forms.Button
		Me._Command7_3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me._Text1_2 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.comMODE = New System.Windows.Forms.Button
		Me._txtName_2 = New System.Windows.Forms.TextBox
		Me._txtName_1 = New System.Windows.Forms.TextBox
		Me._txtName_0 = New System.Windows.Forms.TextBox
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.lblLesson = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Frame2.SuspendLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(5, 69)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(232, 13)
		Me.Check1.TabIndex = 36
		Me.Check1.Text = "授業としてカウントしない(ノーカウント)"
		Me.ToolTip1.SetToolTip(Me.Check1, "会議など授業としてカウントしたくない科目にチェックを付けます")
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(85, 49)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(72, 18)
		Me.Combo2.TabIndex = 33
		Me.ToolTip1.SetToolTip(Me.Combo2, "学年を選択します（省略可）")
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Location = New System.Drawing.Point(5, 49)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(72, 18)
		Me.Combo1.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.Combo1, "特別教室で授業する場合に指定します")
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me._Command3_4)
		Me.Frame2.Controls.Add(Me._Command3_3)
		Me.Frame2.Controls.Add(Me._Command3_2)
		Me.Frame2.Controls.Add(Me._Command3_0)
		Me.Frame2.Controls.Add(Me._Command3_1)
		Me.Frame2.Controls.Add(Me._Picture2_1)
		Me.Frame2.Controls.Add(Me._Picture2_41)
		Me.Frame2.Controls.Add(Me._Label2_1)
		Me.Frame2.Controls.Add(Me._Label2_0)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(5, 139)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(81, 153)
		Me.Frame2.TabIndex = 27
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "設定モード"
		Me.ToolTip1.SetToolTip(Me.Frame2, "右の時間割をクリックして設定")
		'
		'_Command3_4
		'
		Me._Command3_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_4.Location = New System.Drawing.Point(5, 94)
		Me._Command3_4.Name = "_Command3_4"
		Me._Command3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_4.Size = New System.Drawing.Size(71, 17)
		Me._Command3_4.TabIndex = 47
		Me._Command3_4.Tag = 4
		Me._Command3_4.Text = "2・4を禁制に"
		Me.ToolTip1.SetToolTip(Me._Command3_4, "右の基本設定を貼付用に記憶します")
		Me._Command3_4.UseVisualStyleBackColor = False
		'
		'_Command3_3
		'
		Me._Command3_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_3.Location = New System.Drawing.Point(40, 111)
		Me._Command3_3.Name = "_Command3_3"
		Me._Command3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_3.Size = New System.Drawing.Size(35, 17)
		Me._Command3_3.TabIndex = 39
		Me._Command3_3.Tag = 3
		Me._Command3_3.Text = "全解除"
		Me.ToolTip1.SetToolTip(Me._Command3_3, "右の基本設定を貼付用に記憶します")
		Me._Command3_3.UseVisualStyleBackColor = False
		'
		'_Command3_2
		'
		Me._Command3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_2.Location = New System.Drawing.Point(5, 111)
		Me._Command3_2.Name = "_Command3_2"
		Me._Command3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_2.Size = New System.Drawing.Size(35, 17)
		Me._Command3_2.TabIndex = 38
		Me._Command3_2.Tag = 2
		Me._Command3_2.Text = "全禁制"
		Me.ToolTip1.SetToolTip(Me._Command3_2, "右の基本設定を貼付用に記憶します")
		Me._Command3_2.UseVisualStyleBackColor = False
		'
		'_Command3_0
		'
		Me._Command3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command3_0.Location = New System.Drawing.Point(5, 132)
		Me._Command3_0.Name = "_Command3_0"
		Me._Command3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_0.Size = New System.Drawing.Size(35, 17)
		Me._Command3_0.TabIndex = 16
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
		Me._Command3_1.Location = New System.Drawing.Point(40, 132)
		Me._Command3_1.Name = "_Command3_1"
		Me._Command3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command3_1.Size = New System.Drawing.Size(35, 17)
		Me._Command3_1.TabIndex = 17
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
		Me._Picture2_1.Location = New System.Drawing.Point(27, 72)
		Me._Picture2_1.Name = "_Picture2_1"
		Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_1.Size = New System.Drawing.Size(19, 17)
		Me._Picture2_1.TabIndex = 29
		Me._Picture2_1.TabStop = False
		Me._Picture2_1.Tag = 1
		Me.ToolTip1.SetToolTip(Me._Picture2_1, "授業を配置できる時間")
		'
		'_Picture2_41
		'
		Me._Picture2_41.BackColor = System.Drawing.SystemColors.Window
		Me._Picture2_41.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture2_41.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture2_41.Location = New System.Drawing.Point(27, 32)
		Me._Picture2_41.Name = "_Picture2_41"
		Me._Picture2_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture2_41.Size = New System.Drawing.Size(19, 17)
		Me._Picture2_41.TabIndex = 28
		Me._Picture2_41.TabStop = False
		Me._Picture2_41.Tag = 33
		Me.ToolTip1.SetToolTip(Me._Picture2_41, "禁制の時間から授業の配置を開始しません")
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(18, 58)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(38, 11)
		Me._Label2_1.TabIndex = 32
		Me._Label2_1.Text = "授業可"
		'
		'_Label2_0
		'
		Me._Label2_0.AutoSize = True
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(18, 18)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(49, 11)
		Me._Label2_0.TabIndex = 31
		Me._Label2_0.Text = "科目禁制"
		'
		'Check3
		'
		Me.Check3.BackColor = System.Drawing.SystemColors.Control
		Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check3.Location = New System.Drawing.Point(5, 82)
		Me.Check3.Name = "Check3"
		Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check3.Size = New System.Drawing.Size(259, 13)
		Me.Check3.TabIndex = 46
		Me.Check3.Text = "２単位の時二日連続で配置しない(連続不可)"
		Me.ToolTip1.SetToolTip(Me.Check3, "チェックがあると２単位の時に二日連続で配置しません")
		Me.Check3.UseVisualStyleBackColor = False
		'
		'Check4
		'
		Me.Check4.BackColor = System.Drawing.SystemColors.Control
		Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check4.Location = New System.Drawing.Point(5, 95)
		Me.Check4.Name = "Check4"
		Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check4.Size = New System.Drawing.Size(259, 13)
		Me.Check4.TabIndex = 50
		Me.Check4.Text = "２単位の時どちらか一つは午前に配置"
		Me.ToolTip1.SetToolTip(Me.Check4, "チェックがあると二単位のときどちらか一つは午前に配置します")
		Me.Check4.UseVisualStyleBackColor = False
		'
		'Check2
		'
		Me.Check2.BackColor = System.Drawing.SystemColors.Control
		Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Check2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2.Location = New System.Drawing.Point(5, 109)
		Me.Check2.Name = "Check2"
		Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2.Size = New System.Drawing.Size(333, 13)
		Me.Check2.TabIndex = 45
		Me.Check2.Text = "１日に２度授業しない指定でも1日２時限まで配置(２時限可)"
		Me.ToolTip1.SetToolTip(Me.Check2, "全体オプションで同じ授業を一日に二度授業しない場合でも、２時限まで配置可能にします")
		Me.Check2.UseVisualStyleBackColor = False
		'
		'PicJ
		'
		Me.PicJ.BackColor = System.Drawing.SystemColors.Control
		Me.PicJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicJ.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicJ.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicJ.Location = New System.Drawing.Point(0, 12)
		Me.PicJ.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
		Me.PicJ.Name = "PicJ"
		Me.PicJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicJ.Size = New System.Drawing.Size(12, 167)
		Me.PicJ.TabIndex = 49
		Me.PicJ.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicJ, "Ｆ１キーでヘルプ表示")
		'
		'PicY
		'
		Me.PicY.BackColor = System.Drawing.SystemColors.Control
		Me.PicY.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicY.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PicY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.PicY.Location = New System.Drawing.Point(15, 0)
		Me.PicY.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.PicY.Name = "PicY"
		Me.PicY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicY.Size = New System.Drawing.Size(284, 9)
		Me.PicY.TabIndex = 48
		Me.PicY.TabStop = False
		Me.ToolTip1.SetToolTip(Me.PicY, "Ｆ１キーでヘルプ表示")
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._OptGaku_5)
		Me.Frame1.Controls.Add(Me._OptGaku_4)
		Me.Frame1.Controls.Add(Me._OptGaku_3)
		Me.Frame1.Controls.Add(Me._OptGaku_2)
		Me.Frame1.Controls.Add(Me._OptGaku_1)
		Me.Frame1.Controls.Add(Me._OptGaku_0)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(240, 3)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(58, 95)
		Me.Frame1.TabIndex = 22
		Me.Frame1.TabStop = False
		'
		'_OptGaku_5
		'
		Me._OptGaku_5.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_5.Location = New System.Drawing.Point(7, 78)
		Me._OptGaku_5.Name = "_OptGaku_5"
		Me._OptGaku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_5.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_5.TabIndex = 12
		Me._OptGaku_5.Tag = "5"
		Me._OptGaku_5.Text = "他"
		Me._OptGaku_5.UseVisualStyleBackColor = False
		'
		'_OptGaku_4
		'
		Me._OptGaku_4.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_4.Location = New System.Drawing.Point(7, 64)
		Me._OptGaku_4.Name = "_OptGaku_4"
		Me._OptGaku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_4.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_4.TabIndex = 11
		Me._OptGaku_4.Tag = "4"
		Me._OptGaku_4.Text = "大"
		Me._OptGaku_4.UseVisualStyleBackColor = False
		'
		'_OptGaku_3
		'
		Me._OptGaku_3.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_3.Location = New System.Drawing.Point(7, 50)
		Me._OptGaku_3.Name = "_OptGaku_3"
		Me._OptGaku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_3.Size = New System.Drawing.Size(48, 13)
		Me._OptGaku_3.TabIndex = 10
		Me._OptGaku_3.Tag = "3"
		Me._OptGaku_3.Text = "高専"
		Me._OptGaku_3.UseVisualStyleBackColor = False
		'
		'_OptGaku_2
		'
		Me._OptGaku_2.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_2.Checked = True
		Me._OptGaku_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_2.Location = New System.Drawing.Point(7, 36)
		Me._OptGaku_2.Name = "_OptGaku_2"
		Me._OptGaku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_2.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_2.TabIndex = 9
		Me._OptGaku_2.TabStop = True
		Me._OptGaku_2.Tag = "2"
		Me._OptGaku_2.Text = "高"
		Me._OptGaku_2.UseVisualStyleBackColor = False
		'
		'_OptGaku_1
		'
		Me._OptGaku_1.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_1.Location = New System.Drawing.Point(7, 22)
		Me._OptGaku_1.Name = "_OptGaku_1"
		Me._OptGaku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_1.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_1.TabIndex = 8
		Me._OptGaku_1.Tag = "1"
		Me._OptGaku_1.Text = "中"
		Me._OptGaku_1.UseVisualStyleBackColor = False
		'
		'_OptGaku_0
		'
		Me._OptGaku_0.BackColor = System.Drawing.SystemColors.Control
		Me._OptGaku_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._OptGaku_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._OptGaku_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._OptGaku_0.Location = New System.Drawing.Point(7, 8)
		Me._OptGaku_0.Name = "_OptGaku_0"
		Me._OptGaku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._OptGaku_0.Size = New System.Drawing.Size(35, 13)
		Me._OptGaku_0.TabIndex = 7
		Me._OptGaku_0.Tag = "0"
		Me._OptGaku_0.Text = "小"
		Me._OptGaku_0.UseVisualStyleBackColor = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(7, 115)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(72, 20)
		Me.Command6.TabIndex = 34
		Me.Command6.Text = "カラー設定"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(7, 51)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(72, 19)
		Me.Command5.TabIndex = 6
		Me.Command5.Text = "前へ"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(7, 31)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(72, 19)
		Me.Command4.TabIndex = 5
		Me.Command4.Text = "次へ"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Command9)
		Me.Frame3.Controls.Add(Me.Command10)
		Me.Frame3.Controls.Add(Me._Command7_6)
		Me.Frame3.Controls.Add(Me._Command7_5)
		Me.Frame3.Controls.Add(Me._Command7_4)
		Me.Frame3.Controls.Add(Me._Command7_3)
		Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(5, 139)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(81, 153)
		Me.Frame3.TabIndex = 30
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "手直しモード"
		Me.Frame3.Visible = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(5, 111)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(72, 18)
		Me.Command9.TabIndex = 44
		Me.Command9.Text = "一手戻し"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(5, 131)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(72, 18)
		Me.Command10.TabIndex = 43
		Me.Command10.Text = "一手戻しUndo"
		Me.Command10.UseVisualStyleBackColor = False
		'
		'_Command7_6
		'
		Me._Command7_6.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_6.Location = New System.Drawing.Point(5, 83)
		Me._Command7_6.Name = "_Command7_6"
		Me._Command7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_6.Size = New System.Drawing.Size(72, 17)
		Me._Command7_6.TabIndex = 42
		Me._Command7_6.Tag = "6"
		Me._Command7_6.Text = "駒入れ"
		Me._Command7_6.UseVisualStyleBackColor = False
		'
		'_Command7_5
		'
		Me._Command7_5.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_5.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_5.Location = New System.Drawing.Point(5, 62)
		Me._Command7_5.Name = "_Command7_5"
		Me._Command7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_5.Size = New System.Drawing.Size(72, 17)
		Me._Command7_5.TabIndex = 41
		Me._Command7_5.Tag = "5"
		Me._Command7_5.Text = "駒はずし"
		Me._Command7_5.UseVisualStyleBackColor = False
		'
		'_Command7_4
		'
		Me._Command7_4.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_4.Location = New System.Drawing.Point(5, 40)
		Me._Command7_4.Name = "_Command7_4"
		Me._Command7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_4.Size = New System.Drawing.Size(72, 17)
		Me._Command7_4.TabIndex = 40
		Me._Command7_4.Tag = "4"
		Me._Command7_4.Text = "通常授業へ"
		Me._Command7_4.UseVisualStyleBackColor = False
		'
		'_Command7_3
		'
		Me._Command7_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command7_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command7_3.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me._Command7_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command7_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Command7_3.Location = New System.Drawing.Point(5, 19)
		Me._Command7_3.Name = "_Command7_3"
		Me._Command7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command7_3.Size = New System.Drawing.Size(72, 17)
		Me._Command7_3.TabIndex = 37
		Me._Command7_3.Tag = "3"
		Me._Command7_3.Text = "確定授業へ"
		Me._Command7_3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.Enabled = False
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(7, 94)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(72, 18)
		Me.Command2.TabIndex = 15
		Me.Command2.Text = "手直しへ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(15, 12)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(284, 167)
		Me.Picture1.TabIndex = 25
		Me.Picture1.TabStop = False
		'
		'_Text1_2
		'
		Me._Text1_2.AcceptsReturn = True
		Me._Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._Text1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Text1_2.Location = New System.Drawing.Point(165, 49)
		Me._Text1_2.MaxLength = 0
		Me._Text1_2.Name = "_Text1_2"
		Me._Text1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text1_2.Size = New System.Drawing.Size(72, 18)
		Me._Text1_2.TabIndex = 4
		Me._Text1_2.Text = "１年"
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(7, 7)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(72, 21)
		Me.Command1.TabIndex = 13
		Me.Command1.Text = "閉じる"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'comMODE
		'
		Me.comMODE.BackColor = System.Drawing.SystemColors.Control
		Me.comMODE.Cursor = System.Windows.Forms.Cursors.Default
		Me.comMODE.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.comMODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comMODE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comMODE.Location = New System.Drawing.Point(7, 73)
		Me.comMODE.Name = "comMODE"
		Me.comMODE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comMODE.Size = New System.Drawing.Size(72, 18)
		Me.comMODE.TabIndex = 14
		Me.comMODE.Text = "上部を隠す"
		Me.comMODE.UseVisualStyleBackColor = False
		'
		'_txtName_2
		'
		Me._txtName_2.AcceptsReturn = True
		Me._txtName_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_2.Location = New System.Drawing.Point(165, 17)
		Me._txtName_2.MaxLength = 0
		Me._txtName_2.Name = "_txtName_2"
		Me._txtName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_2.Size = New System.Drawing.Size(69, 18)
		Me._txtName_2.TabIndex = 2
		Me._txtName_2.Tag = 2
		Me._txtName_2.Text = "新規"
		'
		'_txtName_1
		'
		Me._txtName_1.AcceptsReturn = True
		Me._txtName_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_1.Location = New System.Drawing.Point(85, 17)
		Me._txtName_1.MaxLength = 0
		Me._txtName_1.Name = "_txtName_1"
		Me._txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_1.Size = New System.Drawing.Size(69, 18)
		Me._txtName_1.TabIndex = 1
		Me._txtName_1.Tag = 1
		Me._txtName_1.Text = "新規"
		'
		'_txtName_0
		'
		Me._txtName_0.AcceptsReturn = True
		Me._txtName_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtName_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtName_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._txtName_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtName_0.Location = New System.Drawing.Point(5, 17)
		Me._txtName_0.MaxLength = 0
		Me._txtName_0.Name = "_txtName_0"
		Me._txtName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtName_0.Size = New System.Drawing.Size(75, 18)
		Me._txtName_0.TabIndex = 0
		Me._txtName_0.Tag = 0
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
		Me.Picture3.Size = New System.Drawing.Size(89, 313)
		Me.Picture3.TabIndex = 35
		Me.Picture3.TabStop = False
		'
		'lblLesson
		'
		Me.lblLesson.BackColor = System.Drawing.Color.Transparent
		Me.lblLesson.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLesson.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLesson.Location = New System.Drawing.Point(70, 146)
		Me.lblLesson.Name = "lblLesson"
		Me.lblLesson.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLesson.Size = New System.Drawing.Size(10, 9)
		Me.lblLesson.TabIndex = 26
		Me.lblLesson.Text = "0"
		Me.lblLesson.UseMnemonic = False
		Me.lblLesson.Visible = False
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(13, 37)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(49, 11)
		Me._Label1_5.TabIndex = 24
		Me._Label1_5.Text = "使用教室"
		Me._Label1_5.UseMnemonic = False
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(173, 37)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(45, 11)
		Me._Label1_4.TabIndex = 23
		Me._Label1_4.Text = "科・ｺﾒﾝﾄ"
		Me._Label1_4.UseMnemonic = False
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(93, 37)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(27, 11)
		Me._Label1_3.TabIndex = 21
		Me._Label1_3.Text = "学年"
		Me._Label1_3.UseMnemonic = False
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(173, 5)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(35, 11)
		Me._Label1_2.TabIndex = 20
		Me._Label1_2.Text = "略称２"
		Me._Label1_2.UseMnemonic = False
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(89, 5)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(35, 11)
		Me._Label1_1.TabIndex = 19
		Me._Label1_1.Text = "略称１"
		Me._Label1_1.UseMnemonic = False
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(13, 5)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(38, 11)
		Me._Label1_0.TabIndex = 18
		Me._Label1_0.Text = "科目名"
		Me._Label1_0.UseMnemonic = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.AutoSize = True
		Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(403, 319)
		Me.TableLayoutPanel1.TabIndex = 51
		'
		'Panel3
		'
		Me.Panel3.AutoSize = True
		Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel3.Controls.Add(Me.TableLayoutPanel2)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(98, 134)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(302, 182)
		Me.Panel3.TabIndex = 2
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = True
		Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.TableLayoutPanel2.ColumnCount = 2
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 96.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.PicJ, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.PicY, 1, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.Picture1, 1, 1)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 2
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(302, 182)
		Me.TableLayoutPanel2.TabIndex = 0
		'
		'Panel1
		'
		Me.Panel1.AutoSize = True
		Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel1.Controls.Add(Me.Frame3)
		Me.Panel1.Controls.Add(Me.comMODE)
		Me.Panel1.Controls.Add(Me.Command6)
		Me.Panel1.Controls.Add(Me.Command1)
		Me.Panel1.Controls.Add(Me.Command2)
		Me.Panel1.Controls.Add(Me.Command5)
		Me.Panel1.Controls.Add(Me.Frame2)
		Me.Panel1.Controls.Add(Me.Command4)
		Me.Panel1.Controls.Add(Me.Picture3)
		Me.Panel1.Controls.Add(Me.lblLesson)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(3, 3)
		Me.Panel1.Name = "Panel1"
		Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
		Me.Panel1.Size = New System.Drawing.Size(89, 313)
		Me.Panel1.TabIndex = 0
		'
		'Panel2
		'
		Me.Panel2.AutoSize = True
		Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel2.Controls.Add(Me.Frame1)
		Me.Panel2.Controls.Add(Me._Label1_0)
		Me.Panel2.Controls.Add(Me.Check1)
		Me.Panel2.Controls.Add(Me._Label1_1)
		Me.Panel2.Controls.Add(Me.Combo2)
		Me.Panel2.Controls.Add(Me._Label1_2)
		Me.Panel2.Controls.Add(Me.Combo1)
		Me.Panel2.Controls.Add(Me._Label1_3)
		Me.Panel2.Controls.Add(Me._Text1_2)
		Me.Panel2.Controls.Add(Me._Label1_4)
		Me.Panel2.Controls.Add(Me._txtName_2)
		Me.Panel2.Controls.Add(Me._Label1_5)
		Me.Panel2.Controls.Add(Me._txtName_1)
		Me.Panel2.Controls.Add(Me.Check2)
		Me.Panel2.Controls.Add(Me._txtName_0)
		Me.Panel2.Controls.Add(Me.Check4)
		Me.Panel2.Controls.Add(Me.Check3)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(98, 3)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(302, 125)
		Me.Panel2.TabIndex = 1
		'
		'frmLessonS
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(403, 319)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 25)
		Me.Name = "frmLessonS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "科目の詳細"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicJ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PicY, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region 
End Class
