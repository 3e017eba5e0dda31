<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmKClassSEL
#Region "Windows フォーム デザイナーで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()
    End Sub
    'フォームのオーバーライドは、コンポーネント一覧をクリーンアップするために dispose を上書きします。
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
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents LblTeach As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _txtSenPrin_0 As System.Windows.Forms.TextBox
    Public WithEvents _comSenPrn1_5 As System.Windows.Forms.Button
    Public WithEvents _chkSenPrn1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _comSenPrn1_0 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_1 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_2 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_3 As System.Windows.Forms.Button
    Public WithEvents _comSenPrn1_4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public Option1() As RadioButton
    Public Option2() As RadioButton
    Public chkSenPrn1() As CheckBox
    Public comSenPrn1() As Button
    Public txtSenPrin() As TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKClassSEL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._comSenPrn1_0 = New System.Windows.Forms.Button()
        Me._comSenPrn1_1 = New System.Windows.Forms.Button()
        Me._comSenPrn1_2 = New System.Windows.Forms.Button()
        Me._comSenPrn1_3 = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Option2_2 = New System.Windows.Forms.RadioButton()
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._Option1_6 = New System.Windows.Forms.RadioButton()
        Me._Option1_5 = New System.Windows.Forms.RadioButton()
        Me._Option1_4 = New System.Windows.Forms.RadioButton()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LblTeach = New System.Windows.Forms.Label()
        Me._txtSenPrin_0 = New System.Windows.Forms.TextBox()
        Me._comSenPrn1_5 = New System.Windows.Forms.Button()
        Me._chkSenPrn1_0 = New System.Windows.Forms.CheckBox()
        Me._comSenPrn1_4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_comSenPrn1_0
        '
        Me._comSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_0.Location = New System.Drawing.Point(8, 4)
        Me._comSenPrn1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_0.Name = "_comSenPrn1_0"
        Me._comSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_0.Size = New System.Drawing.Size(58, 20)
        Me._comSenPrn1_0.TabIndex = 6
        Me._comSenPrn1_0.Tag = 0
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
        Me._comSenPrn1_1.Location = New System.Drawing.Point(70, 4)
        Me._comSenPrn1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_1.Name = "_comSenPrn1_1"
        Me._comSenPrn1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_1.Size = New System.Drawing.Size(56, 20)
        Me._comSenPrn1_1.TabIndex = 5
        Me._comSenPrn1_1.Tag = 1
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
        Me._comSenPrn1_2.Location = New System.Drawing.Point(130, 4)
        Me._comSenPrn1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_2.Name = "_comSenPrn1_2"
        Me._comSenPrn1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_2.Size = New System.Drawing.Size(50, 20)
        Me._comSenPrn1_2.TabIndex = 4
        Me._comSenPrn1_2.Tag = 2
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
        Me._comSenPrn1_3.Location = New System.Drawing.Point(180, 4)
        Me._comSenPrn1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_3.Name = "_comSenPrn1_3"
        Me._comSenPrn1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_3.Size = New System.Drawing.Size(50, 20)
        Me._comSenPrn1_3.TabIndex = 3
        Me._comSenPrn1_3.Tag = 3
        Me._comSenPrn1_3.Text = "全解除"
        Me.ToolTip1.SetToolTip(Me._comSenPrn1_3, "全ての先生のチェックをはずします")
        Me._comSenPrn1_3.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._Option2_2)
        Me.Frame3.Controls.Add(Me._Option2_1)
        Me.Frame3.Controls.Add(Me._Option2_0)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 112)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(458, 34)
        Me.Frame3.TabIndex = 19
        Me.Frame3.TabStop = False
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.Enabled = False
        Me._Option2_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_2.Location = New System.Drawing.Point(320, 12)
        Me._Option2_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(122, 12)
        Me._Option2_2.TabIndex = 22
        Me._Option2_2.TabStop = True
        Me._Option2_2.Tag = 2
        Me._Option2_2.Text = "３時限連続授業"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.Enabled = False
        Me._Option2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_1.Location = New System.Drawing.Point(176, 12)
        Me._Option2_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(122, 12)
        Me._Option2_1.TabIndex = 21
        Me._Option2_1.TabStop = True
        Me._Option2_1.Tag = 1
        Me._Option2_1.Text = "２時限連続授業"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Checked = True
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option2_0.Location = New System.Drawing.Point(8, 12)
        Me._Option2_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(162, 12)
        Me._Option2_0.TabIndex = 20
        Me._Option2_0.TabStop = True
        Me._Option2_0.Tag = 0
        Me._Option2_0.Text = "１時限ごとの授業（通常）"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option1_6)
        Me.Frame2.Controls.Add(Me._Option1_5)
        Me.Frame2.Controls.Add(Me._Option1_4)
        Me.Frame2.Controls.Add(Me._Option1_0)
        Me.Frame2.Controls.Add(Me._Option1_1)
        Me.Frame2.Controls.Add(Me._Option1_2)
        Me.Frame2.Controls.Add(Me._Option1_3)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 65)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(458, 45)
        Me.Frame2.TabIndex = 11
        Me.Frame2.TabStop = False
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_6.Location = New System.Drawing.Point(168, 25)
        Me._Option1_6.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(194, 18)
        Me._Option1_6.TabIndex = 18
        Me._Option1_6.Tag = 6
        Me._Option1_6.Text = "１クラスを展開しての少人数制授業"
        Me._Option1_6.UseVisualStyleBackColor = False
        '
        '_Option1_5
        '
        Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_5.Location = New System.Drawing.Point(8, 25)
        Me._Option1_5.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_5.Name = "_Option1_5"
        Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_5.Size = New System.Drawing.Size(154, 18)
        Me._Option1_5.TabIndex = 17
        Me._Option1_5.Tag = 5
        Me._Option1_5.Text = "２クラス同時の男女別展開"
        Me._Option1_5.UseVisualStyleBackColor = False
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Checked = True
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_4.Location = New System.Drawing.Point(8, 9)
        Me._Option1_4.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(50, 18)
        Me._Option1_4.TabIndex = 16
        Me._Option1_4.TabStop = True
        Me._Option1_4.Tag = 4
        Me._Option1_4.Text = "単独"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_0.Location = New System.Drawing.Point(64, 9)
        Me._Option1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(74, 18)
        Me._Option1_0.TabIndex = 15
        Me._Option1_0.Tag = 0
        Me._Option1_0.Text = "同時に展開"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(248, 9)
        Me._Option1_1.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(102, 18)
        Me._Option1_1.TabIndex = 14
        Me._Option1_1.Tag = 1
        Me._Option1_1.Text = "２クラス同時展開"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(352, 9)
        Me._Option1_2.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(98, 18)
        Me._Option1_2.TabIndex = 13
        Me._Option1_2.Tag = 2
        Me._Option1_2.Text = "３クラス同時展開"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._Option1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_3.Location = New System.Drawing.Point(144, 9)
        Me._Option1_3.Margin = New System.Windows.Forms.Padding(2)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(106, 18)
        Me._Option1_3.TabIndex = 12
        Me._Option1_3.Tag = 3
        Me._Option1_3.Text = "１クラス単位のＴＴ"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.LblTeach)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 27)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(458, 35)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "選択された先生（科目）"
        '
        'LblTeach
        '
        Me.LblTeach.BackColor = System.Drawing.SystemColors.Control
        Me.LblTeach.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTeach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblTeach.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTeach.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTeach.Location = New System.Drawing.Point(8, 11)
        Me.LblTeach.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblTeach.Name = "LblTeach"
        Me.LblTeach.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTeach.Size = New System.Drawing.Size(446, 22)
        Me.LblTeach.TabIndex = 10
        Me.LblTeach.Text = "先生（科目）"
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
        Me._txtSenPrin_0.Location = New System.Drawing.Point(16, 160)
        Me._txtSenPrin_0.Margin = New System.Windows.Forms.Padding(2)
        Me._txtSenPrin_0.MaxLength = 0
        Me._txtSenPrin_0.Name = "_txtSenPrin_0"
        Me._txtSenPrin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSenPrin_0.Size = New System.Drawing.Size(22, 18)
        Me._txtSenPrin_0.TabIndex = 0
        Me._txtSenPrin_0.TabStop = False
        Me._txtSenPrin_0.Tag = 0
        Me._txtSenPrin_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._txtSenPrin_0.Visible = False
        '
        '_comSenPrn1_5
        '
        Me._comSenPrn1_5.BackColor = System.Drawing.SystemColors.Control
        Me._comSenPrn1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comSenPrn1_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._comSenPrn1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comSenPrn1_5.Location = New System.Drawing.Point(312, 4)
        Me._comSenPrn1_5.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_5.Name = "_comSenPrn1_5"
        Me._comSenPrn1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_5.Size = New System.Drawing.Size(58, 20)
        Me._comSenPrn1_5.TabIndex = 8
        Me._comSenPrn1_5.Tag = 5
        Me._comSenPrn1_5.Text = "変更分"
        Me._comSenPrn1_5.UseVisualStyleBackColor = False
        Me._comSenPrn1_5.Visible = False
        '
        '_chkSenPrn1_0
        '
        Me._chkSenPrn1_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSenPrn1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSenPrn1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSenPrn1_0.Location = New System.Drawing.Point(16, 192)
        Me._chkSenPrn1_0.Margin = New System.Windows.Forms.Padding(2)
        Me._chkSenPrn1_0.Name = "_chkSenPrn1_0"
        Me._chkSenPrn1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSenPrn1_0.Size = New System.Drawing.Size(86, 14)
        Me._chkSenPrn1_0.TabIndex = 7
        Me._chkSenPrn1_0.Tag = 0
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
        Me._comSenPrn1_4.Location = New System.Drawing.Point(376, 4)
        Me._comSenPrn1_4.Margin = New System.Windows.Forms.Padding(2)
        Me._comSenPrn1_4.Name = "_comSenPrn1_4"
        Me._comSenPrn1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comSenPrn1_4.Size = New System.Drawing.Size(82, 20)
        Me._comSenPrn1_4.TabIndex = 2
        Me._comSenPrn1_4.Tag = 4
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
        Me.Command1.Location = New System.Drawing.Point(312, 4)
        Me.Command1.Margin = New System.Windows.Forms.Padding(2)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(66, 20)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "ﾍﾙﾌﾟ"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'frmKClassSEL
        '
        Me.AcceptButton = Me._comSenPrn1_0
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me._comSenPrn1_1
        Me.ClientSize = New System.Drawing.Size(472, 222)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me._txtSenPrin_0)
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
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmKClassSEL"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "授業のクラス設定"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
