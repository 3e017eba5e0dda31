<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMark
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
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
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Picture2_57 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_41 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_49 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_33 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_9 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_17 As System.Windows.Forms.PictureBox
    Public WithEvents _Label1_28 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents _Label1_7 As System.Windows.Forms.Label
    Public WithEvents _Label1_9 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Picture2_2 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_58 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_60 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_6 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_3 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_59 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_30 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_31 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_27 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_62 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_4 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_26 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_28 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_5 As System.Windows.Forms.PictureBox
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_8 As System.Windows.Forms.Label
    Public WithEvents _Label1_10 As System.Windows.Forms.Label
    Public WithEvents _Label1_11 As System.Windows.Forms.Label
    Public WithEvents _Label1_12 As System.Windows.Forms.Label
    Public WithEvents _Label1_15 As System.Windows.Forms.Label
    Public WithEvents _Label1_16 As System.Windows.Forms.Label
    Public WithEvents _Label1_17 As System.Windows.Forms.Label
    Public WithEvents _Label1_18 As System.Windows.Forms.Label
    Public WithEvents _Label1_13 As System.Windows.Forms.Label
    Public WithEvents _Label1_14 As System.Windows.Forms.Label
    Public WithEvents _Label1_19 As System.Windows.Forms.Label
    Public WithEvents _Label1_26 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Picture2_10 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_25 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_34 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_35 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_24 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_18 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_22 As System.Windows.Forms.PictureBox
    Public WithEvents _Label1_20 As System.Windows.Forms.Label
    Public WithEvents _Label1_21 As System.Windows.Forms.Label
    Public WithEvents _Label1_22 As System.Windows.Forms.Label
    Public WithEvents _Label1_23 As System.Windows.Forms.Label
    Public WithEvents _Label1_24 As System.Windows.Forms.Label
    Public WithEvents _Label1_25 As System.Windows.Forms.Label
    Public WithEvents _Label1_27 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public Label1() As System.Windows.Forms.Label
    Public Picture2() As System.Windows.Forms.PictureBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMark))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Picture2_57 = New System.Windows.Forms.PictureBox
        Me._Picture2_0 = New System.Windows.Forms.PictureBox
        Me._Picture2_1 = New System.Windows.Forms.PictureBox
        Me._Picture2_41 = New System.Windows.Forms.PictureBox
        Me._Picture2_49 = New System.Windows.Forms.PictureBox
        Me._Picture2_33 = New System.Windows.Forms.PictureBox
        Me._Picture2_9 = New System.Windows.Forms.PictureBox
        Me._Picture2_17 = New System.Windows.Forms.PictureBox
        Me._Label1_28 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._Label1_9 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Picture2_2 = New System.Windows.Forms.PictureBox
        Me._Picture2_58 = New System.Windows.Forms.PictureBox
        Me._Picture2_60 = New System.Windows.Forms.PictureBox
        Me._Picture2_6 = New System.Windows.Forms.PictureBox
        Me._Picture2_3 = New System.Windows.Forms.PictureBox
        Me._Picture2_59 = New System.Windows.Forms.PictureBox
        Me._Picture2_30 = New System.Windows.Forms.PictureBox
        Me._Picture2_31 = New System.Windows.Forms.PictureBox
        Me._Picture2_27 = New System.Windows.Forms.PictureBox
        Me._Picture2_62 = New System.Windows.Forms.PictureBox
        Me._Picture2_4 = New System.Windows.Forms.PictureBox
        Me._Picture2_26 = New System.Windows.Forms.PictureBox
        Me._Picture2_28 = New System.Windows.Forms.PictureBox
        Me._Picture2_5 = New System.Windows.Forms.PictureBox
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._Label1_10 = New System.Windows.Forms.Label
        Me._Label1_11 = New System.Windows.Forms.Label
        Me._Label1_12 = New System.Windows.Forms.Label
        Me._Label1_15 = New System.Windows.Forms.Label
        Me._Label1_16 = New System.Windows.Forms.Label
        Me._Label1_17 = New System.Windows.Forms.Label
        Me._Label1_18 = New System.Windows.Forms.Label
        Me._Label1_13 = New System.Windows.Forms.Label
        Me._Label1_14 = New System.Windows.Forms.Label
        Me._Label1_19 = New System.Windows.Forms.Label
        Me._Label1_26 = New System.Windows.Forms.Label
        Me._Picture2_10 = New System.Windows.Forms.PictureBox
        Me._Picture2_25 = New System.Windows.Forms.PictureBox
        Me._Picture2_34 = New System.Windows.Forms.PictureBox
        Me._Picture2_35 = New System.Windows.Forms.PictureBox
        Me._Picture2_24 = New System.Windows.Forms.PictureBox
        Me._Picture2_18 = New System.Windows.Forms.PictureBox
        Me._Picture2_22 = New System.Windows.Forms.PictureBox
        Me._Label1_20 = New System.Windows.Forms.Label
        Me._Label1_21 = New System.Windows.Forms.Label
        Me._Label1_22 = New System.Windows.Forms.Label
        Me._Label1_23 = New System.Windows.Forms.Label
        Me._Label1_24 = New System.Windows.Forms.Label
        Me._Label1_25 = New System.Windows.Forms.Label
        Me._Label1_27 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        CType(Me._Picture2_57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Picture2_22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Picture2_57
        '
        Me._Picture2_57.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_57.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_57.Location = New System.Drawing.Point(8, 63)
        Me._Picture2_57.Name = "_Picture2_57"
        Me._Picture2_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_57.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_57.TabIndex = 10
        Me._Picture2_57.TabStop = False
        Me._Picture2_57.Tag = 57
        Me.ToolTip1.SetToolTip(Me._Picture2_57, "基本設定で授業ありと設定した時限です")
        '
        '_Picture2_0
        '
        Me._Picture2_0.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_0.Location = New System.Drawing.Point(8, 15)
        Me._Picture2_0.Name = "_Picture2_0"
        Me._Picture2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_0.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_0.TabIndex = 8
        Me._Picture2_0.TabStop = False
        Me._Picture2_0.Tag = 0
        Me.ToolTip1.SetToolTip(Me._Picture2_0, "基本設定で授業しないと設定した時限です")
        '
        '_Picture2_1
        '
        Me._Picture2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_1.Location = New System.Drawing.Point(8, 39)
        Me._Picture2_1.Name = "_Picture2_1"
        Me._Picture2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_1.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_1.TabIndex = 7
        Me._Picture2_1.TabStop = False
        Me._Picture2_1.Tag = 1
        Me.ToolTip1.SetToolTip(Me._Picture2_1, "基本設定で授業ありと設定した時限です")
        '
        '_Picture2_41
        '
        Me._Picture2_41.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_41.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_41.Location = New System.Drawing.Point(8, 159)
        Me._Picture2_41.Name = "_Picture2_41"
        Me._Picture2_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_41.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_41.TabIndex = 6
        Me._Picture2_41.TabStop = False
        Me._Picture2_41.Tag = 41
        Me.ToolTip1.SetToolTip(Me._Picture2_41, "先生の詳細設定で禁制を設定した時限です")
        '
        '_Picture2_49
        '
        Me._Picture2_49.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_49.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_49.Location = New System.Drawing.Point(8, 183)
        Me._Picture2_49.Name = "_Picture2_49"
        Me._Picture2_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_49.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_49.TabIndex = 5
        Me._Picture2_49.TabStop = False
        Me._Picture2_49.Tag = 49
        Me.ToolTip1.SetToolTip(Me._Picture2_49, "科目と先生の両方の詳細設定で禁制を設定した時限です")
        '
        '_Picture2_33
        '
        Me._Picture2_33.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_33.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_33.Location = New System.Drawing.Point(8, 135)
        Me._Picture2_33.Name = "_Picture2_33"
        Me._Picture2_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_33.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_33.TabIndex = 4
        Me._Picture2_33.TabStop = False
        Me._Picture2_33.Tag = 33
        Me.ToolTip1.SetToolTip(Me._Picture2_33, "科目の詳細設定で禁制を設定した時限です")
        '
        '_Picture2_9
        '
        Me._Picture2_9.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_9.Location = New System.Drawing.Point(8, 87)
        Me._Picture2_9.Name = "_Picture2_9"
        Me._Picture2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_9.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_9.TabIndex = 3
        Me._Picture2_9.TabStop = False
        Me._Picture2_9.Tag = 9
        Me.ToolTip1.SetToolTip(Me._Picture2_9, "基本設定で土曜授業の振替元と設定した時限です")
        '
        '_Picture2_17
        '
        Me._Picture2_17.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_17.Location = New System.Drawing.Point(8, 111)
        Me._Picture2_17.Name = "_Picture2_17"
        Me._Picture2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_17.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_17.TabIndex = 2
        Me._Picture2_17.TabStop = False
        Me._Picture2_17.Tag = 17
        Me.ToolTip1.SetToolTip(Me._Picture2_17, "基本設定で土曜授業の振替先と設定した時限です")
        '
        '_Label1_28
        '
        Me._Label1_28.AutoSize = True
        Me._Label1_28.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_28.Location = New System.Drawing.Point(32, 65)
        Me._Label1_28.Name = "_Label1_28"
        Me._Label1_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_28.Size = New System.Drawing.Size(25, 11)
        Me._Label1_28.TabIndex = 17
        Me._Label1_28.Tag = 28
        Me._Label1_28.Text = "LHR"
        Me.ToolTip1.SetToolTip(Me._Label1_28, "基本設定でＬＨＲに設定した時限です")
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(32, 41)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(45, 11)
        Me._Label1_1.TabIndex = 16
        Me._Label1_1.Tag = 1
        Me._Label1_1.Text = "授業あり"
        Me.ToolTip1.SetToolTip(Me._Label1_1, "基本設定で授業ありと設定した時限です")
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(32, 114)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(60, 11)
        Me._Label1_4.TabIndex = 15
        Me._Label1_4.Tag = 4
        Me._Label1_4.Text = "土曜振替先"
        Me.ToolTip1.SetToolTip(Me._Label1_4, "基本設定で土曜授業の振替先と設定した時限です")
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(32, 90)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(60, 11)
        Me._Label1_5.TabIndex = 14
        Me._Label1_5.Tag = 5
        Me._Label1_5.Text = "土曜振替元"
        Me.ToolTip1.SetToolTip(Me._Label1_5, "基本設定で土曜授業の振替元と設定した時限です")
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(32, 187)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(71, 11)
        Me._Label1_6.TabIndex = 13
        Me._Label1_6.Tag = 6
        Me._Label1_6.Text = "科目先生禁制"
        Me.ToolTip1.SetToolTip(Me._Label1_6, "科目と先生の両方の詳細設定で禁制を設定した時限です")
        '
        '_Label1_7
        '
        Me._Label1_7.AutoSize = True
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_7.Location = New System.Drawing.Point(32, 138)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(49, 11)
        Me._Label1_7.TabIndex = 12
        Me._Label1_7.Tag = 7
        Me._Label1_7.Text = "科目禁制"
        Me.ToolTip1.SetToolTip(Me._Label1_7, "科目の詳細設定で禁制を設定した時限です")
        '
        '_Label1_9
        '
        Me._Label1_9.AutoSize = True
        Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_9.Location = New System.Drawing.Point(32, 162)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(49, 11)
        Me._Label1_9.TabIndex = 11
        Me._Label1_9.Tag = 9
        Me._Label1_9.Text = "先生禁制"
        Me.ToolTip1.SetToolTip(Me._Label1_9, "先生の詳細設定で禁制を設定した時限です")
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(32, 18)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(56, 11)
        Me._Label1_0.TabIndex = 9
        Me._Label1_0.Tag = 0
        Me._Label1_0.Text = "授業枠なし"
        Me.ToolTip1.SetToolTip(Me._Label1_0, "基本設定で授業しないと設定した時限です")
        '
        '_Picture2_2
        '
        Me._Picture2_2.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_2.Location = New System.Drawing.Point(8, 15)
        Me._Picture2_2.Name = "_Picture2_2"
        Me._Picture2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_2.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_2.TabIndex = 32
        Me._Picture2_2.TabStop = False
        Me._Picture2_2.Tag = 2
        Me.ToolTip1.SetToolTip(Me._Picture2_2, "基本授業の単駒の授業を示します")
        '
        '_Picture2_58
        '
        Me._Picture2_58.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_58.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_58.Location = New System.Drawing.Point(8, 39)
        Me._Picture2_58.Name = "_Picture2_58"
        Me._Picture2_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_58.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_58.TabIndex = 31
        Me._Picture2_58.TabStop = False
        Me._Picture2_58.Tag = 58
        Me.ToolTip1.SetToolTip(Me._Picture2_58, "基本授業の連駒（連続）の授業を示します")
        '
        '_Picture2_60
        '
        Me._Picture2_60.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_60.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_60.Location = New System.Drawing.Point(112, 87)
        Me._Picture2_60.Name = "_Picture2_60"
        Me._Picture2_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_60.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_60.TabIndex = 30
        Me._Picture2_60.TabStop = False
        Me._Picture2_60.Tag = 60
        Me.ToolTip1.SetToolTip(Me._Picture2_60, "選択授業の連駒（連続）の確定授業を示します")
        '
        '_Picture2_6
        '
        Me._Picture2_6.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_6.Location = New System.Drawing.Point(112, 15)
        Me._Picture2_6.Name = "_Picture2_6"
        Me._Picture2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_6.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_6.TabIndex = 29
        Me._Picture2_6.TabStop = False
        Me._Picture2_6.Tag = 6
        Me.ToolTip1.SetToolTip(Me._Picture2_6, "基本授業の単駒の確定授業を示します")
        '
        '_Picture2_3
        '
        Me._Picture2_3.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_3.Location = New System.Drawing.Point(8, 63)
        Me._Picture2_3.Name = "_Picture2_3"
        Me._Picture2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_3.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_3.TabIndex = 28
        Me._Picture2_3.TabStop = False
        Me._Picture2_3.Tag = 3
        Me.ToolTip1.SetToolTip(Me._Picture2_3, "選択授業の単駒の授業を示します")
        '
        '_Picture2_59
        '
        Me._Picture2_59.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_59.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_59.Location = New System.Drawing.Point(8, 87)
        Me._Picture2_59.Name = "_Picture2_59"
        Me._Picture2_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_59.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_59.TabIndex = 27
        Me._Picture2_59.TabStop = False
        Me._Picture2_59.Tag = 59
        Me.ToolTip1.SetToolTip(Me._Picture2_59, "選択授業の連駒（連続）の授業を示します")
        '
        '_Picture2_30
        '
        Me._Picture2_30.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_30.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_30.Location = New System.Drawing.Point(8, 111)
        Me._Picture2_30.Name = "_Picture2_30"
        Me._Picture2_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_30.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_30.TabIndex = 26
        Me._Picture2_30.TabStop = False
        Me._Picture2_30.Tag = 30
        Me.ToolTip1.SetToolTip(Me._Picture2_30, "同じ教室に設定された他の確定授業を示します")
        '
        '_Picture2_31
        '
        Me._Picture2_31.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_31.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_31.Location = New System.Drawing.Point(8, 135)
        Me._Picture2_31.Name = "_Picture2_31"
        Me._Picture2_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_31.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_31.TabIndex = 25
        Me._Picture2_31.TabStop = False
        Me._Picture2_31.Tag = 31
        Me.ToolTip1.SetToolTip(Me._Picture2_31, "同じ教室に設定された他の確定選択授業を示します")
        '
        '_Picture2_27
        '
        Me._Picture2_27.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_27.Location = New System.Drawing.Point(8, 159)
        Me._Picture2_27.Name = "_Picture2_27"
        Me._Picture2_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_27.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_27.TabIndex = 24
        Me._Picture2_27.TabStop = False
        Me._Picture2_27.Tag = 27
        Me.ToolTip1.SetToolTip(Me._Picture2_27, "関連する他の選択授業を示します")
        '
        '_Picture2_62
        '
        Me._Picture2_62.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_62.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_62.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_62.Location = New System.Drawing.Point(112, 39)
        Me._Picture2_62.Name = "_Picture2_62"
        Me._Picture2_62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_62.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_62.TabIndex = 23
        Me._Picture2_62.TabStop = False
        Me._Picture2_62.Tag = 62
        Me.ToolTip1.SetToolTip(Me._Picture2_62, "基本授業の連駒（連続）の確定授業を示します")
        '
        '_Picture2_4
        '
        Me._Picture2_4.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_4.Location = New System.Drawing.Point(112, 63)
        Me._Picture2_4.Name = "_Picture2_4"
        Me._Picture2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_4.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_4.TabIndex = 22
        Me._Picture2_4.TabStop = False
        Me._Picture2_4.Tag = 4
        Me.ToolTip1.SetToolTip(Me._Picture2_4, "選択授業の単駒の確定授業を示します")
        '
        '_Picture2_26
        '
        Me._Picture2_26.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_26.Location = New System.Drawing.Point(112, 111)
        Me._Picture2_26.Name = "_Picture2_26"
        Me._Picture2_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_26.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_26.TabIndex = 21
        Me._Picture2_26.TabStop = False
        Me._Picture2_26.Tag = 26
        Me.ToolTip1.SetToolTip(Me._Picture2_26, "同じ先生に設定された、他の確定選択授業を示します")
        '
        '_Picture2_28
        '
        Me._Picture2_28.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_28.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_28.Location = New System.Drawing.Point(112, 135)
        Me._Picture2_28.Name = "_Picture2_28"
        Me._Picture2_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_28.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_28.TabIndex = 20
        Me._Picture2_28.TabStop = False
        Me._Picture2_28.Tag = 28
        Me.ToolTip1.SetToolTip(Me._Picture2_28, "同じ先生に設定された他の確定選択授業を示します")
        '
        '_Picture2_5
        '
        Me._Picture2_5.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_5.Location = New System.Drawing.Point(112, 159)
        Me._Picture2_5.Name = "_Picture2_5"
        Me._Picture2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_5.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_5.TabIndex = 19
        Me._Picture2_5.TabStop = False
        Me._Picture2_5.Tag = 5
        Me.ToolTip1.SetToolTip(Me._Picture2_5, "提案を行っている授業と同じ駒を示します")
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(32, 16)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(66, 11)
        Me._Label1_2.TabIndex = 46
        Me._Label1_2.Tag = 2
        Me._Label1_2.Text = "基本授業(単)"
        Me.ToolTip1.SetToolTip(Me._Label1_2, "基本授業の単駒の授業を示します")
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(32, 40)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(66, 11)
        Me._Label1_3.TabIndex = 45
        Me._Label1_3.Tag = 3
        Me._Label1_3.Text = "基本授業(連)"
        Me.ToolTip1.SetToolTip(Me._Label1_3, "基本授業の連駒（連続）の授業を示します")
        '
        '_Label1_8
        '
        Me._Label1_8.AutoSize = True
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_8.Location = New System.Drawing.Point(136, 16)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(88, 11)
        Me._Label1_8.TabIndex = 44
        Me._Label1_8.Tag = 8
        Me._Label1_8.Text = "基本確定授業(単)"
        Me.ToolTip1.SetToolTip(Me._Label1_8, "基本授業の単駒の確定授業を示します")
        '
        '_Label1_10
        '
        Me._Label1_10.AutoSize = True
        Me._Label1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_10.Location = New System.Drawing.Point(32, 64)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(66, 11)
        Me._Label1_10.TabIndex = 43
        Me._Label1_10.Tag = 10
        Me._Label1_10.Text = "選択授業(単)"
        Me.ToolTip1.SetToolTip(Me._Label1_10, "選択授業の単駒の授業を示します")
        '
        '_Label1_11
        '
        Me._Label1_11.AutoSize = True
        Me._Label1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_11.Location = New System.Drawing.Point(32, 88)
        Me._Label1_11.Name = "_Label1_11"
        Me._Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_11.Size = New System.Drawing.Size(66, 11)
        Me._Label1_11.TabIndex = 42
        Me._Label1_11.Tag = 11
        Me._Label1_11.Text = "選択授業(連)"
        Me.ToolTip1.SetToolTip(Me._Label1_11, "選択授業の連駒（連続）の授業を示します")
        '
        '_Label1_12
        '
        Me._Label1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_12.Location = New System.Drawing.Point(32, 108)
        Me._Label1_12.Name = "_Label1_12"
        Me._Label1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_12.Size = New System.Drawing.Size(81, 24)
        Me._Label1_12.TabIndex = 41
        Me._Label1_12.Tag = 12
        Me._Label1_12.Text = "他基本確定授業" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（同クラス分）"
        Me.ToolTip1.SetToolTip(Me._Label1_12, "授業の設定中に同じクラスの確定授業を示します")
        '
        '_Label1_15
        '
        Me._Label1_15.AutoSize = True
        Me._Label1_15.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_15.Location = New System.Drawing.Point(136, 40)
        Me._Label1_15.Name = "_Label1_15"
        Me._Label1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_15.Size = New System.Drawing.Size(88, 11)
        Me._Label1_15.TabIndex = 40
        Me._Label1_15.Tag = 15
        Me._Label1_15.Text = "基本確定授業(連)"
        Me.ToolTip1.SetToolTip(Me._Label1_15, "基本授業の連駒（連続）の確定授業を示します")
        '
        '_Label1_16
        '
        Me._Label1_16.AutoSize = True
        Me._Label1_16.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_16.Location = New System.Drawing.Point(136, 64)
        Me._Label1_16.Name = "_Label1_16"
        Me._Label1_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_16.Size = New System.Drawing.Size(88, 11)
        Me._Label1_16.TabIndex = 39
        Me._Label1_16.Tag = 16
        Me._Label1_16.Text = "選択確定授業(単)"
        Me.ToolTip1.SetToolTip(Me._Label1_16, "選択授業の単駒の確定授業を示します")
        '
        '_Label1_17
        '
        Me._Label1_17.AutoSize = True
        Me._Label1_17.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_17.Location = New System.Drawing.Point(136, 88)
        Me._Label1_17.Name = "_Label1_17"
        Me._Label1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_17.Size = New System.Drawing.Size(88, 11)
        Me._Label1_17.TabIndex = 38
        Me._Label1_17.Tag = 17
        Me._Label1_17.Text = "選択確定授業(連)"
        Me.ToolTip1.SetToolTip(Me._Label1_17, "選択授業の連駒（連続）の確定授業を示します")
        '
        '_Label1_18
        '
        Me._Label1_18.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_18.Location = New System.Drawing.Point(136, 108)
        Me._Label1_18.Name = "_Label1_18"
        Me._Label1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_18.Size = New System.Drawing.Size(88, 24)
        Me._Label1_18.TabIndex = 37
        Me._Label1_18.Tag = 18
        Me._Label1_18.Text = "他基本確定授業" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（同先生分）"
        Me.ToolTip1.SetToolTip(Me._Label1_18, "同じ先生に設定された、他の確定選択授業を示します")
        '
        '_Label1_13
        '
        Me._Label1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_13.Location = New System.Drawing.Point(32, 132)
        Me._Label1_13.Name = "_Label1_13"
        Me._Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_13.Size = New System.Drawing.Size(81, 24)
        Me._Label1_13.TabIndex = 36
        Me._Label1_13.Tag = 13
        Me._Label1_13.Text = "他の選択確定授業（同クラス分）"
        Me.ToolTip1.SetToolTip(Me._Label1_13, "授業の設定中に同じクラスの選択確定授業を示します")
        '
        '_Label1_14
        '
        Me._Label1_14.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_14.Location = New System.Drawing.Point(136, 132)
        Me._Label1_14.Name = "_Label1_14"
        Me._Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_14.Size = New System.Drawing.Size(88, 24)
        Me._Label1_14.TabIndex = 35
        Me._Label1_14.Tag = 14
        Me._Label1_14.Text = "他の選択確定授業" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（同先生分）"
        Me.ToolTip1.SetToolTip(Me._Label1_14, "授業の設定中に同じ先生の選択確定授業を示します")
        '
        '_Label1_19
        '
        Me._Label1_19.AutoSize = True
        Me._Label1_19.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_19.Location = New System.Drawing.Point(32, 160)
        Me._Label1_19.Name = "_Label1_19"
        Me._Label1_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_19.Size = New System.Drawing.Size(60, 11)
        Me._Label1_19.TabIndex = 34
        Me._Label1_19.Tag = 19
        Me._Label1_19.Text = "他選択授業"
        Me.ToolTip1.SetToolTip(Me._Label1_19, "授業の設定中に同じクラスの選択授業を示します")
        '
        '_Label1_26
        '
        Me._Label1_26.AutoSize = True
        Me._Label1_26.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_26.Location = New System.Drawing.Point(136, 160)
        Me._Label1_26.Name = "_Label1_26"
        Me._Label1_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_26.Size = New System.Drawing.Size(60, 11)
        Me._Label1_26.TabIndex = 33
        Me._Label1_26.Tag = 26
        Me._Label1_26.Text = "同一授業駒"
        Me.ToolTip1.SetToolTip(Me._Label1_26, "提案を行っている授業と同じ駒を示します")
        '
        '_Picture2_10
        '
        Me._Picture2_10.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_10.Location = New System.Drawing.Point(8, 16)
        Me._Picture2_10.Name = "_Picture2_10"
        Me._Picture2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_10.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_10.TabIndex = 54
        Me._Picture2_10.TabStop = False
        Me._Picture2_10.Tag = 10
        Me.ToolTip1.SetToolTip(Me._Picture2_10, "他の授業を押し出さずに授業を振替えられる提案があります")
        '
        '_Picture2_25
        '
        Me._Picture2_25.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_25.Location = New System.Drawing.Point(8, 88)
        Me._Picture2_25.Name = "_Picture2_25"
        Me._Picture2_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_25.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_25.TabIndex = 53
        Me._Picture2_25.TabStop = False
        Me._Picture2_25.Tag = 25
        Me.ToolTip1.SetToolTip(Me._Picture2_25, "授業で使用する教室に空きがありません")
        '
        '_Picture2_34
        '
        Me._Picture2_34.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_34.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_34.Location = New System.Drawing.Point(8, 112)
        Me._Picture2_34.Name = "_Picture2_34"
        Me._Picture2_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_34.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_34.TabIndex = 52
        Me._Picture2_34.TabStop = False
        Me._Picture2_34.Tag = 34
        Me.ToolTip1.SetToolTip(Me._Picture2_34, "オプションで指定された条件を満足できないため提案が見つかりません")
        '
        '_Picture2_35
        '
        Me._Picture2_35.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_35.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_35.Location = New System.Drawing.Point(8, 136)
        Me._Picture2_35.Name = "_Picture2_35"
        Me._Picture2_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_35.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_35.TabIndex = 51
        Me._Picture2_35.TabStop = False
        Me._Picture2_35.Tag = 35
        Me.ToolTip1.SetToolTip(Me._Picture2_35, "オプションで指定された一日の空き時間を確保できないため提案が見つかりません")
        '
        '_Picture2_24
        '
        Me._Picture2_24.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_24.Location = New System.Drawing.Point(8, 160)
        Me._Picture2_24.Name = "_Picture2_24"
        Me._Picture2_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_24.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_24.TabIndex = 50
        Me._Picture2_24.TabStop = False
        Me._Picture2_24.Tag = 24
        Me.ToolTip1.SetToolTip(Me._Picture2_24, "時間割マスクまたは先生マスクがあるため提案を作成しません")
        '
        '_Picture2_18
        '
        Me._Picture2_18.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_18.Location = New System.Drawing.Point(8, 40)
        Me._Picture2_18.Name = "_Picture2_18"
        Me._Picture2_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_18.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_18.TabIndex = 49
        Me._Picture2_18.TabStop = False
        Me._Picture2_18.Tag = 18
        Me.ToolTip1.SetToolTip(Me._Picture2_18, "他の授業を押し出して移動することができます")
        '
        '_Picture2_22
        '
        Me._Picture2_22.BackColor = System.Drawing.SystemColors.Window
        Me._Picture2_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture2_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture2_22.Location = New System.Drawing.Point(8, 64)
        Me._Picture2_22.Name = "_Picture2_22"
        Me._Picture2_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture2_22.Size = New System.Drawing.Size(22, 17)
        Me._Picture2_22.TabIndex = 48
        Me._Picture2_22.TabStop = False
        Me._Picture2_22.Tag = 22
        Me.ToolTip1.SetToolTip(Me._Picture2_22, "他の授業を押し出して移動することができます")
        '
        '_Label1_20
        '
        Me._Label1_20.AutoSize = True
        Me._Label1_20.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_20.Location = New System.Drawing.Point(32, 18)
        Me._Label1_20.Name = "_Label1_20"
        Me._Label1_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_20.Size = New System.Drawing.Size(67, 11)
        Me._Label1_20.TabIndex = 61
        Me._Label1_20.Tag = 20
        Me._Label1_20.Text = "振替提案あり"
        Me.ToolTip1.SetToolTip(Me._Label1_20, "他の授業を押し出さずに授業を振替えられる提案があります")
        '
        '_Label1_21
        '
        Me._Label1_21.AutoSize = True
        Me._Label1_21.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_21.Location = New System.Drawing.Point(32, 42)
        Me._Label1_21.Name = "_Label1_21"
        Me._Label1_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_21.Size = New System.Drawing.Size(67, 11)
        Me._Label1_21.TabIndex = 60
        Me._Label1_21.Tag = 21
        Me._Label1_21.Text = "移動提案あり"
        Me.ToolTip1.SetToolTip(Me._Label1_21, "他の授業を押し出して移動することができます")
        '
        '_Label1_22
        '
        Me._Label1_22.AutoSize = True
        Me._Label1_22.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_22.Location = New System.Drawing.Point(32, 90)
        Me._Label1_22.Name = "_Label1_22"
        Me._Label1_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_22.Size = New System.Drawing.Size(89, 11)
        Me._Label1_22.TabIndex = 59
        Me._Label1_22.Tag = 22
        Me._Label1_22.Text = "教室に空きが無い"
        Me.ToolTip1.SetToolTip(Me._Label1_22, "授業で使用する教室に空きがありません")
        '
        '_Label1_23
        '
        Me._Label1_23.AutoSize = True
        Me._Label1_23.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_23.Location = New System.Drawing.Point(32, 116)
        Me._Label1_23.Name = "_Label1_23"
        Me._Label1_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_23.Size = New System.Drawing.Size(104, 11)
        Me._Label1_23.TabIndex = 58
        Me._Label1_23.Tag = 23
        Me._Label1_23.Text = "指定オプションによる"
        Me.ToolTip1.SetToolTip(Me._Label1_23, "オプションで指定された条件を満足できないため提案が見つかりません")
        '
        '_Label1_24
        '
        Me._Label1_24.AutoSize = True
        Me._Label1_24.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_24.Location = New System.Drawing.Point(32, 140)
        Me._Label1_24.Name = "_Label1_24"
        Me._Label1_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_24.Size = New System.Drawing.Size(100, 11)
        Me._Label1_24.TabIndex = 57
        Me._Label1_24.Tag = 24
        Me._Label1_24.Text = "空き時間が取れない"
        Me.ToolTip1.SetToolTip(Me._Label1_24, "オプションで指定された一日の空き時間を確保できないため提案が見つかりません")
        '
        '_Label1_25
        '
        Me._Label1_25.AutoSize = True
        Me._Label1_25.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_25.Location = New System.Drawing.Point(32, 162)
        Me._Label1_25.Name = "_Label1_25"
        Me._Label1_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_25.Size = New System.Drawing.Size(83, 11)
        Me._Label1_25.TabIndex = 56
        Me._Label1_25.Tag = 25
        Me._Label1_25.Text = "マスクされている"
        Me.ToolTip1.SetToolTip(Me._Label1_25, "時間割マスクまたは先生マスクがあるため提案を作成しません")
        '
        '_Label1_27
        '
        Me._Label1_27.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Label1_27.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_27.Location = New System.Drawing.Point(32, 64)
        Me._Label1_27.Name = "_Label1_27"
        Me._Label1_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_27.Size = New System.Drawing.Size(103, 26)
        Me._Label1_27.TabIndex = 55
        Me._Label1_27.Tag = 27
        Me._Label1_27.Text = "教室を押出す移動提案あり"
        Me.ToolTip1.SetToolTip(Me._Label1_27, "他の授業を押し出して移動することができます")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(392, 192)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(89, 25)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Picture2_57)
        Me.Frame1.Controls.Add(Me._Picture2_0)
        Me.Frame1.Controls.Add(Me._Picture2_1)
        Me.Frame1.Controls.Add(Me._Picture2_41)
        Me.Frame1.Controls.Add(Me._Picture2_49)
        Me.Frame1.Controls.Add(Me._Picture2_33)
        Me.Frame1.Controls.Add(Me._Picture2_9)
        Me.Frame1.Controls.Add(Me._Picture2_17)
        Me.Frame1.Controls.Add(Me._Label1_28)
        Me.Frame1.Controls.Add(Me._Label1_1)
        Me.Frame1.Controls.Add(Me._Label1_4)
        Me.Frame1.Controls.Add(Me._Label1_5)
        Me.Frame1.Controls.Add(Me._Label1_6)
        Me.Frame1.Controls.Add(Me._Label1_7)
        Me.Frame1.Controls.Add(Me._Label1_9)
        Me.Frame1.Controls.Add(Me._Label1_0)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(105, 208)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "設定とオプション"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Picture2_2)
        Me.Frame2.Controls.Add(Me._Picture2_58)
        Me.Frame2.Controls.Add(Me._Picture2_60)
        Me.Frame2.Controls.Add(Me._Picture2_6)
        Me.Frame2.Controls.Add(Me._Picture2_3)
        Me.Frame2.Controls.Add(Me._Picture2_59)
        Me.Frame2.Controls.Add(Me._Picture2_30)
        Me.Frame2.Controls.Add(Me._Picture2_31)
        Me.Frame2.Controls.Add(Me._Picture2_27)
        Me.Frame2.Controls.Add(Me._Picture2_62)
        Me.Frame2.Controls.Add(Me._Picture2_4)
        Me.Frame2.Controls.Add(Me._Picture2_26)
        Me.Frame2.Controls.Add(Me._Picture2_28)
        Me.Frame2.Controls.Add(Me._Picture2_5)
        Me.Frame2.Controls.Add(Me._Label1_2)
        Me.Frame2.Controls.Add(Me._Label1_3)
        Me.Frame2.Controls.Add(Me._Label1_8)
        Me.Frame2.Controls.Add(Me._Label1_10)
        Me.Frame2.Controls.Add(Me._Label1_11)
        Me.Frame2.Controls.Add(Me._Label1_12)
        Me.Frame2.Controls.Add(Me._Label1_15)
        Me.Frame2.Controls.Add(Me._Label1_16)
        Me.Frame2.Controls.Add(Me._Label1_17)
        Me.Frame2.Controls.Add(Me._Label1_18)
        Me.Frame2.Controls.Add(Me._Label1_13)
        Me.Frame2.Controls.Add(Me._Label1_14)
        Me.Frame2.Controls.Add(Me._Label1_19)
        Me.Frame2.Controls.Add(Me._Label1_26)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(120, 2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(241, 185)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "駒の属性と現在の配置状況"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._Picture2_10)
        Me.Frame3.Controls.Add(Me._Picture2_25)
        Me.Frame3.Controls.Add(Me._Picture2_34)
        Me.Frame3.Controls.Add(Me._Picture2_35)
        Me.Frame3.Controls.Add(Me._Picture2_24)
        Me.Frame3.Controls.Add(Me._Picture2_18)
        Me.Frame3.Controls.Add(Me._Picture2_22)
        Me.Frame3.Controls.Add(Me._Label1_20)
        Me.Frame3.Controls.Add(Me._Label1_21)
        Me.Frame3.Controls.Add(Me._Label1_22)
        Me.Frame3.Controls.Add(Me._Label1_23)
        Me.Frame3.Controls.Add(Me._Label1_24)
        Me.Frame3.Controls.Add(Me._Label1_25)
        Me.Frame3.Controls.Add(Me._Label1_27)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(368, 2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(137, 185)
        Me.Frame3.TabIndex = 47
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "提案内容"
        '
        'frmMark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(514, 239)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "frmMark"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "マークヘルプ"
        CType(Me._Picture2_57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_59, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Picture2_22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
