<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalChilSet2
#Region "Windows フォーム デザイナーで生成されたコードです "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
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
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _Command1_2 As System.Windows.Forms.Button
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents txtGyoji As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo0 As System.Windows.Forms.ComboBox
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_2 As System.Windows.Forms.Button
    Public WithEvents _picBOX_0 As System.Windows.Forms.PictureBox
    Public WithEvents _picBOX_1 As System.Windows.Forms.PictureBox
    Public WithEvents _picBOX_3 As System.Windows.Forms.PictureBox
    Public WithEvents _ComOkCancel_1 As System.Windows.Forms.Button
    Public WithEvents _ComOkCancel_0 As System.Windows.Forms.Button
    Public WithEvents picDaySet As System.Windows.Forms.PictureBox
    Public WithEvents txtGyoji1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalChilSet2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Command1_2 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Label4_1 = New System.Windows.Forms.Label()
        Me._Label4_0 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me.txtGyoji = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me._Command2_1 = New System.Windows.Forms.Button()
        Me._Command2_0 = New System.Windows.Forms.Button()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Combo0 = New System.Windows.Forms.ComboBox()
        Me._Command1_0 = New System.Windows.Forms.Button()
        Me._ComOkCancel_2 = New System.Windows.Forms.Button()
        Me._picBOX_0 = New System.Windows.Forms.PictureBox()
        Me._picBOX_1 = New System.Windows.Forms.PictureBox()
        Me._picBOX_3 = New System.Windows.Forms.PictureBox()
        Me._ComOkCancel_1 = New System.Windows.Forms.Button()
        Me._ComOkCancel_0 = New System.Windows.Forms.Button()
        Me.picDaySet = New System.Windows.Forms.PictureBox()
        Me.txtGyoji1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmd5 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me._ComCal_0 = New System.Windows.Forms.Button()
        Me._ComCal_1 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Frame1.SuspendLayout()
        CType(Me._picBOX_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._picBOX_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._picBOX_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDaySet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Command1_2
        '
        Me._Command1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_2.Location = New System.Drawing.Point(277, 45)
        Me._Command1_2.Name = "_Command1_2"
        Me._Command1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_2.Size = New System.Drawing.Size(85, 19)
        Me._Command1_2.TabIndex = 10
        Me._Command1_2.Tag = 2
        Me._Command1_2.Text = "行事の設定"
        Me._Command1_2.UseVisualStyleBackColor = False
        Me._Command1_2.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Label4_1)
        Me.Frame1.Controls.Add(Me._Label4_0)
        Me.Frame1.Controls.Add(Me._Label2_2)
        Me.Frame1.Controls.Add(Me._Label2_1)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 65)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(483, 73)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Location = New System.Drawing.Point(125, 41)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(355, 26)
        Me._Label4_1.TabIndex = 26
        Me._Label4_1.Tag = 1
        Me._Label4_1.Text = "入学式"
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Location = New System.Drawing.Point(125, 11)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(355, 26)
        Me._Label4_0.TabIndex = 25
        Me._Label4_0.Tag = 0
        Me._Label4_0.Text = "入学式"
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_2.Location = New System.Drawing.Point(5, 41)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(113, 11)
        Me._Label2_2.TabIndex = 24
        Me._Label2_2.Tag = 2
        Me._Label2_2.Text = "今回取り込む時間割"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(5, 11)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(113, 11)
        Me._Label2_1.TabIndex = 23
        Me._Label2_1.Tag = 1
        Me._Label2_1.Text = "前回取込んだ時間割"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Command1_1
        '
        Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_1.Location = New System.Drawing.Point(188, 45)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_1.Size = New System.Drawing.Size(85, 19)
        Me._Command1_1.TabIndex = 9
        Me._Command1_1.Tag = 1
        Me._Command1_1.Text = "取込み全削除"
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        'txtGyoji
        '
        Me.txtGyoji.AcceptsReturn = True
        Me.txtGyoji.BackColor = System.Drawing.SystemColors.Window
        Me.txtGyoji.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGyoji.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGyoji.Location = New System.Drawing.Point(34, 25)
        Me.txtGyoji.MaxLength = 0
        Me.txtGyoji.Name = "txtGyoji"
        Me.txtGyoji.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGyoji.Size = New System.Drawing.Size(121, 19)
        Me.txtGyoji.TabIndex = 20
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(201, 32)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(81, 20)
        Me.Combo2.TabIndex = 19
        '
        '_Command2_1
        '
        Me._Command2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_1.Location = New System.Drawing.Point(45, 45)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_1.Size = New System.Drawing.Size(41, 17)
        Me._Command2_1.TabIndex = 7
        Me._Command2_1.Tag = 1
        Me._Command2_1.Text = ">>"
        Me._Command2_1.UseVisualStyleBackColor = False
        '
        '_Command2_0
        '
        Me._Command2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command2_0.Location = New System.Drawing.Point(3, 45)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command2_0.Size = New System.Drawing.Size(41, 17)
        Me._Command2_0.TabIndex = 6
        Me._Command2_0.Tag = 0
        Me._Command2_0.Text = "<<"
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(105, 32)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(81, 20)
        Me.Combo1.TabIndex = 16
        '
        'Combo0
        '
        Me.Combo0.BackColor = System.Drawing.SystemColors.Window
        Me.Combo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo0.Location = New System.Drawing.Point(9, 32)
        Me.Combo0.Name = "Combo0"
        Me.Combo0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo0.Size = New System.Drawing.Size(81, 20)
        Me.Combo0.TabIndex = 15
        '
        '_Command1_0
        '
        Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Command1_0.Location = New System.Drawing.Point(99, 45)
        Me._Command1_0.Name = "_Command1_0"
        Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command1_0.Size = New System.Drawing.Size(85, 19)
        Me._Command1_0.TabIndex = 8
        Me._Command1_0.Tag = 0
        Me._Command1_0.Text = "時間割の取込"
        Me._Command1_0.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_2
        '
        Me._ComOkCancel_2.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_2.Location = New System.Drawing.Point(131, 3)
        Me._ComOkCancel_2.Name = "_ComOkCancel_2"
        Me._ComOkCancel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_2.Size = New System.Drawing.Size(60, 20)
        Me._ComOkCancel_2.TabIndex = 4
        Me._ComOkCancel_2.Tag = 2
        Me._ComOkCancel_2.Text = "ﾍﾙﾌﾟ"
        Me._ComOkCancel_2.UseVisualStyleBackColor = False
        '
        '_picBOX_0
        '
        Me._picBOX_0.BackColor = System.Drawing.Color.Red
        Me._picBOX_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picBOX_0.Location = New System.Drawing.Point(377, 3)
        Me._picBOX_0.Name = "_picBOX_0"
        Me._picBOX_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_0.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_0.TabIndex = 8
        Me._picBOX_0.TabStop = False
        Me._picBOX_0.Tag = 0
        '
        '_picBOX_1
        '
        Me._picBOX_1.BackColor = System.Drawing.Color.Cyan
        Me._picBOX_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_1.ForeColor = System.Drawing.Color.Cyan
        Me._picBOX_1.Location = New System.Drawing.Point(331, 3)
        Me._picBOX_1.Name = "_picBOX_1"
        Me._picBOX_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_1.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_1.TabIndex = 7
        Me._picBOX_1.TabStop = False
        Me._picBOX_1.Tag = 1
        '
        '_picBOX_3
        '
        Me._picBOX_3.BackColor = System.Drawing.Color.Yellow
        Me._picBOX_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picBOX_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._picBOX_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picBOX_3.Location = New System.Drawing.Point(424, 3)
        Me._picBOX_3.Name = "_picBOX_3"
        Me._picBOX_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picBOX_3.Size = New System.Drawing.Size(14, 14)
        Me._picBOX_3.TabIndex = 6
        Me._picBOX_3.TabStop = False
        Me._picBOX_3.Tag = 3
        '
        '_ComOkCancel_1
        '
        Me._ComOkCancel_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_1.Location = New System.Drawing.Point(67, 3)
        Me._ComOkCancel_1.Name = "_ComOkCancel_1"
        Me._ComOkCancel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_1.Size = New System.Drawing.Size(60, 20)
        Me._ComOkCancel_1.TabIndex = 3
        Me._ComOkCancel_1.Tag = 1
        Me._ComOkCancel_1.Text = "ｷｬﾝｾﾙ"
        Me._ComOkCancel_1.UseVisualStyleBackColor = False
        '
        '_ComOkCancel_0
        '
        Me._ComOkCancel_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComOkCancel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComOkCancel_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComOkCancel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComOkCancel_0.Location = New System.Drawing.Point(3, 3)
        Me._ComOkCancel_0.Name = "_ComOkCancel_0"
        Me._ComOkCancel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ComOkCancel_0.Size = New System.Drawing.Size(60, 20)
        Me._ComOkCancel_0.TabIndex = 2
        Me._ComOkCancel_0.Tag = 0
        Me._ComOkCancel_0.Text = "O K"
        Me._ComOkCancel_0.UseVisualStyleBackColor = False
        '
        'picDaySet
        '
        Me.picDaySet.BackColor = System.Drawing.SystemColors.Control
        Me.picDaySet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picDaySet.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDaySet.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.picDaySet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picDaySet.Location = New System.Drawing.Point(333, 20)
        Me.picDaySet.Name = "picDaySet"
        Me.picDaySet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picDaySet.Size = New System.Drawing.Size(131, 23)
        Me.picDaySet.TabIndex = 0
        Me.picDaySet.TabStop = False
        '
        'txtGyoji1
        '
        Me.txtGyoji1.BackColor = System.Drawing.SystemColors.Control
        Me.txtGyoji1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtGyoji1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtGyoji1.Location = New System.Drawing.Point(197, 27)
        Me.txtGyoji1.Name = "txtGyoji1"
        Me.txtGyoji1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGyoji1.Size = New System.Drawing.Size(130, 17)
        Me.txtGyoji1.TabIndex = 12
        Me.txtGyoji1.Text = "入学式"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(22, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "メモ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_0
        '
        Me._Label2_0.AutoSize = True
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(165, 27)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(29, 12)
        Me._Label2_0.TabIndex = 9
        Me._Label2_0.Tag = 0
        Me._Label2_0.Text = "行事"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(439, 3)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(29, 12)
        Me._Label1_3.TabIndex = 4
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "行事"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(392, 3)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(29, 12)
        Me._Label1_0.TabIndex = 3
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "休業"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(345, 3)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(29, 12)
        Me._Label1_1.TabIndex = 2
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "授業"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.ColumnHeadersVisible = False
        Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(0, 0)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.RowTemplate.Height = 21
        Me.Grid1.Size = New System.Drawing.Size(495, 287)
        Me.Grid1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmd5)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(194, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(115, 20)
        Me.Panel1.TabIndex = 29
        '
        'cmd5
        '
        Me.cmd5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmd5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd5.Location = New System.Drawing.Point(69, -1)
        Me.cmd5.Margin = New System.Windows.Forms.Padding(0)
        Me.cmd5.Name = "cmd5"
        Me.cmd5.Size = New System.Drawing.Size(44, 20)
        Me.cmd5.TabIndex = 5
        Me.cmd5.Text = "変更"
        Me.cmd5.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "通常授業"
        '
        '_ComCal_0
        '
        Me._ComCal_0.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_0.Location = New System.Drawing.Point(367, 45)
        Me._ComCal_0.Name = "_ComCal_0"
        Me._ComCal_0.Size = New System.Drawing.Size(32, 19)
        Me._ComCal_0.TabIndex = 11
        Me._ComCal_0.Tag = "0"
        Me._ComCal_0.Text = "▲"
        Me._ComCal_0.UseVisualStyleBackColor = False
        '
        '_ComCal_1
        '
        Me._ComCal_1.BackColor = System.Drawing.SystemColors.Control
        Me._ComCal_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ComCal_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._ComCal_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        Me._ComCal_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ComCal_1.Location = New System.Drawing.Point(403, 45)
        Me._ComCal_1.Name = "_ComCal_1"
        Me._ComCal_1.Size = New System.Drawing.Size(32, 19)
        Me._ComCal_1.TabIndex = 12
        Me._ComCal_1.Tag = "1"
        Me._ComCal_1.Text = "▼"
        Me._ComCal_1.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(501, 440)
        Me.TableLayoutPanel1.TabIndex = 30
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me._ComOkCancel_0)
        Me.Panel2.Controls.Add(Me._ComCal_0)
        Me.Panel2.Controls.Add(Me._Label1_1)
        Me.Panel2.Controls.Add(Me._ComCal_1)
        Me.Panel2.Controls.Add(Me._Label1_0)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me._Label1_3)
        Me.Panel2.Controls.Add(Me._Command1_2)
        Me.Panel2.Controls.Add(Me._Label2_0)
        Me.Panel2.Controls.Add(Me.Frame1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me._Command1_1)
        Me.Panel2.Controls.Add(Me.txtGyoji1)
        Me.Panel2.Controls.Add(Me.txtGyoji)
        Me.Panel2.Controls.Add(Me.picDaySet)
        Me.Panel2.Controls.Add(Me._Command2_1)
        Me.Panel2.Controls.Add(Me._ComOkCancel_1)
        Me.Panel2.Controls.Add(Me._Command2_0)
        Me.Panel2.Controls.Add(Me._picBOX_3)
        Me.Panel2.Controls.Add(Me._Command1_0)
        Me.Panel2.Controls.Add(Me._picBOX_1)
        Me.Panel2.Controls.Add(Me._ComOkCancel_2)
        Me.Panel2.Controls.Add(Me._picBOX_0)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(495, 141)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Combo0)
        Me.Panel3.Controls.Add(Me.Combo1)
        Me.Panel3.Controls.Add(Me.Combo2)
        Me.Panel3.Controls.Add(Me.Grid1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 150)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(495, 287)
        Me.Panel3.TabIndex = 1
        '
        'frmCalChilSet2
        '
        Me.AcceptButton = Me._ComOkCancel_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(501, 440)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(191, 160)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalChilSet2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "11月11日の授業設定"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me._picBOX_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._picBOX_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._picBOX_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDaySet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmd5 As System.Windows.Forms.Button
    Public WithEvents _ComCal_0 As System.Windows.Forms.Button
    Public WithEvents _ComCal_1 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
