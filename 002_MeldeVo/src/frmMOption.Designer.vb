<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMOption
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
    Public WithEvents com2 As System.Windows.Forms.Button
    Public WithEvents _Text7_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text7_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text6_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text6_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_6 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_5 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_4 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_3 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text5_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_6 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_5 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_4 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_3 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text4_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_6 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_5 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_4 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_3 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_2 As System.Windows.Forms.TextBox
    Public WithEvents _Text3_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_1 As System.Windows.Forms.TextBox
    Public WithEvents _Text2_0 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Picture1_0 As System.Windows.Forms.Panel
    Public WithEvents _Label11_1 As System.Windows.Forms.Label
    Public WithEvents _Label11_0 As System.Windows.Forms.Label
    Public WithEvents _Label10_1 As System.Windows.Forms.Label
    Public WithEvents _Label10_0 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _Label8_5 As System.Windows.Forms.Label
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label7_5 As System.Windows.Forms.Label
    Public WithEvents _Label7_4 As System.Windows.Forms.Label
    Public WithEvents _Label7_3 As System.Windows.Forms.Label
    Public WithEvents _Label7_2 As System.Windows.Forms.Label
    Public WithEvents _Label7_1 As System.Windows.Forms.Label
    Public WithEvents _Label7_0 As System.Windows.Forms.Label
    Public WithEvents _Label6_5 As System.Windows.Forms.Label
    Public WithEvents _Label6_4 As System.Windows.Forms.Label
    Public WithEvents _Label6_3 As System.Windows.Forms.Label
    Public WithEvents _Label6_2 As System.Windows.Forms.Label
    Public WithEvents _Label6_1 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lbln As System.Windows.Forms.Label
    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。
    ' コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMOption))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.com2 = New System.Windows.Forms.Button
        Me._Text7_2 = New System.Windows.Forms.TextBox
        Me._Text7_1 = New System.Windows.Forms.TextBox
        Me._Text6_2 = New System.Windows.Forms.TextBox
        Me._Text6_1 = New System.Windows.Forms.TextBox
        Me._Text5_6 = New System.Windows.Forms.TextBox
        Me._Text5_5 = New System.Windows.Forms.TextBox
        Me._Text5_4 = New System.Windows.Forms.TextBox
        Me._Text5_3 = New System.Windows.Forms.TextBox
        Me._Text5_2 = New System.Windows.Forms.TextBox
        Me._Text5_1 = New System.Windows.Forms.TextBox
        Me._Text4_6 = New System.Windows.Forms.TextBox
        Me._Text4_5 = New System.Windows.Forms.TextBox
        Me._Text4_4 = New System.Windows.Forms.TextBox
        Me._Text4_3 = New System.Windows.Forms.TextBox
        Me._Text4_2 = New System.Windows.Forms.TextBox
        Me._Text4_1 = New System.Windows.Forms.TextBox
        Me._Text3_6 = New System.Windows.Forms.TextBox
        Me._Text3_5 = New System.Windows.Forms.TextBox
        Me._Text3_4 = New System.Windows.Forms.TextBox
        Me._Text3_3 = New System.Windows.Forms.TextBox
        Me._Text3_2 = New System.Windows.Forms.TextBox
        Me._Text3_1 = New System.Windows.Forms.TextBox
        Me._Text2_1 = New System.Windows.Forms.TextBox
        Me._Text2_0 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me._Picture1_0 = New System.Windows.Forms.Panel
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label11_1 = New System.Windows.Forms.Label
        Me._Label11_0 = New System.Windows.Forms.Label
        Me._Label10_1 = New System.Windows.Forms.Label
        Me._Label10_0 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me._Label8_5 = New System.Windows.Forms.Label
        Me._Label8_4 = New System.Windows.Forms.Label
        Me._Label8_3 = New System.Windows.Forms.Label
        Me._Label8_2 = New System.Windows.Forms.Label
        Me._Label8_1 = New System.Windows.Forms.Label
        Me._Label8_0 = New System.Windows.Forms.Label
        Me._Label7_5 = New System.Windows.Forms.Label
        Me._Label7_4 = New System.Windows.Forms.Label
        Me._Label7_3 = New System.Windows.Forms.Label
        Me._Label7_2 = New System.Windows.Forms.Label
        Me._Label7_1 = New System.Windows.Forms.Label
        Me._Label7_0 = New System.Windows.Forms.Label
        Me._Label6_5 = New System.Windows.Forms.Label
        Me._Label6_4 = New System.Windows.Forms.Label
        Me._Label6_3 = New System.Windows.Forms.Label
        Me._Label6_2 = New System.Windows.Forms.Label
        Me._Label6_1 = New System.Windows.Forms.Label
        Me._Label6_0 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbln = New System.Windows.Forms.Label
        Me._Picture1_0.SuspendLayout()
        Me.SuspendLayout()
        'com2
        Me.com2.BackColor = System.Drawing.SystemColors.Control
        Me.com2.Cursor = System.Windows.Forms.Cursors.Default
        Me.com2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.com2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.com2.Location = New System.Drawing.Point(216, 24)
        Me.com2.Name = "com2"
        Me.com2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.com2.Size = New System.Drawing.Size(81, 20)
        Me.com2.TabIndex = 56
        Me.com2.Text = "スライド実行"
        Me.com2.UseVisualStyleBackColor = False
        '_Text7_2
        Me._Text7_2.AcceptsReturn = True
        Me._Text7_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text7_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text7_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text7_2.Location = New System.Drawing.Point(96, 288)
        Me._Text7_2.MaxLength = 0
        Me._Text7_2.Name = "_Text7_2"
        Me._Text7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text7_2.Size = New System.Drawing.Size(105, 19)
        Me._Text7_2.TabIndex = 53
        Me._Text7_2.Tag = 2
        Me._Text7_2.Text = "Text7"
        '_Text7_1
        Me._Text7_1.AcceptsReturn = True
        Me._Text7_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text7_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text7_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text7_1.Location = New System.Drawing.Point(96, 264)
        Me._Text7_1.MaxLength = 0
        Me._Text7_1.Name = "_Text7_1"
        Me._Text7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text7_1.Size = New System.Drawing.Size(105, 19)
        Me._Text7_1.TabIndex = 52
        Me._Text7_1.Tag = 1
        Me._Text7_1.Text = "Text7"
        '_Text6_2
        Me._Text6_2.AcceptsReturn = True
        Me._Text6_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text6_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text6_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text6_2.Location = New System.Drawing.Point(8, 288)
        Me._Text6_2.MaxLength = 0
        Me._Text6_2.Name = "_Text6_2"
        Me._Text6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text6_2.Size = New System.Drawing.Size(33, 19)
        Me._Text6_2.TabIndex = 49
        Me._Text6_2.Tag = 2
        Me._Text6_2.Text = "Text6"
        '_Text6_1
        Me._Text6_1.AcceptsReturn = True
        Me._Text6_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text6_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text6_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text6_1.Location = New System.Drawing.Point(8, 264)
        Me._Text6_1.MaxLength = 0
        Me._Text6_1.Name = "_Text6_1"
        Me._Text6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text6_1.Size = New System.Drawing.Size(33, 19)
        Me._Text6_1.TabIndex = 48
        Me._Text6_1.Tag = 1
        Me._Text6_1.Text = "Text6"
        '_Text5_6
        Me._Text5_6.AcceptsReturn = True
        Me._Text5_6.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_6.Location = New System.Drawing.Point(176, 224)
        Me._Text5_6.MaxLength = 0
        Me._Text5_6.Name = "_Text5_6"
        Me._Text5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_6.Size = New System.Drawing.Size(65, 19)
        Me._Text5_6.TabIndex = 40
        Me._Text5_6.Tag = 6
        Me._Text5_6.Text = "Text5"
        '_Text5_5
        Me._Text5_5.AcceptsReturn = True
        Me._Text5_5.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_5.Location = New System.Drawing.Point(176, 200)
        Me._Text5_5.MaxLength = 0
        Me._Text5_5.Name = "_Text5_5"
        Me._Text5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_5.Size = New System.Drawing.Size(65, 19)
        Me._Text5_5.TabIndex = 39
        Me._Text5_5.Tag = 5
        Me._Text5_5.Text = "Text5"
        '_Text5_4
        Me._Text5_4.AcceptsReturn = True
        Me._Text5_4.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_4.Location = New System.Drawing.Point(176, 176)
        Me._Text5_4.MaxLength = 0
        Me._Text5_4.Name = "_Text5_4"
        Me._Text5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_4.Size = New System.Drawing.Size(65, 19)
        Me._Text5_4.TabIndex = 38
        Me._Text5_4.Tag = 4
        Me._Text5_4.Text = "Text5"
        '_Text5_3
        Me._Text5_3.AcceptsReturn = True
        Me._Text5_3.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_3.Location = New System.Drawing.Point(176, 152)
        Me._Text5_3.MaxLength = 0
        Me._Text5_3.Name = "_Text5_3"
        Me._Text5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_3.Size = New System.Drawing.Size(65, 19)
        Me._Text5_3.TabIndex = 37
        Me._Text5_3.Tag = 3
        Me._Text5_3.Text = "Text5"
        '_Text5_2
        Me._Text5_2.AcceptsReturn = True
        Me._Text5_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_2.Location = New System.Drawing.Point(176, 128)
        Me._Text5_2.MaxLength = 0
        Me._Text5_2.Name = "_Text5_2"
        Me._Text5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_2.Size = New System.Drawing.Size(65, 19)
        Me._Text5_2.TabIndex = 36
        Me._Text5_2.Tag = 2
        Me._Text5_2.Text = "Text5"
        '_Text5_1
        Me._Text5_1.AcceptsReturn = True
        Me._Text5_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text5_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text5_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text5_1.Location = New System.Drawing.Point(176, 104)
        Me._Text5_1.MaxLength = 0
        Me._Text5_1.Name = "_Text5_1"
        Me._Text5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text5_1.Size = New System.Drawing.Size(65, 19)
        Me._Text5_1.TabIndex = 35
        Me._Text5_1.Tag = 1
        Me._Text5_1.Text = "Text5"
        '_Text4_6
        Me._Text4_6.AcceptsReturn = True
        Me._Text4_6.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_6.Location = New System.Drawing.Point(80, 224)
        Me._Text4_6.MaxLength = 0
        Me._Text4_6.Name = "_Text4_6"
        Me._Text4_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_6.Size = New System.Drawing.Size(33, 19)
        Me._Text4_6.TabIndex = 28
        Me._Text4_6.Tag = 6
        Me._Text4_6.Text = "Text4"
        '_Text4_5
        Me._Text4_5.AcceptsReturn = True
        Me._Text4_5.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_5.Location = New System.Drawing.Point(80, 200)
        Me._Text4_5.MaxLength = 0
        Me._Text4_5.Name = "_Text4_5"
        Me._Text4_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_5.Size = New System.Drawing.Size(33, 19)
        Me._Text4_5.TabIndex = 27
        Me._Text4_5.Tag = 5
        Me._Text4_5.Text = "Text4"
        '_Text4_4
        Me._Text4_4.AcceptsReturn = True
        Me._Text4_4.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_4.Location = New System.Drawing.Point(80, 176)
        Me._Text4_4.MaxLength = 0
        Me._Text4_4.Name = "_Text4_4"
        Me._Text4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_4.Size = New System.Drawing.Size(33, 19)
        Me._Text4_4.TabIndex = 26
        Me._Text4_4.Tag = 4
        Me._Text4_4.Text = "Text4"
        '_Text4_3
        Me._Text4_3.AcceptsReturn = True
        Me._Text4_3.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_3.Location = New System.Drawing.Point(80, 152)
        Me._Text4_3.MaxLength = 0
        Me._Text4_3.Name = "_Text4_3"
        Me._Text4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_3.Size = New System.Drawing.Size(33, 19)
        Me._Text4_3.TabIndex = 25
        Me._Text4_3.Tag = 3
        Me._Text4_3.Text = "Text4"
        '_Text4_2
        Me._Text4_2.AcceptsReturn = True
        Me._Text4_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_2.Location = New System.Drawing.Point(80, 128)
        Me._Text4_2.MaxLength = 0
        Me._Text4_2.Name = "_Text4_2"
        Me._Text4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_2.Size = New System.Drawing.Size(33, 19)
        Me._Text4_2.TabIndex = 24
        Me._Text4_2.Tag = 2
        Me._Text4_2.Text = "Text4"
        '_Text4_1
        Me._Text4_1.AcceptsReturn = True
        Me._Text4_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text4_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text4_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text4_1.Location = New System.Drawing.Point(80, 104)
        Me._Text4_1.MaxLength = 0
        Me._Text4_1.Name = "_Text4_1"
        Me._Text4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text4_1.Size = New System.Drawing.Size(33, 19)
        Me._Text4_1.TabIndex = 23
        Me._Text4_1.Tag = 1
        Me._Text4_1.Text = "Text4"
        '_Text3_6
        Me._Text3_6.AcceptsReturn = True
        Me._Text3_6.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_6.Location = New System.Drawing.Point(8, 224)
        Me._Text3_6.MaxLength = 0
        Me._Text3_6.Name = "_Text3_6"
        Me._Text3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_6.Size = New System.Drawing.Size(33, 19)
        Me._Text3_6.TabIndex = 16
        Me._Text3_6.Tag = 6
        Me._Text3_6.Text = "Text3"
        '_Text3_5
        Me._Text3_5.AcceptsReturn = True
        Me._Text3_5.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_5.Location = New System.Drawing.Point(8, 200)
        Me._Text3_5.MaxLength = 0
        Me._Text3_5.Name = "_Text3_5"
        Me._Text3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_5.Size = New System.Drawing.Size(33, 19)
        Me._Text3_5.TabIndex = 15
        Me._Text3_5.Tag = 5
        Me._Text3_5.Text = "Text3"
        '_Text3_4
        Me._Text3_4.AcceptsReturn = True
        Me._Text3_4.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_4.Location = New System.Drawing.Point(8, 176)
        Me._Text3_4.MaxLength = 0
        Me._Text3_4.Name = "_Text3_4"
        Me._Text3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_4.Size = New System.Drawing.Size(33, 19)
        Me._Text3_4.TabIndex = 14
        Me._Text3_4.Tag = 4
        Me._Text3_4.Text = "Text3"
        '_Text3_3
        Me._Text3_3.AcceptsReturn = True
        Me._Text3_3.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_3.Location = New System.Drawing.Point(8, 152)
        Me._Text3_3.MaxLength = 0
        Me._Text3_3.Name = "_Text3_3"
        Me._Text3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_3.Size = New System.Drawing.Size(33, 19)
        Me._Text3_3.TabIndex = 13
        Me._Text3_3.Tag = 3
        Me._Text3_3.Text = "Text3"
        '_Text3_2
        Me._Text3_2.AcceptsReturn = True
        Me._Text3_2.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_2.Location = New System.Drawing.Point(8, 128)
        Me._Text3_2.MaxLength = 0
        Me._Text3_2.Name = "_Text3_2"
        Me._Text3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_2.Size = New System.Drawing.Size(33, 19)
        Me._Text3_2.TabIndex = 12
        Me._Text3_2.Tag = 2
        Me._Text3_2.Text = "Text3"
        '_Text3_1
        Me._Text3_1.AcceptsReturn = True
        Me._Text3_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text3_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text3_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text3_1.Location = New System.Drawing.Point(8, 104)
        Me._Text3_1.MaxLength = 0
        Me._Text3_1.Name = "_Text3_1"
        Me._Text3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text3_1.Size = New System.Drawing.Size(33, 19)
        Me._Text3_1.TabIndex = 11
        Me._Text3_1.Tag = 1
        Me._Text3_1.Text = "Text3"
        '_Text2_1
        Me._Text2_1.AcceptsReturn = True
        Me._Text2_1.BackColor = System.Drawing.SystemColors.Window
        Me._Text2_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text2_1.Location = New System.Drawing.Point(88, 64)
        Me._Text2_1.MaxLength = 0
        Me._Text2_1.Name = "_Text2_1"
        Me._Text2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text2_1.Size = New System.Drawing.Size(33, 19)
        Me._Text2_1.TabIndex = 5
        Me._Text2_1.Tag = 1
        Me._Text2_1.Text = "Text2"
        '_Text2_0
        Me._Text2_0.AcceptsReturn = True
        Me._Text2_0.BackColor = System.Drawing.SystemColors.Window
        Me._Text2_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._Text2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Text2_0.Location = New System.Drawing.Point(11, 64)
        Me._Text2_0.MaxLength = 0
        Me._Text2_0.Name = "_Text2_0"
        Me._Text2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Text2_0.Size = New System.Drawing.Size(33, 19)
        Me._Text2_0.TabIndex = 4
        Me._Text2_0.Tag = 0
        Me._Text2_0.Text = "Text2"
        'Text1
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(184, 64)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(33, 19)
        Me.Text1.TabIndex = 3
        Me.Text1.Text = "Text1"
        'Command1
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(216, 2)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(81, 20)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '_Picture1_0
        Me._Picture1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Picture1_0.Controls.Add(Me._Label1_0)
        Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Picture1_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Picture1_0.Location = New System.Drawing.Point(8, 2)
        Me._Picture1_0.Name = "_Picture1_0"
        Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Picture1_0.Size = New System.Drawing.Size(201, 37)
        Me._Picture1_0.TabIndex = 0
        Me._Picture1_0.TabStop = True
        '_Label1_0
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(8, 6)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(180, 26)
        Me._Label1_0.TabIndex = 1
        Me._Label1_0.Text = "帯スライド印刷のためのオプションを指定します"
        '_Label11_1
        Me._Label11_1.AutoSize = True
        Me._Label11_1.BackColor = System.Drawing.Color.Transparent
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_1.Location = New System.Drawing.Point(208, 292)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(33, 12)
        Me._Label11_1.TabIndex = 55
        Me._Label11_1.Tag = 1
        Me._Label11_1.Text = "を行う"
        '_Label11_0
        Me._Label11_0.AutoSize = True
        Me._Label11_0.BackColor = System.Drawing.Color.Transparent
        Me._Label11_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label11_0.Location = New System.Drawing.Point(208, 268)
        Me._Label11_0.Name = "_Label11_0"
        Me._Label11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_0.Size = New System.Drawing.Size(33, 12)
        Me._Label11_0.TabIndex = 54
        Me._Label11_0.Tag = 0
        Me._Label11_0.Text = "を行う"
        '_Label10_1
        Me._Label10_1.AutoSize = True
        Me._Label10_1.BackColor = System.Drawing.Color.Transparent
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_1.Location = New System.Drawing.Point(48, 292)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(38, 12)
        Me._Label10_1.TabIndex = 51
        Me._Label10_1.Tag = 1
        Me._Label10_1.Text = "曜日に"
        '_Label10_0
        Me._Label10_0.AutoSize = True
        Me._Label10_0.BackColor = System.Drawing.Color.Transparent
        Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_0.Location = New System.Drawing.Point(48, 268)
        Me._Label10_0.Name = "_Label10_0"
        Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_0.Size = New System.Drawing.Size(38, 12)
        Me._Label10_0.TabIndex = 50
        Me._Label10_0.Tag = 0
        Me._Label10_0.Text = "曜日に"
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(4, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(82, 12)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "行事のある曜日"
        '_Label8_5
        Me._Label8_5.AutoSize = True
        Me._Label8_5.BackColor = System.Drawing.Color.Transparent
        Me._Label8_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_5.Location = New System.Drawing.Point(248, 228)
        Me._Label8_5.Name = "_Label8_5"
        Me._Label8_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_5.Size = New System.Drawing.Size(38, 12)
        Me._Label8_5.TabIndex = 46
        Me._Label8_5.Tag = 5
        Me._Label8_5.Text = "を配置"
        '_Label8_4
        Me._Label8_4.AutoSize = True
        Me._Label8_4.BackColor = System.Drawing.Color.Transparent
        Me._Label8_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_4.Location = New System.Drawing.Point(248, 204)
        Me._Label8_4.Name = "_Label8_4"
        Me._Label8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_4.Size = New System.Drawing.Size(38, 12)
        Me._Label8_4.TabIndex = 45
        Me._Label8_4.Tag = 4
        Me._Label8_4.Text = "を配置"
        '_Label8_3
        Me._Label8_3.AutoSize = True
        Me._Label8_3.BackColor = System.Drawing.Color.Transparent
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_3.Location = New System.Drawing.Point(248, 180)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(38, 12)
        Me._Label8_3.TabIndex = 44
        Me._Label8_3.Tag = 3
        Me._Label8_3.Text = "を配置"
        '_Label8_2
        Me._Label8_2.AutoSize = True
        Me._Label8_2.BackColor = System.Drawing.Color.Transparent
        Me._Label8_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_2.Location = New System.Drawing.Point(248, 156)
        Me._Label8_2.Name = "_Label8_2"
        Me._Label8_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_2.Size = New System.Drawing.Size(38, 12)
        Me._Label8_2.TabIndex = 43
        Me._Label8_2.Tag = 2
        Me._Label8_2.Text = "を配置"
        '_Label8_1
        Me._Label8_1.AutoSize = True
        Me._Label8_1.BackColor = System.Drawing.Color.Transparent
        Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_1.Location = New System.Drawing.Point(248, 132)
        Me._Label8_1.Name = "_Label8_1"
        Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_1.Size = New System.Drawing.Size(38, 12)
        Me._Label8_1.TabIndex = 42
        Me._Label8_1.Tag = 1
        Me._Label8_1.Text = "を配置"
        '_Label8_0
        Me._Label8_0.AutoSize = True
        Me._Label8_0.BackColor = System.Drawing.Color.Transparent
        Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_0.Location = New System.Drawing.Point(248, 108)
        Me._Label8_0.Name = "_Label8_0"
        Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_0.Size = New System.Drawing.Size(38, 12)
        Me._Label8_0.TabIndex = 41
        Me._Label8_0.Tag = 0
        Me._Label8_0.Text = "を配置"
        '_Label7_5
        Me._Label7_5.AutoSize = True
        Me._Label7_5.BackColor = System.Drawing.Color.Transparent
        Me._Label7_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_5.Location = New System.Drawing.Point(120, 228)
        Me._Label7_5.Name = "_Label7_5"
        Me._Label7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_5.Size = New System.Drawing.Size(50, 12)
        Me._Label7_5.TabIndex = 34
        Me._Label7_5.Tag = 5
        Me._Label7_5.Text = "時限目に"
        '_Label7_4
        Me._Label7_4.AutoSize = True
        Me._Label7_4.BackColor = System.Drawing.Color.Transparent
        Me._Label7_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_4.Location = New System.Drawing.Point(120, 204)
        Me._Label7_4.Name = "_Label7_4"
        Me._Label7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_4.Size = New System.Drawing.Size(50, 12)
        Me._Label7_4.TabIndex = 33
        Me._Label7_4.Tag = 4
        Me._Label7_4.Text = "時限目に"
        '_Label7_3
        Me._Label7_3.AutoSize = True
        Me._Label7_3.BackColor = System.Drawing.Color.Transparent
        Me._Label7_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_3.Location = New System.Drawing.Point(120, 180)
        Me._Label7_3.Name = "_Label7_3"
        Me._Label7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_3.Size = New System.Drawing.Size(50, 12)
        Me._Label7_3.TabIndex = 32
        Me._Label7_3.Tag = 3
        Me._Label7_3.Text = "時限目に"
        '_Label7_2
        Me._Label7_2.AutoSize = True
        Me._Label7_2.BackColor = System.Drawing.Color.Transparent
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_2.Location = New System.Drawing.Point(120, 156)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(50, 12)
        Me._Label7_2.TabIndex = 31
        Me._Label7_2.Tag = 2
        Me._Label7_2.Text = "時限目に"
        '_Label7_1
        Me._Label7_1.AutoSize = True
        Me._Label7_1.BackColor = System.Drawing.Color.Transparent
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(120, 132)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(50, 12)
        Me._Label7_1.TabIndex = 30
        Me._Label7_1.Tag = 1
        Me._Label7_1.Text = "時限目に"
        '_Label7_0
        Me._Label7_0.AutoSize = True
        Me._Label7_0.BackColor = System.Drawing.Color.Transparent
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(120, 108)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(50, 12)
        Me._Label7_0.TabIndex = 29
        Me._Label7_0.Tag = 0
        Me._Label7_0.Text = "時限目に"
        '_Label6_5
        Me._Label6_5.AutoSize = True
        Me._Label6_5.BackColor = System.Drawing.Color.Transparent
        Me._Label6_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_5.Location = New System.Drawing.Point(48, 228)
        Me._Label6_5.Name = "_Label6_5"
        Me._Label6_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_5.Size = New System.Drawing.Size(29, 12)
        Me._Label6_5.TabIndex = 22
        Me._Label6_5.Tag = 5
        Me._Label6_5.Text = "曜日"
        '_Label6_4
        Me._Label6_4.AutoSize = True
        Me._Label6_4.BackColor = System.Drawing.Color.Transparent
        Me._Label6_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_4.Location = New System.Drawing.Point(48, 204)
        Me._Label6_4.Name = "_Label6_4"
        Me._Label6_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_4.Size = New System.Drawing.Size(29, 12)
        Me._Label6_4.TabIndex = 21
        Me._Label6_4.Tag = 4
        Me._Label6_4.Text = "曜日"
        '_Label6_3
        Me._Label6_3.AutoSize = True
        Me._Label6_3.BackColor = System.Drawing.Color.Transparent
        Me._Label6_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_3.Location = New System.Drawing.Point(48, 180)
        Me._Label6_3.Name = "_Label6_3"
        Me._Label6_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_3.Size = New System.Drawing.Size(29, 12)
        Me._Label6_3.TabIndex = 20
        Me._Label6_3.Tag = 3
        Me._Label6_3.Text = "曜日"
        '_Label6_2
        Me._Label6_2.AutoSize = True
        Me._Label6_2.BackColor = System.Drawing.Color.Transparent
        Me._Label6_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_2.Location = New System.Drawing.Point(48, 156)
        Me._Label6_2.Name = "_Label6_2"
        Me._Label6_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_2.Size = New System.Drawing.Size(29, 12)
        Me._Label6_2.TabIndex = 19
        Me._Label6_2.Tag = 2
        Me._Label6_2.Text = "曜日"
        '_Label6_1
        Me._Label6_1.AutoSize = True
        Me._Label6_1.BackColor = System.Drawing.Color.Transparent
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_1.Location = New System.Drawing.Point(48, 132)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(29, 12)
        Me._Label6_1.TabIndex = 18
        Me._Label6_1.Tag = 1
        Me._Label6_1.Text = "曜日"
        '_Label6_0
        Me._Label6_0.AutoSize = True
        Me._Label6_0.BackColor = System.Drawing.Color.Transparent
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(48, 108)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(29, 12)
        Me._Label6_0.TabIndex = 17
        Me._Label6_0.Tag = 0
        Me._Label6_0.Text = "曜日"
        'Label5
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(4, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(257, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "固定される時間"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(4, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(263, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "一週間の日数と時限数、帯時間割のスタートする番号"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(220, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(70, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "番からスタート"
        'Label3
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(128, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(49, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "時限"
        'lbln
        Me.lbln.BackColor = System.Drawing.SystemColors.Control
        Me.lbln.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbln.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbln.Location = New System.Drawing.Point(48, 68)
        Me.lbln.Name = "lbln"
        Me.lbln.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbln.Size = New System.Drawing.Size(41, 17)
        Me.lbln.TabIndex = 6
        Me.lbln.Text = "日　×"
        'frmMOption
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(311, 318)
        Me.Controls.Add(Me.com2)
        Me.Controls.Add(Me._Text7_2)
        Me.Controls.Add(Me._Text7_1)
        Me.Controls.Add(Me._Text6_2)
        Me.Controls.Add(Me._Text6_1)
        Me.Controls.Add(Me._Text5_6)
        Me.Controls.Add(Me._Text5_5)
        Me.Controls.Add(Me._Text5_4)
        Me.Controls.Add(Me._Text5_3)
        Me.Controls.Add(Me._Text5_2)
        Me.Controls.Add(Me._Text5_1)
        Me.Controls.Add(Me._Text4_6)
        Me.Controls.Add(Me._Text4_5)
        Me.Controls.Add(Me._Text4_4)
        Me.Controls.Add(Me._Text4_3)
        Me.Controls.Add(Me._Text4_2)
        Me.Controls.Add(Me._Text4_1)
        Me.Controls.Add(Me._Text3_6)
        Me.Controls.Add(Me._Text3_5)
        Me.Controls.Add(Me._Text3_4)
        Me.Controls.Add(Me._Text3_3)
        Me.Controls.Add(Me._Text3_2)
        Me.Controls.Add(Me._Text3_1)
        Me.Controls.Add(Me._Text2_1)
        Me.Controls.Add(Me._Text2_0)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Picture1_0)
        Me.Controls.Add(Me._Label11_1)
        Me.Controls.Add(Me._Label11_0)
        Me.Controls.Add(Me._Label10_1)
        Me.Controls.Add(Me._Label10_0)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me._Label8_5)
        Me.Controls.Add(Me._Label8_4)
        Me.Controls.Add(Me._Label8_3)
        Me.Controls.Add(Me._Label8_2)
        Me.Controls.Add(Me._Label8_1)
        Me.Controls.Add(Me._Label8_0)
        Me.Controls.Add(Me._Label7_5)
        Me.Controls.Add(Me._Label7_4)
        Me.Controls.Add(Me._Label7_3)
        Me.Controls.Add(Me._Label7_2)
        Me.Controls.Add(Me._Label7_1)
        Me.Controls.Add(Me._Label7_0)
        Me.Controls.Add(Me._Label6_5)
        Me.Controls.Add(Me._Label6_4)
        Me.Controls.Add(Me._Label6_3)
        Me.Controls.Add(Me._Label6_2)
        Me.Controls.Add(Me._Label6_1)
        Me.Controls.Add(Me._Label6_0)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbln)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 123)
        Me.Name = "frmMOption"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "帯スライドのオプション"
        Me._Picture1_0.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
